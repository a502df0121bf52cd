Imports CM.Comum
Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary

Partial Public Class clrNotaObras
    Inherits SUControlador


    ''' <summary>
    ''' Removes the grid row at trgMaterial.RowIndex (the Row argument is not read) from
    ''' locMaterial, records its material code in locMaterialDeletado once, and drops its commitment
    ''' link when it has one. Both arrays keep slot 0 unused, so items sit at 1..UBound.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(Row As Integer)


        ' Any error below jumps to the message at the end of the method, and the row stays as it
        ' was up to the failing step.
        On Error GoTo trgMaterial_RowDelete_Error

        ' A UBound of 0 means nothing has been deleted yet, so the duplicate search is skipped.
        If VB6ArrayMethods.UBound6(locMaterialDeletado, 1) > 0 Then
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialDeletado, 1)
                If locMaterialDeletado(locIndice).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial Then
                    ' A material already recorded as deleted is not added again, and its
                    ' commitment link is not removed a second time.
                    GoTo Proximo1
                End If
            Next
        End If

        ' Grows locMaterialDeletado by one slot, keeping its contents, and stores the code in the
        ' new last slot.
        VB6ArrayMethods.RedimPreserve6(locMaterialDeletado, 0, VB6ArrayMethods.UBound6(locMaterialDeletado, 1) + 1)
        locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial

        If locMaterial(trgMaterial.RowIndex).nrEmpenho <> "" Then
            ' Only rows that carry a commitment number have a link to drop from
            ' locEmpenhoMaterial.
            subEmpDeletaMaterial(locMaterial(trgMaterial.RowIndex).cdMaterial, locEmpenhoMaterial)
        End If

Proximo1:
        locMaterial(trgMaterial.RowIndex).nrEmpenho = ""
        locMaterial(trgMaterial.RowIndex).cdMaterial = ""
        locMaterial(trgMaterial.RowIndex).nmMaterial = ""
        locMaterial(trgMaterial.RowIndex).NmUnidade = ""
        locMaterial(trgMaterial.RowIndex).qtdeMaterial = ""
        locMaterial(trgMaterial.RowIndex).qtdeMaterialGravada = ""
        locMaterial(trgMaterial.RowIndex).vlPrecoUnitario = ""
        locMaterial(trgMaterial.RowIndex).perIPI = ""

        locMaterial(trgMaterial.RowIndex).inDesconto.Value = ""

        ' Shifts every later item one slot down by cloning. For example, with 4 items and row 2
        ' deleted, slots 3 and 4 are copied into 2 and 3. The cleared values above are then
        ' overwritten, unless the deleted row was the last one.
        For locIndice = trgMaterial.RowIndex To VB6ArrayMethods.UBound6(locMaterial, 1) - 1
            locMaterial(locIndice) = locMaterial(locIndice + 1).Clone()
        Next

        ' Shrinks the array by one, which drops the duplicated last slot. The grid row count
        ' follows UBound because slot 0 is unused.
        VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) - 1)
        trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
        trgMaterial.Refresh(0)

        ' Totals are recomputed from the shortened array, so this must run after the shift and
        ' shrink.
        subRecalculaTotalProduto()

        ' Leaves the selection on the new last row. When the list is now empty, this is 0.
        trgMaterial.RowIndex = trgMaterial.Rows

        txtnrEmpenho.Clear()
        mskcdMaterial.Clear()
        mskcdMaterial.Description = ""

        txtqtdeMaterial.Clear()
        txtvlPrecoUnitario.Clear()


        Exit Sub
trgMaterial_RowDelete_Error:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Sub

    Public Sub trgPedido_FetchToolTip(ByVal Row As Integer, ByVal col As Short,
                              ByVal ColumnText As String, ByRef Value As String)

        Dim ped As clsPedido

        If glbinIntegradoLC = 0 Then
            Exit Sub
        End If

        ' Row is 1-based while locPedido is indexed from 0, hence the minus one.
        ped = Me.locPedido(Row - 1)

        ' Orders without an authorisation get no tooltip. Neither do any orders when the system is
        ' not integrated (glbinIntegradoLC = 0).
        If ped.nrAutorizacao = 0 Then
            Exit Sub
        End If

        ' The pending authorised quantity is shown with thousands separators and two decimals, for
        ' example 1234.5 as 1,234.50 under a culture that uses those separators.
        Value = String.Format("Autorização: {0}{1}Quantidade Autorizada Pendente para o Material: {2}",
                              ped.nrAutorizacao, Environment.NewLine,
                              VB6Methods.Format6(ped.qtdeAutorizada, "###,###,##0.00", 0, 0))
    End Sub

    Public Sub txtnrPedido_ButtonClick()

        On Error GoTo txtnrPedido_ButtonClick_Error

        ' The lookup reads its query from glbSQL, so the query must be set before
        ' funConsultaTabela runs. It lists only orders of almoxarifado 0 with application 'O'.
        glbSQL = "SELECT cdAlmoxarifado, nrPedido, dtPedido, nrPesquisa, dtAnoPesquisa FROM Pedido "
        glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0 "
        glbSQL = glbSQL & " AND inAplicacao = 'O'"
        funConsultaTabela(27, "", False)

        If glbItemSelect <> "" Then
            CType(txtnrPedido, ISUControl).Text = glbItemSelect
            ' The Tab moves focus on and fires the order field's Leave handling with the selected
            ' value.
            SendKeys("{TAB}", False)
        End If

        Exit Sub
txtnrPedido_ButtonClick_Error:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Sub

    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)

        ' Only the "Anexos" event is handled. CInt throws on a non-numeric supplier code. The
        ' current save and delete permissions are passed on to the attachment screen.
        If parEvento = "Anexos" Then
            Dim oAnexoController As New Global.CM.Comum.clsAnexoController
            oAnexoController.subChamaAnexosNF(0,
                                          CInt(mskcdFornecedor.Text), mskcdFornecedor.Description,
                                          msknrNota.Text, txtnrSerie.Text,
                                          supPermiteGravacao(Me.Form, False, False),
                                          supPermiteExclusao(Me.Form, False, False))
        End If

    End Sub

    Public Sub sbbButtonBar_Exclui()

        On Error GoTo sbbButtonBar_Exclui_Error

        ' Permission and material checks run before the user is asked to confirm, so a refusal
        ' never reaches the transaction.
        If Not supPermiteExclusao(Me.Form, False, True) Then
            Exit Sub
        End If

        Dim oANeXocontroller As Global.CM.Comum.clsAnexoController
        Dim locRefazTransacao As Boolean
        oANeXocontroller = New Global.CM.Comum.clsAnexoController

        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
            ' Each material is checked in turn. The first failing one ends the delete with nothing
            ' changed. CInt throws on a non-numeric code, and the handler above then shows the
            ' error.
            If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then
                Exit Sub
            End If
        Next

        If supConfirmaExclusao() Then

            ' Resume Next lets the two Close calls pass when those recordsets are not open.
            On Error Resume Next
            snpItemEntregue.Close()
            snpMovimento.Close()
            VisualBasic6_Support.Screen6.MousePointer = vbHourglass

            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then
                VisualBasic6_Support.Screen6.MousePointer = vbDefault
                Exit Sub
            End If

            ' From here an error goes to the retry handler, which can restart the whole
            ' transaction from the label below.
            On Error GoTo sbbButtonBar_ExcluitrataErro
sbbButtonBar_ExcluiTransacao:
            supBeginTrans() '' inicia transação

            ' Locks the multi-user control table inside the transaction. Failing to lock rolls
            ' back and ends with the form left as it is.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then
                supRollBack()
                VisualBasic6_Support.Screen6.MousePointer = vbDefault
                Exit Sub
            End If

            ' ''Ao excluir a nota obras, vai retorna-la para o status 5 - Falta Digitar Nota de Compra - não devem retornar direta para o Financeiro

            If Not oANeXocontroller.ExcluiPorNF(0, CInt(mskcdFornecedor.Text), msknrNota.Text, txtnrSerie.Text) Then
                ' Every failure inside the transaction rolls back and then jumps to the shared
                ' end, which clears the form.
                supRollBack()
                GoTo sbbButtonBar_ExcluiFim
            End If

            glbSQL = "DELETE FROM NotaFiscal "
            glbSQL = glbSQL & " WHERE NrNota = """ & supDuplicaAspas(msknrNota.Text) & """"
            ' A blank series is stored as a single space, so the same " " substitution is used in
            ' every filter on the series.
            glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & 0

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                supRollBack()
                GoTo sbbButtonBar_ExcluiFim
            End If

            glbSQL = "SELECT cdAlmoxarifado FROM ItemNota WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND nrNota = '" & msknrNota.Text.Replace("'", "''") & "'"
            glbSQL = glbSQL & " AND nrSerie = '" & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text.Replace("'", "''")) & "'"

            Dim snpItemNota As DAORecordset
            ' The ItemNota rows are opened with the same filter as the delete below. Failing to
            ' open them rolls the transaction back.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpItemNota) Then
                supRollBack()
                GoTo sbbButtonBar_ExcluiFim
            End If

            snpItemNota.Close()

            glbSQL = "DELETE FROM ItemNota WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND nrNota = '" & msknrNota.Text.Replace("'", "''") & "'"
            glbSQL = glbSQL & " AND nrSerie = '" & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text.Replace("'", "''")) & "'"


            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                supRollBack()
                GoTo sbbButtonBar_ExcluiFim
            End If

            ' Commitment links for the note are removed only while the Exclui button is enabled.
            If sbbButtonBar.Buttons("Exclui").Enabled = True Then
                If Not funEmpDelTabelaItemNotaEmpenho("0", mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text) Then
                    supRollBack()
                    GoTo sbbButtonBar_ExcluiFim
                End If
            End If

            ' Runs once per material in locMaterial, using operation 13 movements of this document
            ' and series.
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)

                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                glbSQL &= " AND cdOperacao = 13 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpMovimento) Then
                    supRollBack()
                    GoTo sbbButtonBar_ExcluiFim
                End If

                ' Every movement found is written to the update log before it is deleted. A failed
                ' log entry rolls back the whole delete.
                Do Until snpMovimento.EOF

                    If Not supLogAtualizacao(mdiPrincipal.mnuRecepcaoObras,
                                        "EXC MOVIMENTO N.F. OBRAS E SERVIÇOS-" &
                                        "cdMaterial:" & snpMovimento("cdMaterial").Value & ";" &
                                        "QtdeOperacao:" & snpMovimento("qtdeEntrada").Value & ";" &
                                        "dtMovimento:" & snpMovimento("dtMovimento").Value & ";" &
                                        "nrLancamento:" & snpMovimento("nrLancamento").Value & ";" &
                                        "nrDocumento:" & snpMovimento("nrDocumento").Value) Then
                        supRollBack()
                        snpMovimento.Close()
                        GoTo sbbButtonBar_ExcluiFim

                    End If

                    snpMovimento.MoveNext()
                Loop

                snpMovimento.Close()

                ' This delete has no material filter, so it removes the operation 13 movements of
                ' every material of the note, not only the current one.
                glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = 0"
                glbSQL &= " AND cdOperacao = 13 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                    supRollBack()
                    GoTo sbbButtonBar_ExcluiFim
                End If

                For Each oPedido As clsPedido In locPedido
                    ' The order loop runs only during the first material pass, so each order's
                    ' deliveries are undone once.
                    If locIndice > 1 Then Exit For

                    glbSQL = "SELECT * FROM ItemEntregue WHERE cdAlmoxarifado = 0"
                    glbSQL = glbSQL & " AND nrPedido = '" & oPedido.nrPedido & "'"
                    glbSQL = glbSQL & " AND cdMaterial = " & oPedido.cdMaterial
                    glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
                    glbSQL = glbSQL & " AND nrNota = '" & msknrNota.Text.Replace("'", "''") & "'"
                    glbSQL = glbSQL & " AND nrSerie = '" & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text.Replace("'", "''")) & "'"
                    glbSQL = glbSQL & " AND nrRequisicao = '" & oPedido.nrRequisicao & "'"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpItemEntregue) Then
                        supRollBack()
                        GoTo sbbButtonBar_ExcluiFim
                    End If

                    Do Until snpItemEntregue.EOF
                        ' Only deliveries of orders linked to a requisition adjust a requisition
                        ' movement (operation 11).
                        If Not String.IsNullOrWhiteSpace(oPedido.nrRequisicao) Then

                            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                            glbSQL &= " AND cdOperacao = 11 "
                            glbSQL &= " AND nrDocumento = """ & snpItemEntregue("nrRequisicao").Value & """"
                            glbSQL &= " AND cdMaterial = " & snpItemEntregue("cdMaterial").Value

                            Dim snpMovimentoRequisicao As DAORecordset
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpMovimentoRequisicao) Then
                                supRollBack()
                                snpItemEntregue.Close()
                                GoTo sbbButtonBar_ExcluiFim
                            End If
                            ' A requisition movement that cannot be found rolls back the whole
                            ' delete and tells the user.
                            If snpMovimentoRequisicao.EOF Then
                                supRollBack()
                                supSMsgBox("Requisição não localizada.", vbExclamation)
                                snpMovimentoRequisicao.Close()
                                snpItemEntregue.Close()
                                GoTo sbbButtonBar_ExcluiFim
                            End If

                            glbSQL = "UPDATE Movimento SET "
                            ' Subtracts the quantity received on this note from the quantity
                            ' supplied to the requisition. For example, supplied 10 and received 4
                            ' becomes 6.00. The value is formatted with two decimals and converted
                            ' to the American number format before it goes into the SQL. qtdeSaida
                            ' gets the same value.
                            glbSQL = glbSQL & "qtdeFornecida = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(snpMovimentoRequisicao("qtdeFornecida").Value - snpItemEntregue("qtdeRecebida").Value, "0.00", 0, 0))
                            glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(snpMovimentoRequisicao("qtdeFornecida").Value - snpItemEntregue("qtdeRecebida").Value, "0.00", 0, 0))
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
                            glbSQL &= " AND cdOperacao = 11 "
                            glbSQL &= " AND nrDocumento = """ & snpItemEntregue("nrRequisicao").Value & """"
                            glbSQL &= " AND cdMaterial = " & snpItemEntregue("cdMaterial").Value

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                                supRollBack()
                                snpMovimentoRequisicao.Close()
                                snpItemEntregue.Close()
                                GoTo sbbButtonBar_ExcluiFim
                            End If

                            snpMovimentoRequisicao.Close()
                        End If

                        snpItemEntregue.MoveNext()
                    Loop

                    snpItemEntregue.Close()

                Next

            Next

            ' The note service's own delete runs inside the same transaction with the loaded
            ' orders, and a failure rolls everything back.
            If Not clsNotaCompraService.Excluir(0, CInt(mskcdFornecedor.Text), msknrNota.Text, txtnrSerie.Text, locPedido) Then
                supRollBack()
                GoTo sbbButtonBar_ExcluiFim
            End If

            'UPDATE NFSE para requisição da próxima nota
            glbSQL = "UPDATE NFSE SET FK_NFE_NFSE_SITUACAO = " & 5
            glbSQL &= ", CD_USUARIO_PROCESSAMENTO = 0"
            glbSQL &= ", DT_PROCESSAMENTO = Null "
            glbSQL &= ", HR_PROCESSAMENTO = Null "
            glbSQL &= " WHERE PKID = " & glfPKID_NFSE
            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                supRollBack()
                GoTo sbbButtonBar_ExcluiFim
            End If

            ' Committing happens only after every step above has succeeded.
            supCommitTrans()

' Reached after commit and after every rollback jump, so the form is cleared in both cases.
sbbButtonBar_ExcluiFim:
            oANeXocontroller = Nothing

            supLimpaForm(Me.Form)

        End If

        Exit Sub

sbbButtonBar_ExcluitrataErro:

        ' Whether a transaction was open is captured before rolling back, because the retry choice
        ' depends on it.
        locRefazTransacao = glbInTransacao
        If glbInTransacao Then
            supRollBack()
            VisualBasic6_Support.Screen6.MousePointer = vbDefault
        End If

        Select Case supVerificaErro(Err)
            ' Case 1 retries. With a transaction it restarts from the transaction label, otherwise
            ' Resume repeats the failing statement. Case 2 clears the form and stops. Any other
            ' result falls through to the error message below.
            Case 1
                If locRefazTransacao Then
                    Resume sbbButtonBar_ExcluiTransacao
                Else
                    Resume
                End If
            Case 2
                supLimpaForm(Me.Form)
                Exit Sub
        End Select

' Also the target for errors raised before the transaction handler is set.
sbbButtonBar_Exclui_Error:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Sub

    Public Sub sbbButtonBar_Imprime()

        Dim ImprimeItens As Boolean

        ImprimeItens = False

        Try
            ' Items are printed only when an NFS-e number is filled in.
            If mskNrNFSe.Text <> "" Then
                ImprimeItens = True
            End If

            VisualBasic6_Support.Screen6.MousePointer = vbHourglass
            ' The movement date is passed for two parameters, together with the supplier, note
            ' number and series of the note on screen.
            subImprimeNotaCompra(3, 1, ImprimeItens, "", mskNrNFSe.Text, "", "", "", "", mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text, mskdtMovimento.Text, mskdtMovimento.Text, False, False, False, True)
            VisualBasic6_Support.Screen6.MousePointer = vbDefault

        Catch ex As Exception
            ' Resets the hourglass on failure so the pointer is not left busy.
            VisualBasic6_Support.Screen6.MousePointer = vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

End Class
