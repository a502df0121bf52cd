' Deletion of a purchase note of permanent goods (Nota Fiscal de Bens), which frmNotaBens' Exclui
' button calls and the first commit's controller lacks. Written after its sibling
' clrNotaObras.sbbButtonBar_Exclui, with what this controller's Grava writes for a goods note:
' NotaFiscal/ItemNota in storeroom 0, the note's movements (operation 12), the delivered quantity
' given back to the requisitions (operation 10), the commitments of the items, the pending
' assets of the PP integration, the management unit for TCE (ES, RJ) and the NF-e it came from.
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary

Partial Public Class clrNotaBens

    ''' <summary>
    ''' Deletes the goods note on the form, along with the rows it left in storeroom 0, inside one
    ''' transaction. The checks run first: deletion permission, funVerificaMaterial for each listed
    ''' material, user confirmation and menu authorization. Any failed check leaves before the
    ''' transaction opens. Inside the transaction it removes attachments, gives delivered quantities
    ''' back to the operation 10 requisition movements, logs and deletes the operation 12 movements,
    ''' clears commitments, items, the note, TCE rows and PP rows, and then calls
    ''' clsNotaCompraService.Excluir. A failed step jumps to Desfaz, which rolls back; success
    ''' commits and clears the form.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        ' An empty series is matched as a single space, so every query that uses locSerie finds
        ' notes saved without a series.
        Dim locSerie As String = If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)
        Dim locFornecedor As Integer
        Dim locMovimento As DAORecordset = Nothing
        Dim locItemEntregue As DAORecordset = Nothing
        Dim oAnexoController As New Global.CM.Comum.clsAnexoController

        Try
            If Not supPermiteExclusao(Me.Form, False, True) Then Exit Sub
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
            Next
            If Not supConfirmaExclusao() Then Exit Sub
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub

            ' CInt throws on an empty or non-numeric supplier code, and the Catch below handles
            ' it.
            locFornecedor = CInt(mskcdFornecedor.Text)
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            ' Everything from here to supCommitTrans is undone together, either on Desfaz or on an
            ' exception.
            supBeginTrans()
            ' If the multi-user control table cannot be locked, no row has been changed yet and
            ' the transaction is rolled back.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then GoTo Desfaz
            If Not oAnexoController.ExcluiPorNF(0, locFornecedor, msknrNota.Text, txtnrSerie.Text) Then GoTo Desfaz

            ' What the note delivered goes back to the requisitions it served.
            For Each oPedido As clsPedido In locPedido
                ' Order lines with no requisition delivered nothing to one, so they have nothing
                ' to give back.
                If String.IsNullOrWhiteSpace(oPedido.nrRequisicao) Then Continue For
                If Not supCreateRecordsetParametros("SELECT cdMaterial, qtdeRecebida FROM ItemEntregue WHERE cdAlmoxarifado = 0 AND nrPedido = @p0 AND cdMaterial = @p1" &
                                                    " AND cdFornecedor = @p2 AND nrNota = @p3 AND nrSerie = @p4 AND nrRequisicao = @p5",
                                                    locItemEntregue, oPedido.nrPedido, oPedido.cdMaterial, locFornecedor, msknrNota.Text, locSerie, oPedido.nrRequisicao) Then GoTo Desfaz
                While Not locItemEntregue.EOF
                    ' Each received quantity is taken off both qtdeFornecida and qtdeSaida of the
                    ' requisition's operation 10 movement. For example, 3 received against 10
                    ' supplied leaves 7.
                    supExecutaParametros("UPDATE Movimento SET qtdeFornecida = qtdeFornecida - @p0, qtdeSaida = qtdeSaida - @p0" &
                                         " WHERE cdAlmoxarifado = 0 AND cdOperacao = 10 AND nrDocumento = @p1 AND cdMaterial = @p2",
                                         CDec(locItemEntregue("qtdeRecebida").Value), oPedido.nrRequisicao, CInt(locItemEntregue("cdMaterial").Value))
                    locItemEntregue.MoveNext()
                End While
                locItemEntregue.Close()
            Next

            If Not supCreateRecordsetParametros("SELECT cdMaterial, qtdeEntrada, dtMovimento, nrLancamento, nrDocumento FROM Movimento WHERE cdAlmoxarifado = 0 AND cdOperacao = 12" &
                                                " AND nrDocumento = @p0 AND nrSerie = @p1 AND cdFornecedor = @p2", locMovimento, msknrNota.Text, locSerie, locFornecedor) Then GoTo Desfaz
            While Not locMovimento.EOF
                ' Each movement is logged with its material, quantity, date, entry number and
                ' document before it is deleted. A failed log aborts the whole deletion.
                If Not supLogAtualizacao(mdiPrincipal.mnuRecepcaoBens, "EXC MOVIMENTO N.F. BENS-cdMaterial:" & locMovimento("cdMaterial").Value & ";QtdeOperacao:" & locMovimento("qtdeEntrada").Value &
                                         ";dtMovimento:" & locMovimento("dtMovimento").Value & ";nrLancamento:" & locMovimento("nrLancamento").Value & ";nrDocumento:" & locMovimento("nrDocumento").Value) Then GoTo Desfaz
                locMovimento.MoveNext()
            End While
            locMovimento.Close()
            ' The DELETE comes after the loop because the loop reads the same rows this statement
            ' removes.
            supExecutaParametros("DELETE FROM Movimento WHERE cdAlmoxarifado = 0 AND cdOperacao = 12 AND nrDocumento = @p0 AND nrSerie = @p1 AND cdFornecedor = @p2",
                                 msknrNota.Text, locSerie, locFornecedor)

            ' Commitments tied to the items are cleared before ItemNota and NotaFiscal are
            ' deleted.
            If Not funEmpDelTabelaItemNotaEmpenho("0", CStr(locFornecedor), msknrNota.Text, txtnrSerie.Text) Then GoTo Desfaz
            supExecutaParametros("DELETE FROM ItemNota WHERE cdAlmoxarifado = 0 AND cdFornecedor = @p0 AND nrNota = @p1 AND nrSerie = @p2", locFornecedor, msknrNota.Text, locSerie)
            supExecutaParametros("DELETE FROM NotaFiscal WHERE cdAlmoxarifado = 0 AND cdFornecedor = @p0 AND nrNota = @p1 AND nrSerie = @p2", locFornecedor, msknrNota.Text, locSerie)
            ' Only ES and RJ keep management-unit rows for the TCE.
            If glbPrefeitura.sgUF = "ES" Or glbPrefeitura.sgUF = "RJ" Then
                supExecutaParametros("DELETE FROM NotaFiscalBens_UG_TCE WHERE cdAlmoxarifado = 0 AND cdFornecedor = @p0 AND nrNota = @p1 AND nrSerie = @p2", CStr(locFornecedor), msknrNota.Text, txtnrSerie.Text)
            End If
            If glbInIntegradoPP Then
                ' This statement is built as text rather than with parameters, so
                ' funDuplicaAspasSimples doubles the quotes in the note number and series. Only
                ' rows with cdItem = 0 are removed.
                glbSQL = "DELETE FROM ITEMCM WHERE cdFornecedor = " & locFornecedor & " AND nrNotaFiscal = '" & funDuplicaAspasSimples(msknrNota.Text) & "'" &
                         " AND nrSerie = '" & funDuplicaAspasSimples(locSerie) & "' AND cdItem = 0"
                If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDataBasePP, glbDataBaseODBCPP, enLockTypeRecordset.enLockEscrita, glbPlataformaPP) Then GoTo Desfaz
            End If

            ' A False result from the service rolls back every deletion made above.
            If Not clsNotaCompraService.Excluir(0, locFornecedor, msknrNota.Text, txtnrSerie.Text, locPedido) Then GoTo Desfaz

            ' The NF-e the note came from waits again for a note (situation 5, as for an NFS-e).
            If glfPkNFe > 0 Then
                ' The processing user, date and time are cleared as well, so the NF-e appears
                ' unprocessed.
                supExecutaParametros("UPDATE NFE SET FK_NFE_NFSE_SITUACAO = 5, CD_USUARIO_PROCESSAMENTO = 0, DT_PROCESSAMENTO = NULL, HR_PROCESSAMENTO = NULL WHERE PKID = @p0", glfPkNFe)
            End If

            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            ' The form is cleared only after the commit. On a rollback the note stays on screen.
            supLimpaForm(Me.Form)
            Exit Sub
Desfaz:
            ' Desfaz shows no message of its own.
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            ' Exceptions roll back the same way and also show the translated error.
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

End Class
