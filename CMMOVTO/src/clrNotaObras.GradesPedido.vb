' Manages the two grids of a works purchase note: trgMaterial shows the material lines held in
' locMaterial, and trgPedido shows the purchase-order items held in locPedido. Both grids draw
' their cells through Fetch handlers that read those lists by row. locMaterial is indexed by the
' grid row as is, while locPedido is offset by one. Leaving txtnrPedido reads the order's items
' from ItemPedido and Pedido, adjusts them with contract data when glbinIntegradoLC is set, and
' appends them to locPedido. trgPedido_CellValidate then lets the user change each item's received
' quantity within what the database still has pending.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports [AS].Comum
Imports CM.Comum

Partial Public Class clrNotaObras
    Inherits SUControlador



    ''' <summary>
    ''' Copies the clicked material line back into the entry fields so it can be edited, then puts
    ''' focus on the material code.
    ''' </summary>
    Public Sub trgMaterial_DblClick()
        On Error GoTo trgMaterial_DblClick_Error

        ' Row 0 is not a material line, so nothing is copied for it.
        If trgMaterial.RowIndex = 0 Then Exit Sub

        mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
        mskcdMaterial.Description = locMaterial(trgMaterial.RowIndex).nmMaterial
        txtsgUnidade.Text = locMaterial(trgMaterial.RowIndex).NmUnidade
        ' The marker text "Possui" is never copied into the field; the field is cleared instead.
        If locMaterial(trgMaterial.RowIndex).nrEmpenho = "Possui" Then
            txtnrEmpenho.Clear()
        Else
            txtnrEmpenho.Text = locMaterial(trgMaterial.RowIndex).nrEmpenho
        End If
        ' The entry mask is used here, while the grid shows the same quantity with the balance
        ' mask.
        txtqtdeMaterial.Text = Format6(locMaterial(trgMaterial.RowIndex).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraEntrada))
        txtvlPrecoUnitario.Text = Format6(locMaterial(trgMaterial.RowIndex).vlPrecoUnitario, "0.0000")
        txtPerIPI.Text = Format6(locMaterial(trgMaterial.RowIndex).perIPI, "0.00")
        ' The "S" flag becomes a checked box (1); any other value leaves it unchecked (0).
        chkinDesconto.Value = IIf(locMaterial(trgMaterial.RowIndex).inDesconto.Value = "S", 1, 0)


        supVoltaCampo(mskcdMaterial)

        On Error GoTo 0
        Exit Sub

trgMaterial_DblClick_Error:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)

    End Sub

    ''' <summary>
    ''' Called by the grid for each visible cell; the text to show is returned through Value, which
    ''' is ByRef. Columns outside 1 to 9 leave Value untouched.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
        On Error GoTo Erro
        Select Case col
            Case 1
                Value = Format6(locMaterial(Row).cdMaterial, "0")
            Case 2
                Value = locMaterial(Row).nmMaterial
            Case 3
                Value = locMaterial(Row).NmUnidade
            Case 4
                Value = locMaterial(Row).nrEmpenho
            Case 5
                Value = Format6(locMaterial(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraSaldo))
            Case 6
                Value = Format6(locMaterial(Row).vlPrecoUnitario, "0.0000")
            Case 7
                ' The line total is computed on each draw and is not stored; for example, quantity
                ' 2.5 and price 10.0000 show "25.00".
                Value = Format(CDec(locMaterial(Row).qtdeMaterial) * CDec(locMaterial(Row).vlPrecoUnitario), "0.00")
            Case 8
                Value = Format6(locMaterial(Row).perIPI, "0.00")
            Case 9
                Value = locMaterial(Row).inDesconto.Value
        End Select
        Exit Sub

Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Sub


    ''' <summary>
    ''' Fills trgPedido cells from locPedido; grid rows start at 1 and the list at 0, hence Row - 1.
    ''' </summary>
    Public Sub trgPedido_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgPedido.Fetch

        On Error GoTo trgPedido_Fetch_Error

        With locPedido(Row - 1)
            Select Case col
                Case 1
                    Value = .nrPedido
                Case 2
                    ' A hidden column 1 switches columns 2 and 3 from order date and requisition
                    ' to authorization year and number.
                    If Not trgPedido.Column(1).Visible Then Value = .dtAnoAutorizacao Else Value = .dtPedido
                Case 3
                    If Not trgPedido.Column(1).Visible Then Value = .nrAutorizacao Else Value = .nrRequisicao
                Case 4
                    Value = .nmMaterial
                Case 5
                    Value = Format(.qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraValor))
                Case 6
                    Value = Format(.qtdeCancelada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraValor))
                Case 7
                    Value = Format(.qtdeRecebida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraValor))
            End Select
        End With
        On Error GoTo 0
        Exit Sub

trgPedido_Fetch_Error:

        ' Any failure here, such as a row outside the list, is reported through ExibeException
        ' instead of a message box.
        ExibeException(Nothing)

    End Sub

    ''' <summary>
    ''' An empty order grid should not keep focus, so focus goes back to the order number when that
    ''' field can be edited.
    ''' </summary>
    Public Sub trgPedido_Enter()
        On Error GoTo trgPedido_Enter_Error

        If trgPedido.Rows = 0 Then
            If txtnrPedido.Enabled Then
                supVoltaCampo(txtnrPedido)
            End If
            Exit Sub
        End If

        supTGGotFocus(trgPedido)
        On Error GoTo 0
        Exit Sub

trgPedido_Enter_Error:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Deleting a grid row is handled entirely by subExclusaoPedido.
    ''' </summary>
    Public Sub trgPedido_RowDelete(Row As Integer)
        subExclusaoPedido()
    End Sub

    ''' <summary>
    ''' Only column 7, the received quantity, is checked; an empty value passes without any change
    ''' to the item.
    ''' </summary>
    Public Sub trgPedido_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgPedido.CellValidate

        On Error GoTo trgPedido_CellValidate_Error

        Dim QtdeRestante As Decimal
        Dim snpPedidoICF As DAORecordset
        If col = 7 Then
            If Not Value = "" Then
                With locPedido(Row - 1)
                    ' Reads the quantity still pending in the database for this order and material
                    ' in almoxarifado 0. The query returns ordered minus received.
                    glbSQL = "SELECT (qtdePedida - qtdeRecebida) as qtdeRestante FROM ItemPedido WHERE cdAlmoxarifado= 0"
                    ' Single quotes in the order number are doubled so the text literal stays well
                    ' formed.
                    glbSQL = glbSQL & " AND nrPedido = '" & Replace(.nrPedido, "'", "''") & "'"
                    glbSQL = glbSQL & " AND cdMaterial = " & .cdMaterial
                    If Not supCreateRecordset(glbSQL, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.supTipoRecCliente, glbPlataforma, snpPedidoICF) Then
                        Exit Sub
                    End If
                    ' Only the first returned row is read.
                    QtdeRestante = snpPedidoICF("qtdeRestante").Value
                    snpPedidoICF.Close()


                    ' The ceiling is the quantity first loaded for this line plus the pending
                    ' quantity. For example, with a loaded value of 3 and 5 pending, 8 is accepted
                    ' and 9 is rejected.
                    If TryParseDecimal(Value, 0D) > .qtdeRecebidaGravada + QtdeRestante Then
                        supSMsgBox("Quantidade recebida é maior que a pedida.", vbExclamation)
                        ' Sets Cancel so the grid keeps the rejected edit open, and sends HOME to
                        ' move the cursor to the start of the cell.
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    End If

                    ' The accepted value is saved to the item, and the cell text is rewritten with
                    ' the balance mask.
                    .qtdeRecebida = TryParseDecimal(Value, 0D)
                    Value = Str(Format(.qtdeRecebida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraSaldo)))
                End With


                ' After a valid edit, focus leaves the grid for the order number, or for the issue
                ' date when the order number is locked.
                If txtnrPedido.Enabled Then
                    supVoltaCampo(txtnrPedido)
                Else
                    supVoltaCampo(mskdtEmissao)
                End If
            End If
        End If

        On Error GoTo 0
        Exit Sub

trgPedido_CellValidate_Error:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Runs the field checks in a fixed order and stops at the first one that fails. It returns
    ''' True only when every check passes; the default False is returned on failure or error.
    ''' </summary>
    Private Function ValidaCamposMaterial() As Boolean
        On Error GoTo Erro

        If Not ValidaNrEmpenho() Then Exit Function
        If Not ValidaCdMaterial(False) Then Exit Function
        If Not ValidaQtdeMaterial() Then Exit Function
        If Not ValidaVlPrecoUnitario() Then Exit Function
        If Not ValidaPerIPI() Then Exit Function
        ValidaCamposMaterial = True
        Exit Function

Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Function

    Private Function ValidaNrEmpenho() As Boolean
        On Error GoTo Erro

        ' A blank commitment number is allowed; only filled values are checked with
        ' funEmpValidaNrEmpenho.
        If Trim(txtnrEmpenho.Text) <> "" Then
            If Not funEmpValidaNrEmpenho(txtnrEmpenho.Text, "") Then
                ' An invalid number is cleared, and focus returns to the field on tab 1.
                txtnrEmpenho.Clear()
                supVoltaCampoComSSTab(tabAbas, txtnrEmpenho, 1)
                Exit Function
            End If
        End If
        ValidaNrEmpenho = True
        Exit Function

Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Function

    Public Sub txtnrEmpenho_Leave()
        On Error GoTo Erro
        ' Shift+Tab moves back to chkCarregaItens without checking the commitment number.
        If Not supValidaCampo(txtnrEmpenho) Then Exit Sub
        If funPressionadoShiftTab() Then
            supVoltaCampo(chkCarregaItens)
            Exit Sub
        End If

        ' The result is ignored because ValidaNrEmpenho already clears the field and moves focus
        ' on failure.
        ValidaNrEmpenho()

        Exit Sub
Erro:
        ExibeException(Nothing)
    End Sub

    ''' <summary>
    ''' Reads the typed order and appends its items that still have quantity to receive to locPedido
    ''' and trgPedido. It rejects unknown or non-works orders, orders dated after the movement, and
    ''' orders with no process when integrated.
    ''' </summary>
    Public Sub txtnrPedido_Leave()
        Dim snpEntPedido As DAORecordset
        Dim nrEmpenhoBloqueado As Double
        Dim nrEmpenhoDesbloqueado As Double

        Dim sql As New Text.StringBuilder

        On Error GoTo Erro
        If Not supValidaCampo(txtnrPedido) Then Exit Sub

        ' With no order typed, focus goes to the loaded items: it switches to tab 1, or moves into
        ' the grid when the grid is already active. With no items, Tab jumps to the commitment
        ' field when the authorization field is hidden.
        If String.IsNullOrEmpty(txtnrPedido.Text) Then

            If locPedido.Count > 0 Then

                If Not Me.Form.ActiveControl6 Is trgPedido Then
                    tabAbas.Tab = 1
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                Else
                    supVoltaCampo(trgPedido)
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub
                End If

            End If

            If Not mskNrAutorizacao.Visible And funPressionadoTab() Then
                supVoltaCampo(txtnrEmpenho)
            End If

            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub

        End If

        ' Joins each item with its order header, limited to almoxarifado 0 and to items with
        ' inAplicacao 'O', in requisition order.
        sql.Clear()
        sql.AppendLine("SELECT Pedido.dtPedido")
        sql.AppendLine("     , Pedido.dtAnoProcesso")
        sql.AppendLine("     , Pedido.cdTipoProcesso")
        sql.AppendLine("     , Pedido.nrProcesso")
        sql.AppendLine("     , ItemPedido.*")
        sql.AppendLine("     , Pedido.nrPesquisa")
        sql.AppendLine("     , Pedido.dtAnoPesquisa")
        sql.AppendLine("  FROM ItemPedido, Pedido")
        sql.AppendLine(" WHERE ItemPedido.nrPedido = Pedido.nrPedido")
        sql.AppendLine("   AND ItemPedido.cdAlmoxarifado = Pedido.cdAlmoxarifado")
        sql.AppendLine("   AND ItemPedido.cdAlmoxarifado = 0")
        sql.AppendLine("   AND ItemPedido.nrPedido = {0}", fugAjustaCampoSQL(txtnrPedido.Text, enuContainerDataType.dtString, False))
        sql.AppendLine("   AND inAplicacao = 'O'")
        sql.AppendLine(" ORDER BY nrRequisicao")
        If Not supCreateRecordset(sql.ToString, Nothing, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.supTipoRecCliente, glbPlataforma, snpPedido) Then
            ' On query failure, focus returns to the order field on tab 0.
            supVoltaCampoComSSTab(tabAbas, txtnrPedido, 0)
            Exit Sub
        End If

        ' No rows means the order does not exist or none of its items have inAplicacao 'O'.
        If snpPedido.EOF Then
            supSMsgBox("Pedido não cadastrado ou não é de Obras e Serviços.", vbExclamation + vbOKOnly)
            supVoltaCampoComSSTab(tabAbas, txtnrPedido, 0)
            Exit Sub
        End If

        ' A negative day count means the movement is earlier than the order. For example, an order
        ' on the 10th and a movement on the 8th give -2 and are rejected.
        If DateDiff("d", snpPedido("dtPedido").Value, mskdtMovimento.FormattedText) < 0 Then
            supSMsgBox("Data do movimento da nota de compra anterior a data do Pedido de Compra (" & snpPedido("dtPedido").Value & ").", vbExclamation + vbOKOnly)
            supVoltaCampoComSSTab(tabAbas, txtnrPedido, 0)
            Exit Sub
        End If

        ' In integrated mode, an order with a null or zero process number is refused, and the
        ' message names the price survey by number and year.
        If glbinIntegradoLC AndAlso Not snpPedido.EOF AndAlso
            (IsNull(snpPedido("nrProcesso")) OrElse snpPedido("nrProcesso").Value = 0) Then

            supSMsgBox(" Pesquisa de Preço " & snpPedido("nrpesquisa").Value & "/" & snpPedido("dtAnoPesquisa").Value & " referente ao Pedido de Compras não foi formalizada.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            supVoltaCampoComSSTab(tabAbas, txtnrPedido, 0)
            Exit Sub

        End If

        ' Items are loaded only when funPedidoCarregado matches no entry in locPedido. Otherwise
        ' the loop is skipped and only the final focus step runs.
        If Not locPedido.Exists(AddressOf funPedidoCarregado) Then

            Do While Not snpPedido.EOF

                ' Reset for each item so one item's contract amounts do not carry over to the
                ' next.
                nrEmpenhoDesbloqueado = 0
                nrEmpenhoBloqueado = 0

                If glbinIntegradoLC Then

                    If clsVersaoSistema.Sistema > 5010300 Then

                        ' Sums the complementary quantity (idTipoEmpenho 2) for this process,
                        ' supplier and material; it is added to the ordered quantity below. This
                        ' query runs on the main connection.
                        sql.Clear()
                        sql.AppendLine("SELECT Sum(qtdePedida) AS Complemento")
                        sql.AppendLine("  FROM IntegraInstrumentoPedido")
                        sql.AppendLine(" WHERE dtAnoProcesso = {0}", snpPedido("dtAnoProcesso").Value)
                        sql.AppendLine("   AND cdTipoProcesso = {0}", snpPedido("cdTipoProcesso").Value)
                        sql.AppendLine("   AND nrProcesso = {0}", snpPedido("nrProcesso").Value)
                        ' The supplier field must hold a number here, or CLng raises an error and
                        ' the handler reports it.
                        sql.AppendLine("   AND cdFornecedor = {0}", CLng(mskcdFornecedor.Text))
                        sql.AppendLine("   AND cdMaterial = {0}", snpPedido("cdMaterial").Value)
                        sql.AppendLine("   AND idTipoEmpenho = 2")

                        If Not supCreateRecordset(sql.ToString, Nothing, glbDatabase, glbDataBaseODBC, TipoRecordset.supTipoRecCliente, glbPlataforma, snpEntPedido) Then
                            Exit Sub
                        End If

                        ' A SUM over no rows gives null, in which case the complement stays 0.
                        If Not snpEntPedido.EOF AndAlso Not IsNull(snpEntPedido("Complemento")) Then
                            nrEmpenhoBloqueado = snpEntPedido("Complemento").Value
                        End If
                        snpEntPedido.Close()

                        ' Sums the cancelled quantities of suspended contract items that match
                        ' this process and material. This query runs on the LC connection
                        ' (glbDataBaseLC), not the main one.
                        sql.Clear()
                        sql.AppendLine("SELECT Sum(ItemInstrumentoCancelado.qtItemCancelado) AS Cancelado")
                        sql.AppendLine("  FROM ItemInstrumentoCancelado, Suspensao,IntegraInstrumentoPedido")
                        sql.AppendLine(" WHERE Suspensao.nrProcesso = ItemInstrumentoCancelado.nrProcesso")
                        sql.AppendLine("   AND Suspensao.dtAnoProcesso = ItemInstrumentoCancelado.dtAnoProcesso")
                        sql.AppendLine("   AND Suspensao.nrInstrumentoContratual = ItemInstrumentoCancelado.nrInstrumentoContratual")
                        sql.AppendLine("   AND Suspensao.dtAnoInstrumentoContratual = ItemInstrumentoCancelado.dtAnoInstrumentoContratual")
                        sql.AppendLine("   AND ItemInstrumentoCancelado.tpInstrumentoContratual = Suspensao.tpInstrumentoContratual")
                        sql.AppendLine("   AND ItemInstrumentoCancelado.nrItem = IntegraInstrumentoPedido.nrItem")
                        sql.AppendLine("   AND ItemInstrumentoCancelado.Lote = IntegraInstrumentoPedido.Lote")
                        sql.AppendLine("   AND ItemInstrumentoCancelado.cdMaterial = IntegraInstrumentoPedido.cdMaterial")
                        sql.AppendLine("   AND ItemInstrumentoCancelado.nrInstrumentoContratual = IntegraInstrumentoPedido.nrInstrumentoContratual")
                        sql.AppendLine("   AND ItemInstrumentoCancelado.dtAnoInstrumentoContratual = IntegraInstrumentoPedido.dtAnoInstrumentoContratual")
                        sql.AppendLine("   AND IntegraInstrumentoPedido.dtAnoProcesso = {0}", snpPedido("dtAnoProcesso").Value)
                        sql.AppendLine("   AND IntegraInstrumentoPedido.cdTipoProcesso = {0}", snpPedido("cdTipoProcesso").Value)
                        sql.AppendLine("   AND IntegraInstrumentoPedido.nrProcesso = {0}", snpPedido("nrProcesso").Value)
                        sql.AppendLine("   AND IntegraInstrumentoPedido.cdMaterial = {0}", snpPedido("cdMaterial").Value)
                        sql.AppendLine(" GROUP BY IntegraInstrumentoPedido.dtAnoProcesso")
                        sql.AppendLine("        , IntegraInstrumentoPedido.cdTipoProcesso")
                        sql.AppendLine("        , IntegraInstrumentoPedido.nrProcesso")
                        sql.AppendLine("        , IntegraInstrumentoPedido.cdMaterial")

                        If Not supCreateRecordset(sql.ToString, Nothing, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.supTipoRecCliente, glbPlataformaLC, snpEntPedido) Then
                            Exit Sub
                        End If

                        If Not snpEntPedido.EOF Then
                            nrEmpenhoDesbloqueado = snpEntPedido("Cancelado").Value
                        End If
                        snpEntPedido.Close()

                    End If

                End If


                ' Only items with something left to receive are added. For example, with ordered
                ' 10 plus complement 2, received 12 is skipped and received 7 is added.
                If (snpPedido("qtdePedida").Value + nrEmpenhoBloqueado) > snpPedido("qtdeRecebida").Value Then

                    Dim pPedidoNovo As New clsPedido

                    With pPedidoNovo

                        .nrPedido = txtnrPedido.Text
                        .dtPedido = snpPedido("dtPedido").Value
                        .nrRequisicao = snpPedido("nrRequisicao").Value
                        ' The material label is the code padded to seven digits, a dash, and the
                        ' description from funProcuraDaProduto.
                        .nmMaterial = Format(snpPedido("cdMaterial").Value, "0000000") & "-" & funProcuraDaProduto(snpPedido("cdMaterial").Value, enuTabela.Material, 0)

                        .qtdePedida = Format(snpPedido("qtdePedida").Value + nrEmpenhoBloqueado,
                                glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraSaida))
                        .qtdeCancelada = Format(nrEmpenhoDesbloqueado, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraSaida))

                        ' The proposed received quantity is what remains. For example, ordered 12
                        ' with 7 received gives 5; with nothing received, it is the full ordered
                        ' amount.
                        If snpPedido("qtdeRecebida").Value = 0 Then
                            .qtdeRecebida = Format(.qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraSaldo))
                        Else
                            .qtdeRecebida = Format((.qtdePedida - snpPedido("qtdeRecebida").Value), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.mascaraSaldo))
                        End If

                        ' Keeps the proposed quantity so CellValidate can check later edits
                        ' against it.
                        .qtdeRecebidaGravada = .qtdeRecebida
                    End With

                    locPedido.Add(pPedidoNovo)

                End If

                snpPedido.MoveNext()

            Loop


            ' The grid row count follows the list, the cursor goes to the last row, and the grid
            ' is redrawn.
            trgPedido.Rows = locPedido.Count
            trgPedido.RowIndex = locPedido.Count
            trgPedido.Refresh(0)

            ' No item of this order in the list means every item of it was already received.
            If Not locPedido.Exists(AddressOf funPedidoCarregado) Then
                supSMsgBox("Pedido já atendido. Não pode ser reutilizado.", vbExclamation + vbOKOnly)
                supVoltaCampoComSSTab(tabAbas, txtnrPedido, 0)
                Exit Sub
            End If

        End If

        ' In integrated mode, focus moves to the authorization number. Otherwise the order field
        ' is cleared and focused so another order can be typed.
        If glbinIntegradoLC Then
            supVoltaCampoComSSTab(tabAbas, mskNrAutorizacao, 0)
        Else
            txtnrPedido.Clear()
            supVoltaCampoComSSTab(tabAbas, txtnrPedido, 0)
        End If


        Exit Sub
Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
    End Sub
End Class
