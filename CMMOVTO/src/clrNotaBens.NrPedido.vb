' Handles the purchase-order and note-series fields of a fixed-asset purchase-note form, whose
' queries filter on inAplicacao 'B' and store 0. When the order field is left, the order's items
' are read from ItemPedido and Pedido and checked against the movement date. When glbinIntegradoLC
' is set, they are also checked against the linked process. Each item still owed is then added to
' the shared locPedido list that backs the trgPedido grid. ValidaNrSerie looks up an existing note
' by number, series and supplier, and refuses it if it belongs to another application or already
' has a return movement. Both routines report problems with supSMsgBox and send focus back to a
' field rather than raising.
Imports System.Text
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports Torravo.CM.modDefinicao
Imports Torravo.CM.modRotinas
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports VBLibrary
Imports VBLibrary.modVBSQL
Imports VBLibrary.VBRUN

Partial Public Class clrNotaBens
	Inherits SULibrary.SUControlador


	''' <summary>
	''' An order number already present in locPedido is not loaded again; only the focus moves.
	''' Every exit passes through Finally, so locrecPedido is closed even when leaving from inside
	''' the item loop.
	''' </summary>
	Public Sub txtnrPedido_Leave()

		Dim locQuery As New StringBuilder

		Dim locrecPedido As DAORecordset = Nothing
		Dim locrecCompl As DAORecordset = Nothing

		Dim locComplemento As Double
		Dim locCancelado As Double
		Dim locPedido As clsPedido

		Try
			If Not supValidaCampo(Me.txtnrPedido) Then Exit Sub

			' An empty field is not an error. It picks the next focus target: the grid when it is
			' the active control, tab 1 when items are already loaded, or txtnrEmpenho when Tab
			' was pressed and the authorization field is hidden.
			If String.IsNullOrEmpty(Me.txtnrPedido.Text) Then

				If Me.locPedido.Count > 0 Then

					If Me.Form.ActiveControl6 Is Me.trgPedido Then

						Call supVoltaCampo(Me.trgPedido)
						VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
						Exit Sub

					Else

						Me.tabAbas.Tab = 1
						VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
						Exit Sub

					End If

				Else

					If Not Me.mskNrAutorizacao.Visible And funPressionadoTab() Then

						Call supVoltaCampo(Me.txtnrEmpenho)

					End If

					VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
					Exit Sub

				End If
			End If

			Call locQuery.Clear()

			Call locQuery.AppendLine("SELECT Pedido.dtPedido")
			Call locQuery.AppendLine("     , Pedido.dtAnoProcesso")
			Call locQuery.AppendLine("     , Pedido.cdTipoProcesso")
			Call locQuery.AppendLine("     , Pedido.nrProcesso")
			Call locQuery.AppendLine("     , ItemPedido.*")
			Call locQuery.AppendLine("     , Pedido.nrPesquisa")
			Call locQuery.AppendLine("     , Pedido.dtAnoPesquisa")
			Call locQuery.AppendLine("  FROM ItemPedido")
			Call locQuery.AppendLine(" INNER JOIN Pedido")
			Call locQuery.AppendLine("    ON ItemPedido.nrPedido = Pedido.nrPedido")
			Call locQuery.AppendLine("   AND ItemPedido.cdAlmoxarifado = Pedido.cdAlmoxarifado")
			' Only store 0 and orders of application 'B' are found, so an order of another kind
			' yields EOF and the "not registered or not a fixed asset" message below.
			Call locQuery.AppendLine(" WHERE ItemPedido.cdAlmoxarifado = 0")
			Call locQuery.AppendFormat("   AND ItemPedido.nrPedido = {0}", fugAjustaCampoSQL(Me.txtnrPedido.Text, enuContainerDataType.Integer)).AppendLine()
			Call locQuery.AppendLine("   AND Pedido.inAplicacao = 'B'")
			Call locQuery.AppendLine(" ORDER BY nrRequisicao")

			If Not supCreateRecordset(locQuery.ToString, enuFonteDados.Microsoft_SQLServer, glbDatabase,
								  glbDataBaseODBC, TipoRecordset.CursorRO, glbPlataforma, locrecPedido) Then

				Call supVoltaCampoComSSTab(Me.tabAbas, Me.txtnrPedido, 0)

				Exit Sub

			End If

			If locrecPedido.EOF Then

				Call supSMsgBox("Pedido não cadastrado ou não é de Bem Patrimonial.", MsgBoxStyle.Exclamation)
				Call supVoltaCampoComSSTab(Me.tabAbas, Me.txtnrPedido, 0)

				Exit Sub

			Else

				' Counts days from the order date to the movement date. A negative result means
				' the note is dated before the order; for example, an order on the 10th and a
				' movement on the 8th gives -2 and is rejected.
				If VB6VariantMethods.DateDiff6("d", locrecPedido("dtPedido").Value, Me.mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then

					Call supSMsgBox("Data do movimento da nota de compra anterior a data do Pedido de Compra (" & locrecPedido("dtPedido").Value & ").", MsgBoxStyle.Exclamation)
					VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
					Call supVoltaCampoComSSTab(Me.tabAbas, Me.txtnrPedido, 0)

					Exit Sub

				End If

			End If

			If glbinIntegradoLC Then

				If Not locrecPedido.EOF Then

					' Only the first row's process number is checked. Null or 0 means the price
					' survey was never formalized, and the whole order is refused.
					If IsNull(locrecPedido("nrProcesso")) OrElse locrecPedido("nrProcesso").Value = 0 Then

						Call supSMsgBox("Pesquisa de Preço " & locrecPedido("nrpesquisa").Value & "/" & locrecPedido("dtAnoPesquisa").Value & " referente ao Pedido de Compras não foi formalizada.", MsgBoxStyle.Exclamation)
						Call supVoltaCampoComSSTab(Me.tabAbas, Me.txtnrPedido, 0)

						Exit Sub

					End If

				End If

			End If

			' Prevents duplicate grid entries when the same order number is typed twice.
			If Me.locPedido.Exists(Function(x) x.nrPedido.Equals(Me.txtnrPedido.Text)) = False Then

				Do While locrecPedido.EOF = False

					' Reset for each row so amounts from the previous material do not carry over
					' when the integration queries are skipped or find nothing.
					locComplemento = 0
					locCancelado = 0

					If glbinIntegradoLC Then

						' The complement and cancellation lookups run only above this system
						' version number; below it both stay 0.
						If clsVersaoSistema.Sistema > 5010300 Then

							Call locQuery.Clear()

							' Complement is the extra quantity ordered for the same process,
							' supplier and material with idTipoEmpenho 2, read from the main
							' database.
							Call locQuery.AppendLine("SELECT Sum(qtdePedida) AS Complemento")
							Call locQuery.AppendLine("  FROM IntegraInstrumentoPedido")
							Call locQuery.AppendFormat(" WHERE dtAnoProcesso = {0}", locrecPedido("dtAnoProcesso").Value).AppendLine()
							Call locQuery.AppendFormat("   AND cdTipoProcesso = {0}", locrecPedido("cdTipoProcesso").Value).AppendLine()
							Call locQuery.AppendFormat("   AND nrProcesso = {0}", locrecPedido("nrProcesso").Value).AppendLine()
							Call locQuery.AppendFormat("   AND cdFornecedor = {0}", fugAjustaCampoSQL(Me.mskcdFornecedor.Text, enuContainerDataType.Integer)).AppendLine()
							Call locQuery.AppendFormat("   AND cdMaterial = {0}", locrecPedido("cdMaterial").Value).AppendLine()
							Call locQuery.AppendLine("   AND idTipoEmpenho = 2")

							' A failed query leaves the Sub without a message; Finally still
							' closes locrecPedido.
							If Not supCreateRecordset(locQuery.ToString, enuFonteDados.Microsoft_SQLServer, glbDatabase,
												  glbDataBaseODBC, TipoRecordset.CursorRO, glbPlataforma, locrecCompl) Then Exit Sub

							If Not locrecCompl.EOF Then

								If Not IsNull(locrecCompl("Complemento")) Then

									locComplemento = locrecCompl("Complemento").Value

								End If

							End If

							Call locrecCompl.Close()

							Call locQuery.Clear()

							' Cancelled quantity for the process and material, summed from
							' cancelled contract items tied to a suspension. Unlike the
							' complement, it is read from the LC database.
							Call locQuery.AppendLine("SELECT SUM(ItemInstrumentoCancelado.qtItemCancelado) AS Cancelado")
							Call locQuery.AppendLine("  FROM ItemInstrumentoCancelado, Suspensao,IntegraInstrumentoPedido")
							Call locQuery.AppendLine(" WHERE Suspensao.nrProcesso = ItemInstrumentoCancelado.nrProcesso")
							Call locQuery.AppendLine("   AND Suspensao.dtAnoProcesso = ItemInstrumentoCancelado.dtAnoProcesso")
							Call locQuery.AppendLine("   AND Suspensao.nrInstrumentoContratual = ItemInstrumentoCancelado.nrInstrumentoContratual")
							Call locQuery.AppendLine("   AND Suspensao.dtAnoInstrumentoContratual = ItemInstrumentoCancelado.dtAnoInstrumentoContratual")
							Call locQuery.AppendLine("   AND ItemInstrumentoCancelado.tpInstrumentoContratual = Suspensao.tpInstrumentoContratual")
							Call locQuery.AppendLine("   AND ItemInstrumentoCancelado.nrItem = IntegraInstrumentoPedido.nrItem")
							Call locQuery.AppendLine("   AND ItemInstrumentoCancelado.Lote = IntegraInstrumentoPedido.Lote")
							Call locQuery.AppendLine("   AND ItemInstrumentoCancelado.cdMaterial = IntegraInstrumentoPedido.cdMaterial")
							Call locQuery.AppendLine("   AND ItemInstrumentoCancelado.nrInstrumentoContratual = IntegraInstrumentoPedido.nrInstrumentoContratual")
							Call locQuery.AppendLine("   AND ItemInstrumentoCancelado.dtAnoInstrumentoContratual = IntegraInstrumentoPedido.dtAnoInstrumentoContratual")
							Call locQuery.AppendFormat("   AND IntegraInstrumentoPedido.dtAnoProcesso = {0}", locrecPedido("dtAnoProcesso").Value).AppendLine()
							Call locQuery.AppendFormat("   AND IntegraInstrumentoPedido.cdTipoProcesso = {0}", locrecPedido("cdTipoProcesso").Value).AppendLine()
							Call locQuery.AppendFormat("   AND IntegraInstrumentoPedido.nrProcesso = {0}", locrecPedido("nrProcesso").Value).AppendLine()
							Call locQuery.AppendFormat("   AND IntegraInstrumentoPedido.cdMaterial = {0}", locrecPedido("cdMaterial").Value).AppendLine()
							Call locQuery.AppendLine(" GROUP BY IntegraInstrumentoPedido.dtAnoProcesso")
							Call locQuery.AppendLine("        , IntegraInstrumentoPedido.cdTipoProcesso")
							Call locQuery.AppendLine("        , IntegraInstrumentoPedido.nrProcesso")
							Call locQuery.AppendLine("        , IntegraInstrumentoPedido.cdMaterial")

							If Not supCreateRecordset(locQuery.ToString, enuFonteDados.Microsoft_SQLServer, glbDataBaseLC,
												  glbDataBaseODBCLC, TipoRecordset.CursorRO, glbPlataformaLC, locrecCompl) Then Exit Sub

							If Not locrecCompl.EOF Then

								locCancelado = locrecCompl("Cancelado").Value

							End If

							Call locrecCompl.Close()

						End If

					End If

					' An item is listed only while something is still owed. For example, with 10
					' ordered plus a complement of 2, receiving 12 gives 12 > 12, which is false,
					' so the item is skipped; receiving 5 keeps it.
					If locrecPedido("qtdePedida").Value + locComplemento > locrecPedido("qtdeRecebida").Value Then

						locPedido = New clsPedido

						locPedido.nrPedido = Me.txtnrPedido.Text
						locPedido.dtPedido = locrecPedido("dtPedido").Value
						locPedido.nrRequisicao = locrecPedido("nrRequisicao").Value
						locPedido.nmMaterial = VB6Methods.Format6(locrecPedido("cdMaterial").Value, "0000000", 0, 0) & "-" &
											   funProcuraDaProduto(CInt(locrecPedido("cdMaterial").Value), enuTabelaProduto.Material, 0)

						locPedido.qtdePedida = VB6Methods.Format6(locrecPedido("qtdePedida").Value + locComplemento, glbMascaraQtdeMaterial.Mascara(), 0, 0)
						locPedido.qtdeCancelada = VB6Methods.Format6(locCancelado, glbMascaraQtdeMaterial.Mascara(), 0, 0)

						' qtdeRecebida holds the quantity still to receive. With 10 ordered, a
						' complement of 2 and 5 received, it becomes 12 - 5 = 7; with nothing
						' received, it equals the full 12.
						If locrecPedido("qtdeRecebida").Value = 0 Then

							locPedido.qtdeRecebida = VB6Methods.Format6(locPedido.qtdePedida, glbMascaraQtdeMaterial.Mascara(), 0, 0)

						Else

							locPedido.qtdeRecebida = VB6Methods.Format6(locPedido.qtdePedida - locrecPedido("qtdeRecebida").Value, glbMascaraQtdeMaterial.Mascara(), 0, 0)

						End If

						' Copies the pending quantity computed at load time into
						' qtdeRecebidaGravada.
						locPedido.qtdeRecebidaGravada = locPedido.qtdeRecebida

						Me.locPedido.Add(locPedido)

					End If

					Call locrecPedido.MoveNext()

				Loop

				' The grid row count follows the list so new items show, and the row index points
				' at the last one.
				Me.trgPedido.Rows = Me.locPedido.Count
				Me.trgPedido.RowIndex = Me.locPedido.Count
				Me.trgPedido.Refresh(0)

				' Reaching this point with the order still absent means every item was fully
				' received, so nothing was added.
				If Me.locPedido.Exists(Function(x) x.nrPedido.Equals(Me.txtnrPedido.Text)) = False Then

					Call supSMsgBox("Pedido já atendido. Não pode ser reutilizado.", MsgBoxStyle.Exclamation)
					Call supVoltaCampoComSSTab(Me.tabAbas, Me.txtnrPedido, 0)

					Exit Sub

				End If

			End If

			' With integration, focus moves to the authorization number. Otherwise the field is
			' cleared and refocused so another order can be typed.
			If glbinIntegradoLC Then

				Call supVoltaCampoComSSTab(Me.tabAbas, Me.mskNrAutorizacao, 0)

			Else

				Me.txtnrPedido.Clear()
				Call supVoltaCampoComSSTab(Me.tabAbas, Me.txtnrPedido, 0)

			End If

		Catch locException As Exception

			Call supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

		Finally

			If locrecPedido IsNot Nothing Then Call locrecPedido.Close()

		End Try

	End Sub

	''' <summary>
	''' Returns True when the note is new or is an existing fixed-asset note with no return. It
	''' returns False after a failed query, a note of another application, an existing return, or an
	''' exception. When parSaidaCampo is True and the result is True, parRecordSet stays open on the
	''' found note, or at EOF for a new one, for the caller to close; when parSaidaCampo is False,
	''' it is closed before returning True.
	''' </summary>
	Private Function ValidaNrSerie(ByVal parSaidaCampo As Boolean, ByRef parRecordSet As DAORecordset) As Boolean

		Dim locQuery As New Text.StringBuilder

		ValidaNrSerie = False

		Try

			Call locQuery.Clear()

			Call locQuery.AppendLine("SELECT NTF.*")
			' cdUG is -1 when the note has no row in NotaFiscalBens_UG_TCE, because the LEFT JOIN
			' gives null there.
			Call locQuery.AppendLine("     , COALESCE(NTFUG.cdUG, -1) as cdUG")
			Call locQuery.AppendLine("  FROM NotaFiscal NTF")
			Call locQuery.AppendLine("  LEFT JOIN NotaFiscalBens_UG_TCE NTFUG")
			Call locQuery.AppendLine("    ON NTF.cdFornecedor = NTFUG.cdFornecedor")
			Call locQuery.AppendLine("   AND NTF.nrNota = NTFUG.nrNota")
			Call locQuery.AppendLine("   AND NTF.nrSerie = NTFUG.nrSerie")
			Call locQuery.AppendLine("   AND NTF.cdAlmoxarifado = NTFUG.cdAlmoxarifado")
			Call locQuery.AppendFormat(" WHERE NTF.NrNota = {0}", fugAjustaCampoSQL(Me.msknrNota.Text)).AppendLine()
			' A blank series is searched as a single space, the same substitution used in the
			' Movimento query below.
			Call locQuery.AppendFormat("   AND NTF.nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(Me.txtnrSerie.Text), " ", Me.txtnrSerie.Text))).AppendLine()
			Call locQuery.AppendFormat("   AND NTF.cdFornecedor = {0}", fugAjustaCampoSQL(Me.mskcdFornecedor.Text, enuContainerDataType.Integer)).AppendLine()

			If Not supCreateRecordset(locQuery.ToString, enuFonteDados.Microsoft_SQLServer, glbDatabase,
								  glbDataBaseODBC, TipoRecordset.CursorRO, glbPlataforma, parRecordSet) Then

				Call supVoltaCampo(Me.txtnrSerie)

				Exit Function

			Else

				If parRecordSet.EOF = False Then

					' An existing note of another application clears the whole form instead of
					' only returning focus.
					If Not parRecordSet("inAplicacao").Value = "B" Then

						Call parRecordSet.Close()

						Call supSMsgBox("Esta nota já está cadastrada e não é de Bem Patrimonial.", MsgBoxStyle.Exclamation)
						Call supLimpaForm(Me.Form)

						Exit Function

					End If

					Call locQuery.Clear()

					Call locQuery.AppendLine("SELECT cdAlmoxarifado")
					Call locQuery.AppendLine("  FROM Movimento")
					Call locQuery.AppendLine(" WHERE cdAlmoxarifado = 0")
					' Any operation 4 movement in store 0 with this number and series blocks the
					' note. This lookup does not filter by supplier.
					Call locQuery.AppendLine("   AND cdOperacao = 4")
					Call locQuery.AppendFormat("   AND nrNota = {0}", fugAjustaCampoSQL(Me.msknrNota.Text)).AppendLine()
					Call locQuery.AppendFormat("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(Me.txtnrSerie.Text), " ", Me.txtnrSerie.Text))).AppendLine()

					If Not supCreateRecordset(locQuery.ToString, enuFonteDados.Microsoft_SQLServer, glbDatabase,
										  glbDataBaseODBC, TipoRecordset.CursorRO, glbPlataforma, Me.snpxRef) Then

						Call parRecordSet.Close()
						Call supVoltaCampo(Me.txtnrSerie)

						Exit Function

					Else

						' snpxRef is a class-level recordset reused here and closed on both
						' branches.
						If Me.snpxRef.EOF = False Then

							Call supSMsgBox("Existe devolução para esta nota. A alteração e exclusão não são permitidas.", MsgBoxStyle.Exclamation)
							Call Me.snpxRef.Close()
							Call parRecordSet.Close()
							Call supLimpaForm(Me.Form)

							Exit Function

						Else

							Call Me.snpxRef.Close()

						End If

					End If

				End If

				If parSaidaCampo = False Then Call parRecordSet.Close()

				ValidaNrSerie = True

			End If

		Catch locException As Exception

			Call supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

		End Try

	End Function

End Class
