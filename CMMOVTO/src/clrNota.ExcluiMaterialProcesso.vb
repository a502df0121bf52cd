Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports [AS].Comum.clsTipoProcessoService

Partial Public Class clrNota
    Inherits SUControlador

    ''' <summary>
    ''' Works on the row at trgMaterial.RowIndex, not on the Row argument. The row is removed only
    ''' after the expiry check, the balance checks and the related clean-up all pass. Any early Exit
    ''' Sub leaves both the grid and the arrays unchanged.
    ''' </summary>
    Public Sub trgMaterial_RowDelete(ByVal Row As Integer)
        Try
            Dim snpSaldo As DAORecordset
            ' The expiry check runs only when funProcurainVencimento returns True for the row's
            ' material code.
            If funProcurainVencimento(CInt(locMaterial(trgMaterial.RowIndex).cdMaterial)) = True Then
                glbSQL = "SELECT MovimentoVencimento.*"
                glbSQL = glbSQL & " FROM MovimentoVencimento, Movimento"
                glbSQL = glbSQL & " WHERE MovimentoVencimento.nrLancamento = Movimento.nrLancamento"
                glbSQL = glbSQL & " AND MovimentoVencimento.cdMaterial = " & CInt(locMaterial(trgMaterial.RowIndex).cdMaterial)
                glbSQL = glbSQL & " AND MovimentoVencimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                ' Looks for movements of operations 1, 2, 4, 5 or 9 that share a lot with the lots
                ' recorded by this invoice's operation 7 movements. The subquery below finds those
                ' lots by matching warehouse, material, document, series and supplier.
                glbSQL = glbSQL & " AND Movimento.cdOperacao IN (1, 2, 4, 5, 9)"
                glbSQL = glbSQL & " AND MovimentoVencimento.nrLote IN (SELECT nrLote"
                glbSQL = glbSQL & " FROM MovimentoVencimento, Movimento"
                glbSQL = glbSQL & " WHERE Movimento.nrLancamento = MovimentoVencimento.nrLancamento"
                glbSQL = glbSQL & " AND Movimento.cdOperacao = 7"
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND Movimento.cdMaterial = " & CInt(locMaterial(trgMaterial.RowIndex).cdMaterial)
                glbSQL = glbSQL & " AND Movimento.nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """ "
                ' An empty series is compared as a single space. The later Movimento query makes
                ' the same substitution, so both queries select the same invoice.
                glbSQL = glbSQL & " AND Movimento.nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                glbSQL = glbSQL & " AND Movimento.cdFornecedor = " & mskcdFornecedor.Text & ")"
                ' If the recordset cannot be created, the routine leaves without deleting the row.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpMovimentoVencimento) Then
                    Exit Sub
                End If
                ' Any matching row blocks the deletion, so lots already used elsewhere keep their
                ' expiry records.
                If snpMovimentoVencimento.EOF = False Then
                    supSMsgBox("Material controla vencimento, não pode ser Alterado!", vbExclamation)
                    Call snpMovimentoVencimento.Close()
                    Exit Sub
                End If
                Call snpMovimentoVencimento.Close()
            End If

            'LOGICA para verificar se existe ESTORNO do documento.

            glbSQL = "SELECT * FROM Saldo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            ' snpSaldo stays open until one of the branches below closes it. Each exit path closes
            ' it explicitly.
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(trgMaterial.RowIndex).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpSaldo) Then
                Exit Sub
            End If

            ' With no balance row and Estorna enabled, the delete is abandoned. With no balance
            ' row and Estorna disabled, it goes on, and the negative-balance test at the next
            ' check is skipped.
            If snpSaldo.EOF Then
                If sbbButtonBar.Buttons.Item("Estorna").Enabled Then
                    Call snpSaldo.Close()
                    Exit Sub
                End If
            End If

            ' Finds this invoice's operation 7 movement for the material. Only an item with such a
            ' movement needs the balance checks below.
            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdOperacao = 7 "
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(trgMaterial.RowIndex).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpMovimento) Then
                Exit Sub
            End If

            ' No recorded movement means nothing to take back from stock, so both recordsets are
            ' closed and the checks are skipped.
            If snpMovimento.EOF = True Then
                Call snpMovimento.Close()
                Call snpSaldo.Close()
            Else
                ' A balance of 10 with a row quantity of 12 gives -2, so the delete is refused. A
                ' quantity that does not parse counts as 0 and can never fail this test.
                If Not snpSaldo.EOF AndAlso snpSaldo("sldQuantidade").Value - locMaterial(trgMaterial.RowIndex).qtdeMaterial.TryParseDecimal(0) < 0 Then
                    supSMsgBox("Material não pode ser eliminado. Saldo do Material ficaria negativo.", vbExclamation)
                    Call snpSaldo.Close()
                    Call snpMovimento.Close()
                    Exit Sub
                End If
                Call snpSaldo.Close()

                Call snpMovimento.Close()
                ' Second check: any movement on or after the invoice date whose running balance,
                ' less this quantity, would drop below zero. For example, a later balance of 5
                ' minus 8 is -3, which blocks the delete.
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(trgMaterial.RowIndex).cdMaterial)
                ' The date is written as mm/dd/yyyy between # signs, the date-literal form this
                ' SQL dialect expects, whatever the screen format is.
                glbSQL = glbSQL & " AND dtMovimento >=#" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                glbSQL = glbSQL & " AND (qtdeEntrada > 0 OR qtdeSaida > 0)"
                ' funConvNumAmericano is applied so a decimal quantity is written with the
                ' separator the SQL text needs.
                glbSQL = glbSQL & " AND (sldQuantidade - " & funConvNumAmericano(locMaterial(trgMaterial.RowIndex).qtdeMaterial.TryParseDecimal(0)) & ") < 0"
                ' When Estorna is enabled, only movements from this invoice's own posting number
                ' onward are checked.
                If sbbButtonBar.Buttons.Item("Estorna").Enabled = True Then
                    glbSQL = glbSQL & " AND nrLancamento >= " & locnrLancamento
                End If

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, snpMovimento) Then
                    Exit Sub
                End If

                If snpMovimento.EOF = False Then
                    ' The query has no ORDER BY, so the date in the message is that of whichever
                    ' offending row is read first.
                    supSMsgBox("Material não pode ser eliminado. Saldo do Material ficaria negativo em " & VB6Methods.Format6(snpMovimento("dtMovimento").Value, "dd/mm/yyyy", 0, 0), vbExclamation)
                    Call snpMovimento.Close()
                    Exit Sub
                End If
                Call snpMovimento.Close()
            End If

            ' Slot 0 of these arrays is not used, so the loops start at 1. Matching entries are
            ' blanked in place rather than removed, and a material code of 0 marks them as empty.
            If VB6ArrayMethods.UBound6(locMaterialVencimento, 1) > 0 Then
                For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                    If locMaterialVencimento(locIndice).cdMaterial = CInt(locMaterial(trgMaterial.RowIndex).cdMaterial) Then
                        locMaterialVencimento(locIndice).cdMaterial = 0
                        locMaterialVencimento(locIndice).lote = ""
                        locMaterialVencimento(locIndice).dtValidade = ""
                        locMaterialVencimento(locIndice).qtdeMaterial = ""
                    End If
                Next
            End If

            If VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) > 0 Then
                For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1)
                    If locMaterialLocalFisico(locIndice).cdMaterial = CInt(locMaterial(trgMaterial.RowIndex).cdMaterial) Then
                        locMaterialLocalFisico(locIndice).cdAlmoxarifado = 0
                        locMaterialLocalFisico(locIndice).cdMaterial = 0
                        locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = ""
                        locMaterialLocalFisico(locIndice).dsLocalFisico = ""
                        locMaterialLocalFisico(locIndice).qtdeMaterial = ""
                        locMaterialLocalFisico(locIndice).sldQuantidade = ""
                        locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""
                    End If
                Next
            End If

            ' Delivered quantities of the material's purchase-order lines are reset to zero. This
            ' runs even when the GoTo below skips removing those lines.
            Dim lstPedido = locPedido.FindAll(Function(x) x.cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial.TryParseInteger(0))
            For Each p In lstPedido
                p.qtdeEntregue = Decimal.Zero
            Next

            ' If the material is already listed as deleted, the code jumps to Avanca. That skips
            ' the new deleted entry, the commitment clean-up and the process and order removal.
            If VB6ArrayMethods.UBound6(locMaterialDeletado, 1) > 0 Then
                For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialDeletado, 1)
                    If locMaterialDeletado(locIndice).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial Then
                        GoTo Avanca
                    End If
                Next
            End If
            ' Grows the array by one and records the code and posting number in the new last slot.
            VB6ArrayMethods.RedimPreserve6(locMaterialDeletado, 0, VB6ArrayMethods.UBound6(locMaterialDeletado, 1) + 1)
            locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
            locMaterialDeletado(VB6ArrayMethods.UBound6(locMaterialDeletado, 1)).nrLancamento = locMaterial(trgMaterial.RowIndex).nrLancamento

            ' Commitment data is touched only for rows that carry a commitment number.
            If locMaterial(trgMaterial.RowIndex).nrEmpenho <> "" Then
                Call subEmpDeletaMaterial(locMaterial(trgMaterial.RowIndex).cdMaterial, locEmpenhoMaterial)
            End If

            ' After removal, the grid row count is set to the list size and the cursor is put on
            ' the last row before redrawing.
            If (locProcesso.Count > 0) Then
                locProcesso.RemoveWhere(Function(x) x.cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial)
                trgProcesso.Rows = locProcesso.Count
                trgProcesso.RowIndex = trgProcesso.Rows
                trgProcesso.Refresh(0)
            End If

            If (locPedido.Count > 0) Then
                locPedido.RemoveWhere(Function(x) x.cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial)
                trgPedido.Rows = locPedido.Count
                trgPedido.RowIndex = trgPedido.Rows
                trgPedido.Refresh(0)
            End If

Avanca:
            ' These fields are blanked first. The shift below then overwrites this slot with the
            ' next row, or drops it when it is the last row.
            locMaterial(trgMaterial.RowIndex).nrEmpenho = ""
            locMaterial(trgMaterial.RowIndex).cdMaterial = ""
            locMaterial(trgMaterial.RowIndex).nmMaterial = ""
            locMaterial(trgMaterial.RowIndex).NmUnidade = ""
            locMaterial(trgMaterial.RowIndex).qtdeMaterial = ""
            locMaterial(trgMaterial.RowIndex).qtdeMaterialGravada = ""
            locMaterial(trgMaterial.RowIndex).vlPrecoUnitario = ""
            locMaterial(trgMaterial.RowIndex).perIPI = ""
            locMaterial(trgMaterial.RowIndex).inDesconto.Value = ""

            ' Each later row moves down one place as a clone. With UBound 3 and row 2 deleted,
            ' slot 2 takes a copy of slot 3 and the array shrinks to UBound 2.
            For locIndice = trgMaterial.RowIndex To VB6ArrayMethods.UBound6(locMaterial, 1) - 1
                locMaterial(locIndice) = locMaterial(locIndice + 1).Clone
            Next
            VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) - 1)

            ' The grid row count equals UBound because slot 0 is not a grid row.
            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
            trgMaterial.RowIndex = trgMaterial.Rows
            trgMaterial.Refresh(0)

            ' Totals are recalculated only after the row has left locMaterial, so its value drops
            ' out.
            subRecalculaTotalProduto()

            ' The entry fields are cleared and focus returns to the material code for the next
            ' item.
            txtnrEmpenho.Clear()
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            txtqtdeMaterial.Clear()
            txtvlPrecoUnitario.Clear()
            Call supVoltaCampo(mskcdMaterial)
        Catch expUnknown As Exception
            ' Any error is reported as a translated message, and the state reached so far is kept.
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Only column 2 has a tooltip. The Row argument indexes locMaterial directly, while the
    ''' process and order grids below subtract 1 because their lists start at 0.
    ''' </summary>
    Public Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        Try
            Select Case col
                Case 2
                    Value = "Fabricante: " & locMaterial(Row).cdfabricante & "-" & locMaterial(Row).nmFabricante
            End Select
        Catch expUnknown As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Tooltips for purchase orders appear only when glbinIntegradoLC is set.
    ''' </summary>
    Public Sub trgPedido_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)
        If glbinIntegradoLC Then
            With locPedido(Row - 1)
                ' A nonzero nrAutorizacao counts as True here.
                If trgPedido.Column(1).Visible AndAlso .nrAutorizacao Then
                    Value = String.Format("Autorização: {0}{1}Quantidade Autorizada Pendente para o Material: {2}",
                                          .nrAutorizacao, Environment.NewLine, VB6Methods.Format6(.qtdeAutorizada, "###,###,##0.00", 0, 0))
                End If

                ' When column 3 is headed "Autorização", a lot tooltip for columns 2 to 4 replaces
                ' the authorization text set above. It does so only for lines with nrItemAC above
                ' 0.
                If trgPedido.Column(3).Header = "Autorização" Then
                    Select Case col
                        Case 2, 3, 4
                            If (.nrItemAC > 0) Then
                                Value = String.Format("Lote: {0}{1}{2}Item: {3}", .LoteAC, funRetornaNmLote(.dtAnoAutorizacao, .nrAutorizacao, .LoteAC), Environment.NewLine, .nrItemAC)
                            End If
                    End Select
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Maps the grid's columns to fields of the 0-based locProcesso list.
    ''' </summary>
    Public Sub trgProcesso_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgProcesso.Fetch
        Try
            With locProcesso(Row - 1)
                Select Case col
                    Case 1 : Value = .nrPedido
                    Case 2 : Value = .nrAutorizacao
                    Case 3 : Value = .nmMaterial
                    Case 4 : Value = VB6Methods.Format6(.qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Material), 0, 0)
                    ' Year, process number and modality show blank instead of 0.
                    Case 5 : Value = IIf(.dtAnoProcesso = 0, String.Empty, .dtAnoProcesso)
                    Case 6 : Value = IIf(.nrProcesso = 0, String.Empty, .nrProcesso)
                    Case 7 : Value = IIf(.nrModalidade = 0, String.Empty, .nrModalidade)
                    Case 8 : Value = .dsModalidade
                End Select
            End With
        Catch expUnknown As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' A blank material name leaves the tooltip text unchanged.
    ''' </summary>
    Public Sub trgProcesso_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String)
        Try
            With locProcesso(Row - 1)
                If Not String.IsNullOrEmpty(.nmMaterial) Then
                    Value = .nmMaterial
                End If
            End With
        Catch expUnknown As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The tab moves only if the grid passes supValidaCampo. It then advances to tab 3 when tab 2
    ''' is visible.
    ''' </summary>
    Public Sub trgProcesso_Leave()
        Try

            If Not supValidaCampo(trgProcesso) Then Exit Sub

            If SSTabNota.TabVisible(2) Then
                SSTabNota.Tab = 3
            End If

        Catch expUnknown As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each edited cell back to its locProcesso entry. Cancel set to True keeps the user in
    ''' the cell.
    ''' </summary>
    Public Sub trgProcesso_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgProcesso.CellValidate
        Try
            Select Case col
                Case 5
                    ' An empty or zero value fails Val and is neither checked nor stored. A value
                    ' of "1850" is rejected, while "1950" is saved as a Short.
                    If Val(Value) Then
                        If Value < 1900 Then
                            Call supSMsgBox("Ano inválido.", vbExclamation)
                            ' Moves the caret to the start of the cell so the year can be retyped.
                            Call modRotinas.SendKeys("{HOME}", False)
                            Cancel = True
                            Exit Sub
                        Else
                            locProcesso(Row - 1).dtAnoProcesso = Convert.ToInt16(Value.TryParseInteger(0))
                        End If
                    End If
                Case 6
                    If Value <> "" Then
                        locProcesso(Row - 1).nrProcesso = Value.TryParseInteger(0)
                    End If
                Case 7
                    If Value <> "" Then
                        locProcesso(Row - 1).nrModalidade = Value.TryParseInteger(0)
                    End If
                Case 8
                    If Value <> "" Then
                        ' Value here is the value-list Id filled in Form_Load. Process type and
                        ' modality both come from that item.
                        locProcesso(Row - 1).cdTipoProcesso = GetItemByID(Value).CodigoTipoProcesso
                        locProcesso(Row - 1).cdTipoModalidade = GetItemByID(Value).CodigoTipoModalidade
                        ' The description stays empty when the process type is 0 or less.
                        locProcesso(Row - 1).dsModalidade =
                              If(locProcesso(Row - 1).cdTipoProcesso > 0, RetornaDescricaoTipoProcesso(locProcesso(Row - 1).cdTipoProcesso, locProcesso(Row - 1).cdTipoModalidade), "")
                    End If
            End Select
        Catch expUnknown As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The commitment lookup needs glfIntegradoCP. It takes the year from the movement date, plus
    ''' the unit code and the supplier.
    ''' </summary>
    Public Sub txtnrEmpenho_ButtonClick()
        If Not glfIntegradoCP Then
            supSMsgBox(String.Format("Consulta permitida somente quando a integração com {0} estiver ativa a partir de 2013.", "GOVBR CP"), vbExclamation)
            Exit Sub
        End If
        ' A failed lookup shows its message, but any selection already made is still copied below.
        If glfConsultaEmpenhos.AbreConsulta(Year(VB6Methods.CDate6(mskdtMovimento.Text)), glfCDUG, mskcdFornecedor.Text) = False Then
            supSMsgBox(glfConsultaEmpenhos.MsgRetorno, vbExclamation)
        End If

        If glfConsultaEmpenhos.EmpenhoSelecionado <> "" Then
            txtnrEmpenho.Text = glfConsultaEmpenhos.FormataEmpenhoAnoSel()
        End If

    End Sub

    Public Sub txtnrEmpenho_Enter()
        Try
            ' Entering the commitment field always brings tab 1 forward.
            If SSTabNota.Tab <> 1 Then
                SSTabNota.Tab = 1
            End If
        Catch expUnknown As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub txtnrPedido_ButtonClick()
        Try
            ' glbSQL is filled before lookup 27 is called. Only orders of the current warehouse
            ' with inAplicacao 'C' are included.
            glbSQL = "SELECT cdAlmoxarifado, nrPedido, dtPedido, nrPesquisa, dtAnoPesquisa"
            glbSQL = glbSQL & " FROM Pedido"
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND inAplicacao = 'C'"
            Call funConsultaTabela(27, "", False)
            If glbItemSelect <> "" Then
                ' Focus returns to the field before the text is set, so the Tab sent next leaves
                ' from txtnrPedido.
                Call supVoltaCampo(txtnrPedido)
                txtnrPedido.Text = glbItemSelect
                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch expUnknown As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Pára quando apertar o botão de pesquisa
    ''' </summary>
    Public Sub mskcdProjeto_ButtonClick()
        ' Lookup 19 needs no SQL prepared here. A selection fills the project code and tabs
        ' onward.
        Try
            Call funConsultaTabela(19, "", False)
            If glbItemSelect <> "" Then
                mskcdProjeto.Text = glbItemSelect
                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch expUnknown As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Only orders already present in locAplicacaoImediata are offered. For orders A and B, the
    ''' list becomes 'A', 'B'.
    ''' </summary>
    Public Sub txtnrPedidoAplicacao_ButtonClick()
        Dim strWhere As String = ""
        Try
            For locIndice = 1 To VB6ArrayMethods.UBound6(locAplicacaoImediata, 1)
                strWhere = strWhere & "'" & locAplicacaoImediata(locIndice).nrPedido & "'"
                If locIndice <> VB6ArrayMethods.UBound6(locAplicacaoImediata, 1) Then
                    strWhere = strWhere & ", "
                End If
            Next
            ' With no immediate-application rows, the list is empty and no lookup is opened.
            If strWhere = "" Then Exit Sub

            glbSQL = "SELECT cdAlmoxarifado, nrPedido, dtPedido, nrPesquisa, dtAnoPesquisa"
            glbSQL = glbSQL & " FROM Pedido"
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND inAplicacao = 'C'"
            glbSQL = glbSQL & " AND nrPedido IN (" & strWhere & ")"
            Call funConsultaTabela(27, "", False)
            If glbItemSelect <> "" Then
                txtnrPedidoAplicacao.Text = glbItemSelect
                Call modRotinas.SendKeys("{TAB}", False)
            End If
        Catch expUnknown As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
