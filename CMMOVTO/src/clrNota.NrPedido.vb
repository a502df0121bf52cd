' Validates the order number typed on the purchase note and loads that order's pending consumption
' items into locPedido, the list behind the trgPedido grid. For each item it can add a complement
' quantity and read a cancelled quantity from the integration tables when glbinIntegradoLC is set,
' then works out the quantity still to receive. When integrated, it also looks up the order's
' purchase authorization and fills the authorization fields. The second leave handler relies on
' locPedido and locAplicacaoImediata, which the first handler and other class code fill, to decide
' whether an application order belongs to this note and where focus goes next.
#Region "Imports"

Imports [AS].Comum
Imports CM.Comum
Imports SULibrary.modSULIB
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support

#End Region

Partial Public Class clrNota
    Inherits SULibrary.SUControlador

#Region "Controles"

#End Region 'Fim das definições dos Controles


#Region "Rotinas"


    ''' <summary>
    ''' Runs when focus leaves the order field. An empty field only moves focus. A filled one is
    ''' checked against the database: existence, consumption type, process formalization when
    ''' integrated, and date order. Its pending items are then appended to locPedido unless that
    ''' order is already in the list. The authorization lookup runs whether or not new items were
    ''' added.
    ''' </summary>
    Public Sub txtnrPedido_Leave()
        ' Declared outside the Try so the Catch block can pass both recordsets to
        ' supFechaRecordsetPedido.
        Dim tmpscmdRecordsetAC As VBLibrary.DAORecordset = Nothing
        Dim prgrsRecordset As VBLibrary.DAORecordset = Nothing
        Try
            ' Reset to zero for each item row, so a complement or cancellation from one material
            ' never carries over to the next.
            Dim tmpdbQtdeAC, tmpdbQtdeComplementACancelado As Double
            Dim tmpstNrPedido As String = ""
            Dim prgSQL As New Text.StringBuilder

            ' Exits silently when the shared field validation rejects the field.
            If Not SULibrary.modSULIB.supValidaCampo(txtnrPedido) Then Exit Sub
            ' With an empty field, nothing is queried. If orders are already loaded, focus goes to
            ' tab 1, or back to trgPedido on tab 0 when the grid is the active control. If no
            ' order is loaded, focus goes back to txtnrEmpenho on tab 1, but only when the
            ' authorization mask is hidden and Tab was pressed.
            If String.IsNullOrEmpty(txtnrPedido.Text) Then
                If locPedido.Count > 0 Then
                    If (Form.ActiveControl6 IsNot trgPedido) Then
                        SSTabNota.Tab = 1
                        Screen6.MousePointer = vbDefault
                        Exit Sub
                    Else
                        SULibrary.modSULIB.supVoltaCampoComSSTab(SSTabNota, trgPedido, 0)
                        Screen6.MousePointer = vbDefault
                        Exit Sub
                    End If
                Else
                    If Not mskNrAutorizacao.Visible And modXLIB.funPressionadoTab() Then
                        SULibrary.modSULIB.supVoltaCampoComSSTab(SSTabNota, txtnrEmpenho, 1)
                    End If
                    Screen6.MousePointer = vbDefault
                    Exit Sub
                End If
            End If

            ' Hourglass stays until one of the exits below, or the Catch, sets the pointer back to
            ' vbDefault.
            Screen6.MousePointer = vbHourglass
            prgSQL.Clear()
            prgSQL.AppendLine("SELECT Pedido.dtPedido")
            prgSQL.AppendLine("     , Pedido.dtAnoProcesso")
            prgSQL.AppendLine("     , Pedido.cdTipoProcesso")
            prgSQL.AppendLine("     , Pedido.nrProcesso")
            prgSQL.AppendLine("     , ItemPedido.*")
            prgSQL.AppendLine("     , Pedido.nrPesquisa")
            prgSQL.AppendLine("     , Pedido.dtAnoPesquisa")
            prgSQL.AppendLine("  FROM ItemPedido")
            prgSQL.AppendLine(" INNER JOIN Pedido")
            prgSQL.AppendLine("    ON ItemPedido.nrPedido = Pedido.nrPedido")
            prgSQL.AppendLine("   AND ItemPedido.cdAlmoxarifado = Pedido.cdAlmoxarifado")
            ' CShort on the warehouse text raises an error for non-numeric input, which lands in
            ' the Catch. The order number goes through fugAjustaCampoSQL as a character value
            ' before it enters the SQL.
            prgSQL.AppendLine(" WHERE ItemPedido.cdAlmoxarifado = {0}", CShort(mskcdAlmoxarifado.Text))
            prgSQL.AppendLine("   AND ItemPedido.nrPedido = {0}", fugAjustaCampoSQL(txtnrPedido.Text, SULibrary.enuContainerDataType.ntCaracter, False))
            ' Only items with application 'C' are returned. An order with none of them looks the
            ' same as a missing order in the EOF check below.
            prgSQL.AppendLine("   AND inAplicacao = 'C'")
            ' Rows come back ordered by requisition, so items are appended to locPedido and shown
            ' in the grid in that order.
            prgSQL.AppendLine(" ORDER BY nrRequisicao")

            ' Forward-only recordset, read once in the loop below. If it cannot be opened, focus
            ' returns to the order field.
            If Not SULibrary.modSUSQL.supCreateRecordset(prgSQL.ToString(), _
                                     0, SULibrary.modSULIB.glbDatabase, _
                                     SULibrary.modSUSQL.glbDataBaseODBC, _
                                     SULibrary.TipoRecordset.trOpenForwardOnly, _
                                     SULibrary.modSUSQL.glbPlataforma, prgrsRecordset) Then
                supVoltaCampoComSSTab(SSTabNota, txtnrPedido, 0)
                Screen6.MousePointer = vbDefault
                Exit Sub
            End If

            If prgrsRecordset.EOF Then
                supSMsgBox("Pedido não cadastrado ou não é de Material de Consumo.", MsgBoxStyle.Exclamation)
                supVoltaCampoComSSTab(SSTabNota, txtnrPedido, 0)
                prgrsRecordset.Close()
                Screen6.MousePointer = vbDefault
                Exit Sub
            End If

            ' The Pedido columns come from a join on one warehouse and order number, so testing
            ' the first row covers the whole order. A null or zero process number stops the load
            ' and names the research number and year in the message.
            If glbinIntegradoLC Then
                If Not prgrsRecordset.EOF Then
                    If IsNull(prgrsRecordset("nrProcesso")) OrElse prgrsRecordset("nrProcesso").Value = 0 Then
                        SULibrary.modSULIB.supSMsgBox("Requisição de Compra " & prgrsRecordset("nrpesquisa").Value & "/" & prgrsRecordset("dtAnoPesquisa").Value & " referente ao Pedido de Compras não foi formalizada.", MsgBoxStyle.Exclamation)
                        SULibrary.modSULIB.supVoltaCampoComSSTab(SSTabNota, txtnrPedido, 0)
                        prgrsRecordset.Close()
                        Screen6.MousePointer = vbDefault
                        Exit Sub
                    End If
                End If
            End If


            ' DateDiff6 counts days from the order date to the movement date. For example, order
            ' on day 10 and movement on day 8 gives -2, which is below 0, so the note is rejected
            ' and focus returns to the order field.
            If DateDiff6("d", prgrsRecordset("dtPedido").Value, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data do movimento da nota de compra anterior a data do Pedido de Compra (" & prgrsRecordset("dtPedido").Value & ").", MsgBoxStyle.Exclamation)
                prgrsRecordset.Close()
                Screen6.MousePointer = vbDefault
                SULibrary.modSULIB.supVoltaCampoComSSTab(SSTabNota, txtnrPedido, 0)
                Exit Sub
            Else
                ' Duplicate guard: an order already in locPedido is not loaded again. Execution
                ' still goes on to the authorization block.
                Dim tmpPedidoCarregado = locPedido.Exists(Function(x) x.nrPedido = Me.txtnrPedido.Text)
                If Not tmpPedidoCarregado Then
                    ' Count before the loop. Comparing it with the count afterwards shows whether
                    ' this load added any item.
                    Dim tmpQtdePedidoAnterior As Integer = locPedido.Count
                    While Not prgrsRecordset.EOF

                        tmpdbQtdeAC = 0
                        tmpdbQtdeComplementACancelado = 0

                        ' Complement and cancellation lookups run only when integrated and when
                        ' clsVersaoSistema.Sistema is above the value tested here. Otherwise both
                        ' quantities stay 0.
                        If glbinIntegradoLC AndAlso clsVersaoSistema.Sistema > 05010300 Then
                            prgSQL.Clear()
                            ' Sums the quantity ordered in IntegraInstrumentoPedido for the same
                            ' process, supplier and material with idTipoEmpenho 2. That sum is
                            ' added to the item's ordered quantity.
                            prgSQL.AppendLine("SELECT Sum(qtdePedida) AS Complemento")
                            prgSQL.AppendLine("  FROM IntegraInstrumentoPedido")
                            prgSQL.AppendLine(" WHERE dtAnoProcesso = {0}", prgrsRecordset("dtAnoProcesso").Value)
                            prgSQL.AppendLine("   AND cdTipoProcesso = {0}", prgrsRecordset("cdTipoProcesso").Value)
                            prgSQL.AppendLine("   AND nrProcesso = {0}", prgrsRecordset("nrProcesso").Value)
                            prgSQL.AppendLine("   AND cdFornecedor = {0}", CInt(mskcdFornecedor.Text))
                            prgSQL.AppendLine("   AND cdMaterial = {0}", prgrsRecordset("cdMaterial").Value)
                            prgSQL.AppendLine("   AND idTipoEmpenho = 2")

                            ' Runs against the main database. On failure, the outer recordset is
                            ' closed and the routine exits without moving focus.
                            If Not SULibrary.modSUSQL.supCreateRecordset(prgSQL.ToString(), _
                                           0, SULibrary.modSULIB.glbDatabase, _
                                           SULibrary.modSUSQL.glbDataBaseODBC, _
                                           SULibrary.TipoRecordset.trOpenForwardOnly, _
                                           SULibrary.modSUSQL.glbPlataforma, tmpscmdRecordsetAC) Then

                                prgrsRecordset.Close()
                                Screen6.MousePointer = vbDefault
                                Exit Sub
                            End If

                            If Not tmpscmdRecordsetAC.EOF Then
                                ' SUM gives a null row when nothing matches. The null check keeps
                                ' tmpdbQtdeAC at 0 in that case.
                                If Not IsNull(tmpscmdRecordsetAC("Complemento")) Then
                                    tmpdbQtdeAC = tmpscmdRecordsetAC("Complemento").Value
                                End If
                            End If
                            tmpscmdRecordsetAC.Close()

                            prgSQL.Clear()
                            ' Sums cancelled item quantities for suspended instruments linked
                            ' through IntegraInstrumentoPedido to this process and material. The
                            ' GROUP BY on those filter columns yields at most one row.
                            prgSQL.AppendLine("SELECT SUM(ItemInstrumentoCancelado.qtItemCancelado) AS Cancelado")
                            prgSQL.AppendLine("  FROM ItemInstrumentoCancelado, Suspensao,IntegraInstrumentoPedido")
                            prgSQL.AppendLine(" WHERE Suspensao.nrProcesso = ItemInstrumentoCancelado.nrProcesso")
                            prgSQL.AppendLine("   AND Suspensao.dtAnoProcesso = ItemInstrumentoCancelado.dtAnoProcesso")
                            prgSQL.AppendLine("   AND Suspensao.nrInstrumentoContratual = ItemInstrumentoCancelado.nrInstrumentoContratual")
                            prgSQL.AppendLine("   AND Suspensao.dtAnoInstrumentoContratual = ItemInstrumentoCancelado.dtAnoInstrumentoContratual")
                            prgSQL.AppendLine("   AND ItemInstrumentoCancelado.tpInstrumentoContratual = Suspensao.tpInstrumentoContratual")
                            prgSQL.AppendLine("   AND ItemInstrumentoCancelado.nrItem = IntegraInstrumentoPedido.nrItem")
                            prgSQL.AppendLine("   AND ItemInstrumentoCancelado.Lote = IntegraInstrumentoPedido.Lote")
                            prgSQL.AppendLine("   AND ItemInstrumentoCancelado.cdMaterial = IntegraInstrumentoPedido.cdMaterial")
                            prgSQL.AppendLine("   AND ItemInstrumentoCancelado.nrInstrumentoContratual = IntegraInstrumentoPedido.nrInstrumentoContratual")
                            prgSQL.AppendLine("   AND ItemInstrumentoCancelado.dtAnoInstrumentoContratual = IntegraInstrumentoPedido.dtAnoInstrumentoContratual")
                            prgSQL.AppendLine("   AND IntegraInstrumentoPedido.dtAnoProcesso = {0}", prgrsRecordset("dtAnoProcesso").Value)
                            prgSQL.AppendLine("   AND IntegraInstrumentoPedido.cdTipoProcesso = {0}", prgrsRecordset("cdTipoProcesso").Value)
                            prgSQL.AppendLine("   AND IntegraInstrumentoPedido.nrProcesso = {0}", prgrsRecordset("nrProcesso").Value)
                            prgSQL.AppendLine("   AND IntegraInstrumentoPedido.cdMaterial = {0}", prgrsRecordset("cdMaterial").Value)
                            prgSQL.AppendLine(" GROUP BY IntegraInstrumentoPedido.dtAnoProcesso")
                            prgSQL.AppendLine("        , IntegraInstrumentoPedido.cdTipoProcesso")
                            prgSQL.AppendLine("        , IntegraInstrumentoPedido.nrProcesso")
                            prgSQL.AppendLine("        , IntegraInstrumentoPedido.cdMaterial")

                            ' Unlike the previous query, this one uses the LC connection
                            ' (glbDataBaseLC, glbDataBaseODBCLC, glbPlataformaLC).
                            If Not SULibrary.modSUSQL.supCreateRecordset(prgSQL.ToString(), _
                                       0, modXLIB.glbDataBaseLC, _
                                       modXLIB.glbDataBaseODBCLC, _
                                       SULibrary.TipoRecordset.trOpenForwardOnly, _
                                       modXLIB.glbPlataformaLC, tmpscmdRecordsetAC) Then

                                prgrsRecordset.Close()
                                Screen6.MousePointer = vbDefault
                                Exit Sub

                            End If

                            ' With no matching rows the grouped query returns no row, so the
                            ' cancelled quantity stays 0.
                            If Not tmpscmdRecordsetAC.EOF Then
                                tmpdbQtdeComplementACancelado = tmpscmdRecordsetAC("Cancelado").Value
                            End If

                            tmpscmdRecordsetAC.Close()
                        End If

                        ' An item is kept only while ordered plus complement exceeds received. For
                        ' example, 10 ordered + 2 complement against 12 received is skipped;
                        ' against 9 received it is added.
                        If prgrsRecordset("qtdePedida").Value + tmpdbQtdeAC > prgrsRecordset("qtdeRecebida").Value Then
                            Dim tmpItemPedido As New clsPedido
                            tmpItemPedido.nrPedido = txtnrPedido.Text
                            tmpItemPedido.dtPedido = prgrsRecordset("dtPedido").Value
                            tmpItemPedido.nrRequisicao = prgrsRecordset("nrRequisicao").Value
                            ' Material shown as the code zero-padded to seven digits, a dash, then
                            ' the name from funProcuraDaProduto.
                            tmpItemPedido.nmMaterial = Format6(prgrsRecordset("cdMaterial").Value, "0000000", 0, 0) & "-" & funProcuraDaProduto(prgrsRecordset("cdMaterial").Value, 0, 0)
                            ' Quantities are stored already formatted with
                            ' glbMascaraQtdeMaterial.Mascara. qtdePedida includes the complement.
                            tmpItemPedido.qtdePedida = Format6(prgrsRecordset("qtdePedida").Value + tmpdbQtdeAC, glbMascaraQtdeMaterial.Mascara, 0, 0)
                            tmpItemPedido.qtdeCancelada = Format6(tmpdbQtdeComplementACancelado, glbMascaraQtdeMaterial.Mascara, 0, 0)
                            tmpItemPedido.inNecessitaRateio = False
                            tmpItemPedido.LoteAC = 0
                            tmpItemPedido.nrItemAC = 0

                            ' Suggested quantity to receive = ordered - cancelled - already
                            ' received. For example, 12 - 1 - 9 = 2. When nothing was received
                            ' yet, only the cancellation is subtracted.
                            If prgrsRecordset("qtdeRecebida").Value = 0 Then
                                tmpItemPedido.qtdeRecebida = Format6(tmpItemPedido.qtdePedida - tmpItemPedido.qtdeCancelada, glbMascaraQtdeMaterial.Mascara, 0, 0)
                            Else
                                tmpItemPedido.qtdeRecebida = Format6(tmpItemPedido.qtdePedida - tmpItemPedido.qtdeCancelada - prgrsRecordset("qtdeRecebida").Value, glbMascaraQtdeMaterial.Mascara, 0, 0)
                            End If

                            ' Keeps the initial suggestion alongside qtdeRecebida.
                            tmpItemPedido.qtdeRecebidaGravada = tmpItemPedido.qtdeRecebida
                            locPedido.Add(tmpItemPedido)

                            ' Outside integration, and when glfUsaProcesso is set,
                            ' funCarregaProcesso is called with the whole list after each added
                            ' item. A failure closes the recordset and leaves the routine.
                            If Not glbinIntegradoLC And glfUsaProcesso Then
                                If Not funCarregaProcesso(locPedido) Then
                                    prgrsRecordset.Close()
                                    Exit Sub
                                End If
                            End If

                        End If

                        prgrsRecordset.MoveNext()

                    End While

                    ' Grid row count follows the list, and the current row is set to the last
                    ' item.
                    trgPedido.Rows = locPedido.Count
                    trgPedido.RowIndex = locPedido.Count
                    trgPedido.Refresh(0)

                    ' The list gains no item here only if no item of this order was added in this
                    ' load. That happens when every item of the order was already fully
                    ' received.
                    If locPedido.Count = tmpQtdePedidoAnterior Then
                        supSMsgBox("Pedido já atendido. Não pode ser reutilizado.", vbExclamation)
                        prgrsRecordset.Close()
                        Screen6.MousePointer = vbDefault
                        SULibrary.modSULIB.supVoltaCampoComSSTab(SSTabNota, txtnrPedido, 0)
                        Exit Sub
                    End If

                    ' locAplicacaoImediata's upper bound is used as its row count, matching the
                    ' 1-based indexing in txtnrPedidoAplicacao_Leave.
                    trgProcesso.Rows = locProcesso.Count
                    trgProcesso.Refresh(0)

                    trgAplicacaoImediata.Rows = UBound6(locAplicacaoImediata, 1)
                    trgAplicacaoImediata.Refresh(0)

                End If
            End If

            ' Looks for the distinct authorizations (instrument year and number) tied to the
            ' order's process within the warehouse's managing unit from funProcuraUGAlmoxarifado.
            If glbinIntegradoLC Then
                prgSQL.Clear()
                prgSQL.AppendLine("SELECT DISTINCT A.DTANOINSTRUMENTOCONTRATUAL")
                prgSQL.AppendLine("     , A.NRINSTRUMENTOCONTRATUAL")
                prgSQL.AppendLine("  FROM PEDIDO AS P")
                prgSQL.AppendLine(" INNER JOIN AUTORIZACAOCOMPRA AS A")
                prgSQL.AppendLine("    ON P.DTANOPROCESSO = A.DTANOPROCESSO")
                prgSQL.AppendLine("   AND P.CDTIPOPROCESSO = A.CDTIPOPROCESSO")
                prgSQL.AppendLine("   AND P.NRPROCESSO = A.NRPROCESSO")
                prgSQL.AppendLine(" WHERE P.CDALMOXARIFADO = {0}", CShort(mskcdAlmoxarifado.Text))
                prgSQL.AppendLine("   AND P.NRPEDIDO = {0}", fugAjustaCampoSQL(txtnrPedido.Text, SULibrary.enuContainerDataType.ntCaracter, False))
                prgSQL.AppendLine("   AND A.cdUnidadeGestora = {0}", modCMUG.funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), tmpstNrPedido))

                If Not SULibrary.modSUSQL.supCreateRecordset(prgSQL.ToString(), 0, SULibrary.modSULIB.glbDatabase, SULibrary.modSUSQL.glbDataBaseODBC, SULibrary.TipoRecordset.trOpenForwardOnly, SULibrary.modSUSQL.glbPlataforma, tmpscmdRecordsetAC) Then
                    prgrsRecordset.Close()
                    Screen6.MousePointer = vbDefault
                    Exit Sub
                Else
                    If Not tmpscmdRecordsetAC.EOF Then
                        ' Authorization fields are filled automatically only when exactly one
                        ' authorization is found. With none or several, the user types them.
                        If tmpscmdRecordsetAC.RecordCount = 1 Then
                            mskAnoAutorizacao.Text = tmpscmdRecordsetAC("dtAnoInstrumentoContratual").Value
                            mskNrAutorizacao.Text = tmpscmdRecordsetAC("nrInstrumentoContratual").Value
                            ' Fetches the instrument date for that authorization using type 3, the
                            ' warehouse's managing unit and the supplier.
                            locDataInstrumentoContratual = modLCCM.funRetornaDataInstrumentoContratual(CShort(mskAnoAutorizacao.Text), CInt(mskNrAutorizacao.Text), 3, modCMUG.funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), tmpstNrPedido), CInt(mskcdFornecedor.Text))
                            ' A blank date skips the check. Otherwise a movement date earlier than
                            ' the authorization date is rejected, with the same day-difference
                            ' rule as the order date above.
                            If Trim(locDataInstrumentoContratual) <> "" Then
                                If DateDiff6("d", locDataInstrumentoContratual, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                                    supSMsgBox("Data do movimento da nota de compra anterior a data da Autorização de Compra (" & locDataInstrumentoContratual & ").", MsgBoxStyle.Exclamation)
                                    Screen6.MousePointer = vbDefault
                                    tmpscmdRecordsetAC.Close()
                                    prgrsRecordset.Close()
                                    SULibrary.modSULIB.supVoltaCampoComSSTab(SSTabNota, mskNrAutorizacao, 0)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    tmpscmdRecordsetAC.Close()
                    ' In the integrated path, focus always moves on to the authorization number,
                    ' whether or not it was filled.
                    SULibrary.modSULIB.supVoltaCampoComSSTab(SSTabNota, mskNrAutorizacao, 0)
                End If
            Else
                ' Outside integration, the field is cleared and refocused so another order can be
                ' typed. Each accepted order adds its items to the same locPedido.
                txtnrPedido.Clear()
                SULibrary.modSULIB.supVoltaCampoComSSTab(SSTabNota, txtnrPedido, 0)
            End If

            prgrsRecordset.Close()
            Screen6.MousePointer = vbDefault

        Catch ex As Exception
            ' The error text comes from the VB Err object through supRetornaErroTraduzido. Both
            ' recordsets are then closed through the tolerant helper.
            Screen6.MousePointer = vbDefault
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
            supFechaRecordsetPedido(prgrsRecordset)
            supFechaRecordsetPedido(tmpscmdRecordsetAC)
        End Try

    End Sub

    ''' <summary>
    ''' Closes the recordset when it exists. Any exception from Close is discarded so the cleanup in
    ''' a Catch block cannot raise a second error.
    ''' </summary>
    Private Sub supFechaRecordsetPedido(ByVal prmRecordset As VBLibrary.DAORecordset)
        Try
            If prmRecordset IsNot Nothing Then prmRecordset.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the field is blank and not (orders are loaded while locAplicacaoImediata
    ''' has upper bound 0), or when the typed number matches a loaded order. A typed number with no
    ''' order loaded, or with no match, shows a message, refocuses the field and returns False.
    ''' </summary>
    Private Function ValidanrPedidoAplicacao() As Boolean
        ValidanrPedidoAplicacao = False
        Try
            ' A blank field is also checked when orders exist but there are no
            ' immediate-application rows. It then passes only if some loaded order has a blank
            ' number; otherwise the user must name one.
            If Trim(txtnrPedidoAplicacao.Text) <> "" _
                OrElse (locPedido.Count > 0 _
                    AndAlso UBound6(locAplicacaoImediata, 1) = 0) Then

                If locPedido.Count > 0 Then
                    Dim tmpPedidoCarregado = locPedido.Exists(Function(x) x.nrPedido = Me.txtnrPedidoAplicacao.Text)

                    If Not tmpPedidoCarregado Then
                        supSMsgBox("Este pedido não foi informado para esta nota de compra.", MsgBoxStyle.Exclamation)
                        SULibrary.modSULIB.supVoltaCampo(txtnrPedidoAplicacao)
                        Exit Function
                    End If
                Else
                    supSMsgBox("Este pedido não foi informado para esta nota de compra.", MsgBoxStyle.Exclamation)
                    SULibrary.modSULIB.supVoltaCampo(txtnrPedidoAplicacao)
                    Exit Function
                End If

            End If

            ' Reached when the check above is skipped or the order is found.
            ValidanrPedidoAplicacao = True

        Catch ex As Exception
            ' An error leaves the result False, so the caller stops.
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' Runs when focus leaves the application order field. It exits when the field validation or
    ''' ValidanrPedidoAplicacao fails, and otherwise picks the next step from whether the field is
    ''' blank and what is loaded.
    ''' </summary>
    Public Sub txtnrPedidoAplicacao_Leave()
        Try
            If Not SULibrary.modSULIB.supValidaCampo(txtnrPedidoAplicacao) Then Exit Sub

            If Not ValidanrPedidoAplicacao() Then Exit Sub

            ' Blank field, orders loaded and application rows present: focus moves to the button
            ' bar.
            If Trim(txtnrPedidoAplicacao.Text) = "" _
            And (locPedido.Count > 0 _
            And UBound6(locAplicacaoImediata, 1) > 0) Then
                If sbbButtonBar.Buttons("Grava").Enabled Then
                    SULibrary.modSULIB.supVoltaCampo(sbbButtonBar)
                Else
                    SULibrary.modSULIB.supVoltaCampo(sbbButtonBar)
                End If
                Exit Sub
            ElseIf Trim(txtnrPedidoAplicacao.Text) = "" _
            And (locPedido.Count = 0) Then

                If UBound6(locAplicacaoImediata, 1) > 0 Then
                    ' Row 1 is the first element, since the row count comes from UBound6.
                    trgAplicacaoImediata.RowIndex = 1
                    txtnrRequisicao.Text = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).nrRequisicao
                    txtnrRecibo.Text = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).nrRecibo
                    mskcdLocalReduzido.Text = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).cdLocalReduzido
                    mskcdLocalReduzido.Description = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).dsLocal
                    mskcdProjeto.Text = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).cdProjeto
                    mskcdProjeto.Description = locAplicacaoImediata(trgAplicacaoImediata.RowIndex).dsProjeto

                    txtnrRequisicao.Enabled = True
                    mskcdLocalReduzido.Enabled = True
                    mskcdProjeto.Enabled = True
                End If

            ElseIf Trim(txtnrPedidoAplicacao.Text) = "" _
            And UBound6(locAplicacaoImediata, 1) > 0 Then
                If sbbButtonBar.Buttons("Grava").Enabled Then
                    SULibrary.modSULIB.supVoltaCampo(sbbButtonBar)
                Else
                    SULibrary.modSULIB.supVoltaCampo(sbbButtonBar)
                End If
                Exit Sub
            End If

            ' Lets pending UI messages run when none of the branches above exited.
            DoEvents6()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        End Try
    End Sub
#End Region '"Fim das Rotinas"

End Class
