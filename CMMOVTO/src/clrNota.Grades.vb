' Handles grid events and field validation for a note's material items, purchase orders, processes
' and immediate-application entries, as part of the clrNota controller. The grids hold no data of
' their own: their Fetch handlers read each cell from shared state, with locAplicacaoImediata and
' locMaterial indexed from 1 by grid row and locPedido indexed from 0, so row N maps to
' locPedido(N - 1). Deleting an order also removes the linked immediate-application entry and
' processes. Modal forms receive these collections and hand back edited copies. Every handler
' catches errors and shows a translated critical message.
Imports [AS].Comum
Imports SULibrary
Imports SULibrary.modSULIB
Imports CM.Comum
Imports System.Security.Cryptography.X509Certificates
Imports [AS].ValidadorSEFAZ
Imports System.Drawing.Imaging
Imports VBLibrary

Partial Public Class clrNota
    Inherits SUControlador

    ''' <summary>
    ''' Removes the selected row by shifting each later element down one slot over it and then
    ''' trimming the last slot. Example: with UBound 3, deleting row 2 copies element 3 into 2,
    ''' shrinks the array to UBound 2 and sets the grid to 2 rows. The shift loop runs up to the
    ''' grid's row count, so that count must match the array's upper bound.
    ''' </summary>
    Private Sub subExcluiAplicacaoImediata()
        Dim locIndice As Short
        Try
            ' Row index 0 means no row is selected.
            If trgAplicacaoImediata.RowIndex > 0 Then

                For locIndice = trgAplicacaoImediata.RowIndex + 1 To trgAplicacaoImediata.Rows
                    locAplicacaoImediata(locIndice - 1) = locAplicacaoImediata(locIndice)
                Next

                ' ReDim Preserve keeps the shifted elements while dropping the now duplicated last
                ' one.
                ReDim Preserve locAplicacaoImediata(VB6ArrayMethods.UBound6(locAplicacaoImediata, 1) - 1)
                trgAplicacaoImediata.Rows = VB6ArrayMethods.UBound6(locAplicacaoImediata, 1)
                trgAplicacaoImediata.Refresh(0)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected order row and cascades the removal to the immediate-application entry
    ''' and to the processes tied to the same order.
    ''' </summary>
    Private Sub subExclusaoPedido()
        Dim locIndice As Short
        Try
            If trgPedido.RowIndex > 0 Then
                ' The immediate-application entry is keyed only by order number, so it is removed
                ' only when this is the last row carrying that number.
                If CShort(locPedido.FindAll(Function(x) x.nrPedido = locPedido(trgPedido.RowIndex - 1).nrPedido).Count) = 1 Then
                    ' The loop stops at the first match; with no match a VB For loop leaves the
                    ' index at UBound + 1, which the following check rejects.
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locAplicacaoImediata, 1)
                        If locPedido(trgPedido.RowIndex - 1).nrPedido = locAplicacaoImediata(locIndice).nrPedido Then
                            Exit For
                        End If
                    Next
                    If locIndice <= VB6ArrayMethods.UBound6(locAplicacaoImediata, 1) Then
                        ' Same shift-down and trim removal as in subExcluiAplicacaoImediata,
                        ' starting from the matched slot.
                        For locIndice = (locIndice + 1) To VB6ArrayMethods.UBound6(locAplicacaoImediata, 1)
                            locAplicacaoImediata(locIndice - 1) = locAplicacaoImediata(locIndice)
                        Next
                        ReDim Preserve locAplicacaoImediata(VB6ArrayMethods.UBound6(locAplicacaoImediata, 1) - 1)
                        trgAplicacaoImediata.Rows = VB6ArrayMethods.UBound6(locAplicacaoImediata, 1)
                        trgAplicacaoImediata.Refresh(0)
                    End If
                End If

                If locProcesso.Count > 0 Then
                    ' Removes every process matching both material and order number of the row
                    ' being deleted; this must run before RemoveAt, which still needs the row's
                    ' data.
                    locProcesso.RemoveWhere(Function(x) x.cdMaterial = locPedido(trgPedido.RowIndex - 1).cdMaterial AndAlso x.nrPedido = locPedido(trgPedido.RowIndex - 1).nrPedido)
                    trgProcesso.Rows = locProcesso.Count
                    ' Moves the process grid's cursor to its last remaining row after the shrink.
                    trgProcesso.RowIndex = trgProcesso.Rows
                    trgProcesso.Refresh(0)

                    'Por enquanto está excluindo o material da processo, podendo ser alterada essa logica posteriormente para caso o processo possua saldo não permitir a exclusão.
                End If

                ' Grid rows are 1-based and the list is 0-based, hence the minus one.
                locPedido.RemoveAt(trgPedido.RowIndex - 1)
                trgPedido.Rows = locPedido.Count
                trgPedido.Refresh(0)

            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the clicked entry into the edit fields. When the requisition was already informed, the
    ''' requisition, location and project fields are locked and focus goes to the receipt field;
    ''' otherwise focus goes to the requisition field when it can take focus.
    ''' </summary>
    Public Sub trgAplicacaoImediata_DblClick()
        Try
            If trgAplicacaoImediata.RowIndex = 0 Then Exit Sub

            txtnrPedidoAplicacao.Text = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).nrPedido
            txtnrRequisicao.Text = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).nrRequisicao
            txtnrRecibo.Text = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).nrRecibo
            mskcdLocalReduzido.Text = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).cdLocalReduzido
            mskcdLocalReduzido.Description = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).dsLocal
            mskcdProjeto.Text = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).cdProjeto
            mskcdProjeto.Description = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).dsProjeto
            txtnrRequisicao.Enabled = Not locAplicacaoImediata(trgAplicacaoImediata.RowIndex).inRequisicaoInformada
            mskcdLocalReduzido.Enabled = Not locAplicacaoImediata(trgAplicacaoImediata.RowIndex).inRequisicaoInformada
            mskcdProjeto.Enabled = Not locAplicacaoImediata(trgAplicacaoImediata.RowIndex).inRequisicaoInformada

            If locAplicacaoImediata(trgAplicacaoImediata.RowIndex).inRequisicaoInformada And (txtnrRecibo.Visible) And (txtnrRecibo.Enabled) Then
                supVoltaCampo(txtnrRecibo)
            Else
                If txtnrRequisicao.Visible And txtnrRequisicao.Enabled Then
                    supVoltaCampo(txtnrRequisicao)
                End If
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies cell text on demand; the row indexes the 1-based array directly, and columns
    ''' outside 1 to 5 leave Value unchanged.
    ''' </summary>
    Public Sub trgAplicacaoImediata_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgAplicacaoImediata.Fetch
        Try
            Select Case col
                Case 1
                    Value = locAplicacaoImediata(Row).nrPedido
                Case 2
                    Value = locAplicacaoImediata(Row).nrRequisicao
                Case 3
                    Value = locAplicacaoImediata(Row).nrRecibo
                Case 4
                    Value = locAplicacaoImediata(Row).dsLocal
                Case 5
                    Value = locAplicacaoImediata(Row).dsProjeto
            End Select
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' An empty grid cannot be edited, so focus jumps to the immediate-application checkbox
    ''' instead.
    ''' </summary>
    Public Sub trgAplicacaoImediata_Enter()
        Try
            If trgAplicacaoImediata.Rows = 0 Then
                supVoltaCampo(chkAplicacaoImediata)

            Else

                supTGGotFocus(trgAplicacaoImediata)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgAplicacaoImediata_RowDelete(ByVal Row As Integer)
        subExcluiAplicacaoImediata()
    End Sub

    ''' <summary>
    ''' Opens the order/requisition form modally with the current order list, material and quantity,
    ''' then takes back the list it edited. Because the modal call blocks, the reassignment and the
    ''' process update only run after the form closes.
    ''' </summary>
    Private Sub subCarregaGridPedidoRequisicao(ByVal parCdMaterial As Integer, ByVal parQtdeMaterial As Decimal)
        Dim lclrPedidoRequisicaoMaterial As clrPedidoRequisicaoMaterial = supInicializaFormModal(Of frmPedidoRequisicaoMaterial, clrPedidoRequisicaoMaterial)()
        With lclrPedidoRequisicaoMaterial
            .Pedido = locPedido
            .cdMaterial = parCdMaterial
            .qtdeMaterial = parQtdeMaterial
            supAbreFormModal(lclrPedidoRequisicaoMaterial, "", True)
            locPedido = .Pedido
        End With
        Call AtualizaProcessos()
    End Sub

    ''' <summary>
    ''' Runs only when not integrated with LC and processes are in use. For each order it finds the
    ''' process with the same material and order number and copies the order's delivered quantity
    ''' into that process's quantity.
    ''' </summary>
    Private Sub AtualizaProcessos()
        If Not glbinIntegradoLC And glfUsaProcesso Then
            Dim locProcessoPedido As clsProcesso
            For Each Pedido As clsPedido In locPedido
                locProcessoPedido = locProcesso.Find(Function(x) x.cdMaterial = Pedido.cdMaterial AndAlso x.nrPedido = Pedido.nrPedido)
                locProcessoPedido.qtdeMaterial = Pedido.qtdeEntregue
            Next
            trgProcesso.Refresh(0)
        End If
    End Sub

    ''' <summary>
    ''' Column 4 opens the commitment form for the selected material, passing note data (movement
    ''' date, UG, supplier) and the shared commitment list; after it closes, the list and the row's
    ''' commitment number are taken back. Column 5 opens the order/requisition form for the row's
    ''' material and quantity instead.
    ''' </summary>
    Public Sub trgMaterial_ButtonClick()
        Try
            If trgMaterial.ColumnIndex = 4 Then

                Dim lclrEmpenhoMaterial As clrEmpenhoMaterial = supInicializaFormModal(Of frmEmpenhoMaterial, clrEmpenhoMaterial)()

                lclrEmpenhoMaterial.IntegradoCP = glfIntegradoCP
                lclrEmpenhoMaterial.cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
                lclrEmpenhoMaterial.dsMaterial = locMaterial(trgMaterial.RowIndex).nmMaterial
                lclrEmpenhoMaterial.nrEmpenho = locMaterial(trgMaterial.RowIndex).nrEmpenho
                ' Non-numeric quantities fall back to 0 rather than raising.
                lclrEmpenhoMaterial.qtdeEmpenho = TryParseDecimal(locMaterial(trgMaterial.RowIndex).qtdeMaterial, 0)
                lclrEmpenhoMaterial.dtMovimento = TryParseDate(mskdtMovimento.Text)
                lclrEmpenhoMaterial.cdUG = glfCDUG
                lclrEmpenhoMaterial.cdFornecedor = TryParseInteger(mskcdFornecedor.Text, 0)
                lclrEmpenhoMaterial.ConsultaEmpenho = True
                lclrEmpenhoMaterial.EmpenhoMaterial = locEmpenhoMaterial
                supAbreFormModal(lclrEmpenhoMaterial, "", True)
                locEmpenhoMaterial = lclrEmpenhoMaterial.EmpenhoMaterial
                locMaterial(trgMaterial.RowIndex).nrEmpenho = lclrEmpenhoMaterial.nrEmpenho
                ' The row index is saved before the refresh and reapplied after it, so the
                ' selection stays on the same row.
                Dim linharow As Integer = trgMaterial.RowIndex
                trgMaterial.Refresh(0)
                trgMaterial.RowIndex = linharow

            ElseIf trgMaterial.ColumnIndex = 5 Then
                subCarregaGridPedidoRequisicao(TryParseInteger(locMaterial(trgMaterial.RowIndex).cdMaterial, 0), TryParseDecimal(locMaterial(trgMaterial.RowIndex).qtdeMaterial, 0))
            End If
        Catch
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selected material into the edit fields with display formatting and focuses the
    ''' material code.
    ''' </summary>
    Public Sub trgMaterial_DblClick()
        Try
            If trgMaterial.RowIndex = 0 Then Exit Sub
            mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
            lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
            txtsgUnidade.Caption = locMaterial(trgMaterial.RowIndex).NmUnidade
            mskcdFabricante.Text = locMaterial(trgMaterial.RowIndex).cdfabricante
            mskcdFabricante.Description = locMaterial(trgMaterial.RowIndex).nmFabricante
            ' A commitment value of "Possui" is a marker, not a number, so the field is cleared
            ' instead of showing it.
            If locMaterial(trgMaterial.RowIndex).nrEmpenho = "Possui" Then
                txtnrEmpenho.Clear()
            Else
                txtnrEmpenho.Text = locMaterial(trgMaterial.RowIndex).nrEmpenho
            End If
            txtqtdeMaterial.Text = VB6Methods.Format6(locMaterial(trgMaterial.RowIndex).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
            txtvlPrecoUnitario.Text = VB6Methods.Format6(locMaterial(trgMaterial.RowIndex).vlPrecoUnitario, "0.0000", 0, 0)
            txtPerIPI.Text = VB6Methods.Format6(locMaterial(trgMaterial.RowIndex).perIPI, "0.00", 0, 0)
            ' Discount flag "S" maps to a checked box (1); any other value unchecks it.
            chkinDesconto.Value = If(locMaterial(trgMaterial.RowIndex).inDesconto.Value = "S", 1, 0)
            supVoltaCampo(mskcdMaterial)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies material cell text from the 1-based array; quantities use the configured display
    ''' mask and prices four decimals.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        Try
            Select Case col
                Case 1
                    Value = VB6Methods.Format6(locMaterial(Row).cdMaterial, "0", 0, 0)
                Case 2
                    Value = locMaterial(Row).nmMaterial
                Case 3
                    Value = locMaterial(Row).NmUnidade
                Case 4
                    Value = locMaterial(Row).nrEmpenho
                Case 5
                    Value = VB6Methods.Format6(locMaterial(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                Case 6
                    Value = VB6Methods.Format6(locMaterial(Row).vlPrecoUnitario, "0.0000", 0, 0)
                Case 7
                    ' Line total is computed rather than stored: quantity times unit price, with
                    ' non-numeric parts read as 0. Example: quantity "2" and price "1.5" show
                    ' "3.00".
                    Value = VB6Methods.Format6(TryParseDecimal(locMaterial(Row).qtdeMaterial, 0) * TryParseDecimal(locMaterial(Row).vlPrecoUnitario, 0), "0.00", 0, 0)
                Case 8
                    Value = VB6Methods.Format6(locMaterial(Row).perIPI, "0.00", 0, 0)
                Case 9
                    Value = locMaterial(Row).inDesconto.Value
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' On Enter, loads the current row like the double-click does, but copies quantity, price and
    ''' IPI without formatting and leaves the manufacturer fields untouched.
    ''' </summary>
    Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            If KeyCode = vbKeyReturn Then
                If locMaterial(trgMaterial.RowIndex).nrEmpenho = "Possui" Then
                    txtnrEmpenho.Clear()
                Else
                    txtnrEmpenho.Text = locMaterial(trgMaterial.RowIndex).nrEmpenho
                End If
                mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
                lbldaMaterial.Caption = locMaterial(trgMaterial.RowIndex).nmMaterial
                txtsgUnidade.Caption = locMaterial(trgMaterial.RowIndex).NmUnidade
                txtqtdeMaterial.Text = locMaterial(trgMaterial.RowIndex).qtdeMaterial
                txtvlPrecoUnitario.Text = locMaterial(trgMaterial.RowIndex).vlPrecoUnitario
                txtPerIPI.Text = locMaterial(trgMaterial.RowIndex).perIPI
                chkinDesconto.Value = If(locMaterial(trgMaterial.RowIndex).inDesconto.Value = "S", 1, 0)
                supVoltaCampo(mskcdMaterial)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgPedido_CellChange()
        Try
            supTGCellChange(trgPedido)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Grid row N reads locPedido(N - 1).
    ''' </summary>
    Public Sub trgPedido_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgPedido.Fetch
        Try
            With locPedido(Row - 1)
                Select Case col
                    Case 1
                        Value = .nrPedido
                    Case 2
                        ' Hiding column 1 switches columns 2 and 3 to the authorization year and
                        ' number; otherwise they show order date and requisition.
                        If Not trgPedido.Column(1).Visible Then
                            Value = CStr(.dtAnoAutorizacao)
                        Else
                            Value = .dtPedido
                        End If
                    Case 3
                        If Not trgPedido.Column(1).Visible Then
                            Value = CStr(.nrAutorizacao)
                        Else
                            Value = .nrRequisicao
                        End If
                    Case 4
                        Value = .nmMaterial
                    Case 5
                        Value = VB6Methods.Format6(.qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                    Case 6
                        Value = VB6Methods.Format6(.qtdeCancelada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                    Case 7
                        Value = VB6Methods.Format6(.qtdeRecebida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                End Select
            End With
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub trgPedido_RowDelete(ByVal Row As Integer)
        subExclusaoPedido()
    End Sub

    'SE ALGUM PROCESSO FOR INCLUIDO NESTA ROTINA, TEM QUE SER ALTERADA TAMBÉM A ROTINA "subPedidoAtualizaQtdesRecebidasItemPedido" NO CLIB400
    Public Sub trgPedido_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgPedido.CellValidate
        ' Only column 7, the received quantity, is validated; blank input is accepted unchanged.
        ' The allowed maximum is the quantity already recorded for this row plus what the database
        ' still has pending for the warehouse, order and material. Example: recorded 4 and pending
        ' 6 allow up to 10, so 11 is rejected.
        Dim rstPedidoRestante As DAORecordset
        Try
            If col = 7 Then
                If Value <> "" Then
                    Dim lclsPedido As clsPedido = locPedido(Row - 1)
                    Dim qtdeRestante As Decimal
                    'Carrega a quantidade restante enviada no lote anterior para validação
                    glbSQL = "SELECT (qtdePedida - qtdeRecebida) as qtdeRestante FROM ItemPedido "
                    glbSQL = glbSQL & "WHERE cdAlmoxarifado=" & Val(mskcdAlmoxarifado.Text)
                    ' Single quotes in the order number are doubled so the literal stays
                    ' well-formed inside the SQL string.
                    glbSQL = glbSQL & " AND nrPedido = '" & Replace(lclsPedido.nrPedido, "'", "''") & "'"
                    glbSQL = glbSQL & " AND cdMaterial = " & lclsPedido.cdMaterial
                    ' If the query cannot be opened, the handler returns without checking or
                    ' storing the value.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.supDaoUseClientBatch, glbPlataforma, rstPedidoRestante) Then Exit Sub
                    qtdeRestante = TryParseDecimal(rstPedidoRestante("qtdeRestante").Value)
                    rstPedidoRestante.Close()

                    If TryParseDecimal(Value, 0) > lclsPedido.qtdeRecebidaGravada + qtdeRestante Then
                        supSMsgBox("Quantidade recebida é maior que a pedida.", vbExclamation)
                        ' Moves the cursor to the start of the cell and sets Cancel so focus stays
                        ' on the rejected value.
                        modRotinas.SendKeys("{HOME}", False)
                        Cancel = True 'Não deixa o usuario alterar de campo
                        Exit Sub
                    End If

                    ' The accepted value is stored on the order and written back formatted with
                    ' the quantity mask.
                    lclsPedido.qtdeRecebida = TryParseDecimal(Value, 0)
                    Value = VB6Methods.Str6(VB6Methods.Format6(lclsPedido.qtdeRecebida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0))

                End If

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True when the field is blank or every check passes. On any failure the field is
    ''' cleared, focus returns to it on tab 1 and False is returned. The CP checks run only when
    ''' integrated with CP.
    ''' </summary>
    Private Function ValidaNrEmpenho() As Boolean
        ValidaNrEmpenho = False
        Try
            If Trim(txtnrEmpenho.Text) <> "" Then

                If funEmpValidaNrEmpenho(txtnrEmpenho.Text, "") = False Then
                    txtnrEmpenho.Text = ""
                    supVoltaCampoComSSTab(SSTabNota, txtnrEmpenho, 1)
                    Exit Function
                End If

                'GOVBR CP
                If glfIntegradoCP Then

                    ' The lookup uses the year of the movement date together with UG, supplier and
                    ' commitment number.
                    If glfConsultaEmpenhos.ExisteEmpenhoIntegrado(Year(VB6Methods.CDate6(mskdtMovimento.Text)), glfCDUG, Val(mskcdFornecedor.Text), txtnrEmpenho.Text) = False Then
                        txtnrEmpenho.Clear()
                        supVoltaCampoComSSTab(SSTabNota, txtnrEmpenho, 1)
                        supSMsgBox(String.Format("O Empenho informado não foi encontrado no {0} para o Fornecedor informado na Nota. Isso pode ter uma das seguintes causas:", "GOVBR CP") & vbNewLine & _
                                   String.Format(" - O Empenho informado não está cadastrado no {0};", "GOVBR CP") & vbNewLine & _
                                   String.Format(" - O Empenho informado está cadastrado para outro Fornecedor no {0};", "GOVBR CP") & vbNewLine & _
                                   String.Format(" - Há alguma inconsistência nos cadastros de Fornecedor do {0} ou do {1}.", "GOVBR CP", "GOVBR CM"), vbExclamation)

                        Exit Function
                    End If

                    'Valida se o ano do empenho é menor ou igual a do movimento
                    If glfConsultaEmpenhos.ValidaEmissaoEmpenhoIntegrado(CShort(Mid(txtnrEmpenho.Text, InStr(txtnrEmpenho.Text, "/") + 1, 4)), glfCDUG, Val(mskcdFornecedor.Text), txtnrEmpenho.Text, VB6Methods.CDate6(mskdtMovimento.Text)) = False Then
                        txtnrEmpenho.Clear()
                        supVoltaCampoComSSTab(SSTabNota, txtnrEmpenho, 1)
                        supSMsgBox(glfConsultaEmpenhos.MsgRetorno, vbExclamation)
                        Exit Function
                    End If

                    ' Once the number is confirmed, every material row still without a commitment
                    ' receives it, and each changed row is refreshed individually.
                    If VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
                        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                            If locMaterial(locIndice).nrEmpenho = "" Then
                                subEmpTrataAlteracao(locMaterial(locIndice).cdMaterial, locMaterial(locIndice).nmMaterial, locMaterial(locIndice).qtdeMaterial, txtnrEmpenho.Text, locEmpenhoMaterial)
                                locMaterial(locIndice).nrEmpenho = txtnrEmpenho.Text
                                trgMaterial.Refresh(locIndice)
                            End If
                        Next
                    End If

                End If

            End If

            ValidaNrEmpenho = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Shift+Tab goes back to the load-items checkbox on tab 0 without validating; any other exit
    ''' runs the commitment checks and ignores their result.
    ''' </summary>
    Public Sub txtnrEmpenho_Leave()
        Try
            If supValidaCampo(txtnrEmpenho) = False Then Exit Sub

            If funPressionadoShiftTab() Then
                supVoltaCampoComSSTab(SSTabNota, chkCarregaItens, 0)
            Else
                Call ValidaNrEmpenho()
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
