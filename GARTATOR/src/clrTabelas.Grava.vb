' Written for GARTATOR: clrTabelas (Motivo, Categoria, Almoxarifado and Projeto screens) lacks in the
' first commit the save its form calls (frmTabelas: sbbButtonBar_Grava). It is written from the rest
' of the class: the fields mskcdTabela_Leave loads and sbbButtonBar_Exclui deletes, the checks the
' class keeps for it (CalculaSequencia, funValidaUG, InformouParametrosInvalidos) and the log line
' Exclui writes.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary
Imports VisualBasic6_Support

Partial Public Class clrTabelas

    Public Sub sbbButtonBar_Grava()

        Dim locInclusao As Boolean

        Try

            If supPermiteGravacao(Me.Form, False, True) = False Then Exit Sub

            If supCampoPreenchido(dsTabela) = False Then Exit Sub

            If txtTipoTabela.Text = "ALMOXARIFADO" Then

                If InformouParametrosInvalidos() Then
                    Call supSMsgBox("Parâmetros de controle de estoque inválidos: informe o número de meses para o cálculo do consumo médio junto com o estoque máximo ou mínimo.", vbExclamation)
                    Call supVoltaCampo(mskNumeroMesesCalculoMediaConsumo)
                    Exit Sub
                End If

                If mskUnidadeGestora.Text <> "" AndAlso Not funValidaUG() Then
                    Call supVoltaCampo(mskUnidadeGestora)
                    Exit Sub
                End If

            End If

            ' Exclui is enabled only for a stored record, so it tells a change from a new entry.
            locInclusao = Not sbbButtonBar.Buttons("Exclui").Enabled

            If locInclusao AndAlso mskcdTabela.Text = "" Then
                If Not CalculaSequencia() Then Exit Sub
            End If

            If supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") = False Then Exit Sub

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            supBeginTrans()

            Try

                Dim locCodigo As Integer = CInt(Val(mskcdTabela.Text))

                If locInclusao Then
                    supExecutaParametros("INSERT INTO " & locNomeTabela & " (" & locNomeCampoCodigo & ", " & locNomeCampoDescricao & ") VALUES (@p0, @p1)", locCodigo, dsTabela.Text)
                Else
                    supExecutaParametros("UPDATE " & locNomeTabela & " SET " & locNomeCampoDescricao & " = @p1 WHERE " & locNomeCampoCodigo & " = @p0", locCodigo, dsTabela.Text)
                End If

                If txtTipoTabela.Text = "ALMOXARIFADO" Then

                    ' The block date is typed as month and year (mmyyyy); it is kept as the last day
                    ' of that month, as whfrmBloqueio keeps it, and mskcdTabela_Leave shows it again as mmyyyy.
                    Dim locBloqueio As Object = DBNull.Value
                    If Len(Trim(mskdtBloqueio.Text)) >= 6 Then
                        locBloqueio = New Date(CInt(Right(Trim(mskdtBloqueio.Text), 4)), CInt(Left(Trim(mskdtBloqueio.Text), 2)), 1).AddMonths(1).AddDays(-1)
                    End If

                    ' A warehouse with no managing unit keeps -1, as funVerificaUGxAlmoxarifado reads it.
                    Dim locUG As Integer = If(mskUnidadeGestora.Text = "", -1, CInt(Val(mskUnidadeGestora.Text)))

                    supExecutaParametros("UPDATE Almoxarifado SET dtBloqueio = @p1, inTransferencia = @p2, cdUnidadeGestora = @p3," &
                                         " numeroMesesEstoqueMaximo = @p4, numeroMesesEstoqueMinimo = @p5, numeroMesesCalculoMediaConsumo = @p6" &
                                         " WHERE cdAlmoxarifado = @p0",
                                         locCodigo, locBloqueio, If(chkTransferencia.Value = 1, -1, 0), locUG,
                                         CInt(Val(mskNumeroMesesEstoqueMaximo.Text)), CInt(Val(mskNumeroMesesEstoqueMinimo.Text)),
                                         CInt(Val(mskNumeroMesesCalculoMediaConsumo.Text)))

                    ' The warehouse's link to its managing unit (read by the reports by unit).
                    supExecutaParametros("DELETE FROM UNIDADEGESTORAxALMOXARIFADO WHERE cdAlmoxarifado = @p0", locCodigo)
                    If locUG <> -1 Then
                        supExecutaParametros("INSERT INTO UNIDADEGESTORAxALMOXARIFADO (cdUnidadeGestora, cdAlmoxarifado) VALUES (@p0, @p1)", locUG, locCodigo)
                    End If

                    ' A new warehouse is open to the user who creates it (mskcdTabela_Leave refuses a
                    ' stored warehouse without permission).
                    If locInclusao Then
                        supExecutaParametros("INSERT INTO PermissaoAlmoxarifado (cdUsuario, cdAlmoxarifado) VALUES (@p0, @p1)", glbCdUsuario, locCodigo)
                    End If

                End If

                ' The log records the table name, code and description, as Exclui does.
                If supLogAtualizacao(mdiPrincipal.mnuSobre, If(locInclusao, "INC ", "ALT ") & locNomeTabela & ": " & locCodigo & " - " & dsTabela.Text) = False Then
                    Throw New ApplicationException(Err.Description)
                End If

                supCommitTrans()

            Catch
                If glbInTransacao Then supRollback()
                Throw
            End Try

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            If locInclusao Then
                Call supSMsgBox(locDescricaoNomeTabela & " cadastrado sob o código " & mskcdTabela.Text & ".", vbInformation)
            End If

            Call supLimpaForm(Me.Form)

        Catch
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
