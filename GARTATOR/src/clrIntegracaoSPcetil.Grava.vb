' Written for GARTATOR: clrIntegracaoSPcetil lacks in the first commit the save its form calls
' (frmIntegracaoSPcetil: sbbButtonBar_Grava, then glfMsgIntegracao). It keeps the setting that
' subLimpaForm reads back (IntegraParametrosCMSP: idIntegracao 2 = on, 1 = off, dsCaminho = folder of
' SPcetil.INI) and, like clrIntegracaoCP, checks the other system's database before switching on.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports VisualBasic6_Support

Partial Public Class clrIntegracaoSPcetil

    Public Sub sbbButtonBar_Grava()

        Dim locAtivado As Boolean = (chkUtilizaIntegracao.Value = 1)
        Dim locCaminho As String = Trim(txtdsCaminho.Text)

        Try

            glfMsgIntegracao = False

            If Not supPermiteGravacao(Form, False, True) Then Exit Sub

            If locAtivado Then
                If Not supCampoPreenchido(txtdsCaminho) Then Exit Sub
                ' The other system is reached through its INI in the chosen folder.
                Dim locINI As String = locCaminho & If(Right(locCaminho, 1) = "\", "", "\") & "SPcetil.INI"
                If VB6Methods.Dir6(locINI, vbNormal) = "" Then
                    supSMsgBox("Arquivo SPcetil.INI não encontrado em " & locCaminho & ".", vbExclamation)
                    supVoltaCampo(txtdsCaminho)
                    Exit Sub
                End If
                Dim locBaseSP As DAODatabase = Nothing
                If Not supAbreBancoDadosODBC(locINI, "ODBC32", locBaseSP) Then
                    supVoltaCampo(txtdsCaminho)
                    Exit Sub
                End If
                locBaseSP.Close()
            End If

            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            supBeginTrans()
            Try
                ' One row holds the setting.
                supExecutaParametros("DELETE FROM IntegraParametrosCMSP")
                supExecutaParametros("INSERT INTO IntegraParametrosCMSP (idIntegracao, dsCaminho) VALUES (@p0, @p1)",
                                     If(locAtivado, 2, 1), If(locAtivado, locCaminho, ""))
                Call supLogAtualizacao(String.Format("Integração {0}", "GARMETIX"), "Caminho (" & locCaminho & ") - inAtivo = " & If(locAtivado, 2, 1))
                supCommitTrans()
            Catch
                If glbInTransacao Then supRollback()
                Throw
            End Try

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            ' The save tells its own result, so the form turns the button bar's closing message off.
            supSMsgBox("Dados gravados com sucesso.", vbInformation)
            glfMsgIntegracao = True

            locPrimeiraVez = False
            subLimpaForm()

        Catch
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
