' Requisição de Bens Patrimoniais: the recording that frmRequisicaoBens's Grava button calls and
' the first commit's controller lacks. Written after its sibling clrRequisicaoObras.sbbButtonBar_Grava
' and from this controller's own load and deletion (txtnrRequisicao_Leave, sbbButtonBar_Exclui):
' a requisition of fixed assets is a Requisicao row of storeroom 0 with inAplicacao "B" and one
' Movimento row of operation 10 per item (nrRecibo " " until delivered).
Imports CM.Comum
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrRequisicaoBens

    Public Sub sbbButtonBar_Grava()
        Dim locNovo As Boolean
        Dim locNumeroGerado As Boolean
        Dim locMensagem As String = ""
        Dim locnrLancamento As Integer
        Dim locQtde As Decimal
        Dim locMovimento As DAORecordset = Nothing
        Dim locdtMovimento, locdtEmissao As Date

        Try
            If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub
            If Not ValidaCampos() Then Exit Sub
            ' Exclui is enabled only after txtnrRequisicao_Leave loads an existing requisition and
            ' cleared by sbbButtonBar_Limpa, so a disabled Exclui means this save creates a new
            ' requisition.
            locNovo = Not sbbButtonBar.Buttons("Exclui").Enabled
            ' Only a new number's format is checked here; an existing number was accepted when it
            ' was loaded.
            If locNovo AndAlso Not funConsisteCampoNumeracaoAno(txtnrRequisicao.Text, glbinRequisicaoGeral) Then Exit Sub
            ' The item list is 1-based, so an upper bound of 0 means no item was entered.
            If UBound6(glfProduto, 1) = 0 Then
                supSMsgBox("Produto da requisição não digitado.", vbExclamation)
                supVoltaCampo(mskcdProduto)
                Exit Sub
            End If
            ' Every item's material must pass funVerificaMaterial before the transaction opens;
            ' the first refusal ends the save with nothing written.
            For glfIndice = 1 To UBound6(glfProduto, 1)
                If Not funVerificaMaterial(CInt(glfProduto(glfIndice).cdMaterial)) Then Exit Sub
            Next
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            ' .Date drops any time part, so both dates are stored as whole days.
            locdtMovimento = CDate(mskdtMovimento.FormattedText).Date
            locdtEmissao = CDate(mskdtEmissao.FormattedText).Date
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' The lock is taken inside the transaction, so the rollback at Desfaz releases it
            ' along with any rows written.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then GoTo Desfaz

            If locNovo Then
                ' Only an empty number field triggers the message after commit that tells the user
                ' which number was assigned.
                locNumeroGerado = String.IsNullOrEmpty(txtnrRequisicao.Text)
                ' Storeroom 0 and the movement date are passed with the typed number. A result
                ' whose Val is 0 rolls back, and any text left in locMensagem replaces the default
                ' message.
                txtnrRequisicao.Text = funProximaRequisicao(0, Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0), txtnrRequisicao.Text, locMensagem)
                If Val(txtnrRequisicao.Text) = 0 Then
                    supRollback()
                    VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    supSMsgBox(If(locMensagem = "", "Erro na tentativa de localizar próxima requisição.", locMensagem), vbExclamation)
                    txtnrRequisicao.Clear()
                    txtnrRequisicao.Enabled = True
                    supVoltaCampo(txtnrRequisicao)
                    Exit Sub
                End If
                ' With year-based numbering, 15 becomes "15/" plus the four-digit movement year,
                ' the same form txtnrRequisicao_Leave searches for.
                If glbinRequisicaoGeral = 0 Then txtnrRequisicao.Text &= "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)
            End If

            ' Items taken off the grid leave the requisition (only the rows not delivered yet).
            For glfIndice = 1 To UBound6(glfProdutoDeletado, 1)
                ' These deletes run before the item loop. A code removed from the grid and then
                ' entered again is deleted here and written again below as a fresh row.
                supExecutaParametros("DELETE FROM Movimento WHERE cdAlmoxarifado = 0 AND cdOperacao = 10 AND nrDocumento = @p0 AND nrRecibo = ' ' AND cdMaterial = @p1",
                                     txtnrRequisicao.Text, CInt(glfProdutoDeletado(glfIndice).cdMaterial))
            Next

            If locNovo Then
                ' idOrigem 0 keeps the requisition editable on this screen, since
                ' txtnrRequisicao_Leave refuses idOrigem 1. Appending "" turns a Nothing
                ' observation into an empty string.
                supExecutaParametros("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, inAplicacao, cdLocalReduzido, cdProjeto, dtMovimento, dtRequisicao, idOrigem, dsObservacao)" &
                                     " VALUES (0, @p0, 'B', @p1, @p2, @p3, @p4, 0, @p5)",
                                     txtnrRequisicao.Text, CInt(mskcdLocalReduzido.Text), CInt(mskcdProjeto.Text), locdtMovimento, locdtEmissao, txtObservacao.Text & "")
            Else
                ' The number is the key and never changes on update; storeroom and inAplicacao
                ' keep the values written on insert.
                supExecutaParametros("UPDATE Requisicao SET cdLocalReduzido = @p0, cdProjeto = @p1, dtMovimento = @p2, dtRequisicao = @p3, dsObservacao = @p4 WHERE cdAlmoxarifado = 0 AND nrRequisicao = @p5",
                                     CInt(mskcdLocalReduzido.Text), CInt(mskcdProjeto.Text), locdtMovimento, locdtEmissao, txtObservacao.Text & "", txtnrRequisicao.Text)
            End If

            For glfIndice = 1 To UBound6(glfProduto, 1)
                With glfProduto(glfIndice)
                    ' A False result for any single item rolls back the whole requisition, header
                    ' included.
                    If Not funRegravaDtMovimento(0, .cdMaterial, mskdtMovimento.Text, Me.Form.Name) Then GoTo Desfaz
                    locQtde = CDec(Format6(CDec(.qtdePedida), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Arredondamento), 0, 0))
                    ' Without pending requisitions the item is written as supplied at once.
                    Dim locFornecida As Decimal = If(glbinRequisicaoPendente = 0, locQtde, 0D)
                    ' An undelivered row for the same material is updated in place, so saving an
                    ' edited requisition does not duplicate items; only a missing row is inserted.
                    If Not supCreateRecordsetParametros("SELECT nrLancamento FROM Movimento WHERE cdAlmoxarifado = 0 AND cdOperacao = 10 AND nrDocumento = @p0 AND nrRecibo = ' ' AND cdMaterial = @p1",
                                                        locMovimento, txtnrRequisicao.Text, CInt(.cdMaterial)) Then GoTo Desfaz
                    If locMovimento.EOF Then
                        locnrLancamento = funInsereMovimento(0, 10, txtnrRequisicao.Text, CInt(.cdMaterial), locdtMovimento, 0D, 0D, 0D, locFornecida,
                                                             qtdeRequisitada:=locQtde, qtdeFornecida:=locFornecida, dtEmissao:=locdtEmissao,
                                                             cdOrgaoReduzido:=CInt(mskcdLocalReduzido.Text))
                    Else
                        locnrLancamento = CInt(locMovimento("nrLancamento").Value)
                        ' Costs, balances and the entry quantity are reset to zero, and qtdeSaida
                        ' follows qtdeFornecida. When pending requisitions are on, the row
                        ' therefore shows nothing issued.
                        supExecutaParametros("UPDATE Movimento SET vlCustoMedio = 0, vlCustoItem = 0, cdMotivo = 0, qtdeRequisitada = @p0, qtdeFornecida = @p1, vlFornecido = 0, qtdeSaida = @p1," &
                                             " sldQuantidade = 0, sldValor = 0, dtEmissao = @p2, cdOrgaoReduzido = @p3, qtdeEntrada = 0 WHERE cdAlmoxarifado = 0 AND nrLancamento = @p4",
                                             locQtde, locFornecida, locdtEmissao, CInt(mskcdLocalReduzido.Text), locnrLancamento)
                    End If
                    ' The recordset is closed on both branches before the next item reuses
                    ' locMovimento.
                    locMovimento.Close()
                    ' The log is written inside the transaction, so a failed log write undoes this
                    ' item and every earlier one.
                    If Not supLogAtualizacao(mdiPrincipal.mnuDReqBens, If(locNovo, "INC ", "ALT ") & "MOVIMENTO REQUISIÇÃO BENS PATRIMONIAIS-" & "cdMaterial:" & CInt(.cdMaterial) &
                                             ";QtdeOperacao:" & locQtde & ";dtMovimento:" & mskdtMovimento.FormattedText &
                                             ";nrLancamento:" & locnrLancamento & ";nrDocumento:" & txtnrRequisicao.Text) Then GoTo Desfaz
                    ' Zero affected rows means the material has no Produto row, and the save is
                    ' abandoned.
                    If supExecutaParametros("UPDATE Produto SET dtUltimoMovimento = @p0 WHERE cdMaterial = @p1", locdtMovimento, CInt(.cdMaterial)) = 0 Then
                        supSMsgBox("Erro de Leitura tabela Produto.", vbCritical)
                        GoTo Desfaz
                    End If
                End With
            Next

            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            If locNumeroGerado Then supSMsgBox("Requisição gravada sob número " & txtnrRequisicao.Text & ".", vbInformation)
            ' Printing is offered only in the two modes that sbbButtonBar_Imprime handles. Imprime
            ' is enabled first because it is still disabled for a new requisition.
            If glbinImprimeRequisicao = TipoImpressaoMovimento.SSRS Or glbinImprimeRequisicao = TipoImpressaoMovimento.FastReport Then
                If supFMsgBox("Deseja imprimir a Requisição?", vbYesNo + vbQuestion, 0) = vbYes Then
                    sbbButtonBar.Buttons("Imprime").Enabled = True
                    sbbButtonBar_Imprime()
                End If
            End If
            ' The form is cleared only on success. Desfaz and the Catch leave the entries on
            ' screen so the user can retry.
            supLimpaForm(Me.Form)
            Exit Sub
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            ' An exception, such as CInt on a non-numeric code field, also rolls back and restores
            ' the cursor before the translated error is shown.
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
