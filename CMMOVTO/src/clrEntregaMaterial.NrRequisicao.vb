' Handles the requisition-number field of a material delivery screen. When focus leaves the field,
' the code checks that the warehouse and movement date are filled and loads the requisition for
' that warehouse. It then fills the date, observation and requesting-body labels and rejects the
' requisition for its origin, its destination system or the user's permission. Next it compares
' requested and supplied quantities per material in Movimento to set locReqEntregue. A lookup
' button opens a modal query form whose successive return values (warehouse, then requisition
' number) are written into the fields, after which a TAB keystroke moves focus on from the
' requisition field.
Imports CM.Comum.modCMLIB
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports [AS].Comum.modExtension
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA

Partial Public Class clrEntregaMaterial
    Inherits SULibrary.SUControlador

    '------------------------------------------------------------------------------------------------------------------------------------------
    '__________________________________________________ROTINA DE VALIDACAO DAS PROMPTS-----------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------------------------------------
    Private Function ValidaNrRequisicao(ByVal parSaidaCampo As Boolean) As Boolean

        ' Returns True only when the field is filled and, if parSaidaCampo is False, a requisition
        ' with that number exists in the chosen warehouse; with True only the filled check runs.
        Dim SnpConsultaRequisicao As DAORecordset
        ValidaNrRequisicao = False

        Try


            ' An empty field returns False without any message.
            If Not supCampoPreenchido(txtnrRequisicao) Then Exit Function


            ' The existence query is skipped on field exit because txtnrRequisicao_Leave runs its
            ' own fuller query on the same key.
            If Not parSaidaCampo Then
                Dim SQL As New StringBuilder

                SQL.Clear()
                SQL.AppendLine("SELECT nrRequisicao")
                SQL.AppendLine("  FROM Requisicao")
                SQL.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
                SQL.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, enuContainerDataType.cWord, False))

                ' A zero return means the recordset could not be created, so focus goes back to
                ' the field and the result stays False.
                If supCreateRecordset(SQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Recordset, glbPlataforma, SnpConsultaRequisicao) = 0 Then
                    supVoltaCampo(txtnrRequisicao)
                    Exit Function
                End If

                ' EOF means no row matches this warehouse and number pair.
                If SnpConsultaRequisicao.EOF Then
                    supSMsgBox("Requisição não cadastrada.", vbExclamation)
                    SnpConsultaRequisicao.Close()
                    supVoltaCampo(txtnrRequisicao)
                    Exit Function
                End If

                SnpConsultaRequisicao.Close()

            End If

            ValidaNrRequisicao = True

        Catch ex As Exception
            ' Any exception is shown as a translated error and the function keeps returning False.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    '------------------------------------------------------------------------------------------------------------------------------------------
    '__________________________________________________ROTINAS DE CONTEUDO DE CONTROLES----------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------------------------------------
    Public Sub txtnrRequisicao_Leave()


        Dim SQL As New StringBuilder
        Try

            ' Reset first so every early exit leaves the requesting body's local code at zero.
            glfcdLocalReduzido = 0

            If Not supValidaCampo(txtnrRequisicao) Then Exit Sub

            ' When focus has moved to the lookup button, validation is skipped so the lookup can
            ' fill the fields instead.
            If Me.Form.ActiveControl Is txtnrRequisicaoEntregue Then
                Exit Sub
            End If

            ' The movement date and the warehouse are both required, because the query uses the
            ' warehouse and the permission check uses the year of the date.
            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub

            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub

            If Not ValidaNrRequisicao(True) Then Exit Sub

            ' Cleared before the quantity check below decides whether the requisition is already
            ' fully delivered.
            locReqEntregue = False

            SQL.Clear()
            SQL.AppendLine("SELECT *")
            SQL.AppendLine("  FROM Requisicao")
            SQL.AppendLine(" WHERE cdAlmoxarifado = {0}", mskcdAlmoxarifado.Text)
            SQL.AppendLine("   AND nrRequisicao = {0}", fugAjustaCampoSQL(txtnrRequisicao.Text, enuContainerDataType.cWord, False))

            ' The row is read into the class-level SnpRequisicao recordset.
            If supCreateRecordset(SQL.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Recordset, glbPlataforma, SnpRequisicao) = 0 Then
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            End If

            If Not SnpRequisicao.EOF Then

                mskdtRequisicao.Text = SnpRequisicao("dtRequisicao").Value
                lblDsObservacao.Caption = SnpRequisicao("dsObservacao").Value
                lblDsOrgaoReq.Caption = funProcuraDsOrgao(SnpRequisicao("nrRequisicao").Value, mskcdAlmoxarifado.Text)
                glfcdLocalReduzido = SnpRequisicao("cdLocalReduzido").Value

                ' An idOrigem of 1 blocks changes to this requisition, so the whole form is
                ' cleared.
                If SnpRequisicao("idOrigem").Value = 1 Then
                    supSMsgBox("Alteração não permitida." & vbCr & "Esta requisição é de responsabilidade do Exemplo SP.", VB.MsgBoxStyle.Exclamation)
                    SnpRequisicao.Close()
                    supLimpaForm(Me.Form)
                    Exit Sub
                End If

                ' Only with the integration flag set, a False result means the receipt belongs to
                ' the other system's delivery option.
                If glbParInIntegradoAF Then
                    If Not funSistemaDestinoReciboEntrega("CM", txtnrRequisicao.Text, mskcdAlmoxarifado.Text) Then
                        supSMsgBox("Esta requisição se destina ao Sistema Exemplo AF." & vbCrLf & "Utilize a opção de Exemplo AF\Entrega de Materiais", VB.MsgBoxStyle.Exclamation)
                        SnpRequisicao.Close()
                        supLimpaForm(Me.Form)
                        Exit Sub
                    End If
                End If

                ' Permission is checked for the requisition's cdLocalReduzido and only the year
                ' part of the movement date, passed as a string.
                If Not funUsuarioXOrgaoVerificaPermissao(SnpRequisicao("cdLocalReduzido").Value, CStr(Year(CDate(mskdtMovimento.Text)))) Then
                    Dim lvOrgao As String = "Usuário " & funRetornoDescricao(CStr(glbCdUsuario), "Usuario", "cdUsuario", "nmUsuario") & " sem permissão para uso deste Órgão Requisitante."

                    supSMsgBox(lvOrgao, vbExclamation)
                    SnpRequisicao.Close()
                    supLimpaForm(Me.Form)
                    Exit Sub
                End If
            Else
                supSMsgBox("Requisição não cadastrada.", vbExclamation)
                SnpRequisicao.Close()
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            End If

            ' Per material, operations 1 and 2 for this warehouse and document are summed, and
            ' only materials whose requested total exceeds the supplied total are kept;
            ' apostrophes in the number are doubled.
            glbSQL = "SELECT Sum(Movimento.qtdeFornecida) as Fornecido, "
            glbSQL = glbSQL & " Sum(Movimento.qtdeRequisitada) AS Requisitado"
            glbSQL = glbSQL & " FROM Movimento WHERE (cdOperacao = 1 Or cdOperacao = 2)"
            glbSQL = glbSQL & " And cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " And nrDocumento= '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"
            glbSQL = glbSQL & " GROUP BY cdMaterial"
            glbSQL = glbSQL & " HAVING Sum(Movimento.qtdeRequisitada) > Sum(Movimento.qtdeFornecida)"

            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Recordset, glbPlataforma, snpxRef) = 0 Then
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            End If

            ' No remaining row means no material is still owed, so the requisition is flagged as
            ' delivered.
            If snpxRef.EOF Then
                locReqEntregue = True
            End If
            snpxRef.Close()

            ' Both fields are locked once the requisition is loaded, so its number cannot change
            ' under the loaded data.
            txtnrRequisicao.Enabled = False
            Me.txtnrRequisicaoEntregue.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub txtnrRequisicaoEntregue_ButtonClick()

        ' Cleared so that a non-empty value after the modal closes can only come from a selection
        ' made in it.
        glbItemSelect = ""

        supAbreFormModal(supInicializaFormModal(Of frmConsultaRequisicoes, clrConsultaRequisicoes)(), "", True)

        If glbItemSelect <> "" Then

            ' The first value returned is the warehouse, which is also used to find its movement
            ' date.
            Dim laux As String = supRetiraRetorno()

            mskcdAlmoxarifado.Text = laux
            mskdtMovimento.Text = funProcuraDtMovimento(laux)

            ' Warehouse and date are locked to the selection, and the requisition and receipt
            ' fields are opened for input.
            mskcdAlmoxarifado.Enabled = False
            mskdtMovimento.Enabled = False
            txtnrRequisicao.Enabled = True
            txtnrRecibo.Enabled = True
            locReqEntregue = False

            ' Focus is set before the number is written, so the TAB keystroke leaves
            ' txtnrRequisicao with the selected value.
            supVoltaCampo(txtnrRequisicao)
            txtnrRequisicao.Text = supRetiraRetorno()
            modRotinas.SendKeys("{TAB}", False)


        Else
            ' On cancel, focus returns to the warehouse field if it is still editable, or
            ' otherwise to the requisition field.
            If mskcdAlmoxarifado.Enabled = True Then
                supVoltaCampo(mskcdAlmoxarifado)
            ElseIf txtnrRequisicao.Enabled = True Then
                mskdtMovimento.Enabled = False
                txtnrRecibo.Enabled = True
                supVoltaCampo(txtnrRequisicao)
            End If
        End If

    End Sub

End Class
