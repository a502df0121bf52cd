' Handles leaving the unit-cost field while a donated material is being entered. After validation
' it gathers the material's expiry lots and then its physical-location split, either from entries
' already held in memory, from the stored movement of this note, or from modal windows. It then
' adds or updates the material's row in the grid and recomputes the note total. The arrays
' locMaterialVencimento, locMaterialLocalFisico and locMaterial are used from index 1, and the
' globals glbLoteMaterial, glbLocalFisico and glbParametro carry data to and from the windows, so
' the lot area runs first, the location area next and the grid update last.
Imports System.Math
Imports CM.Comum.modCMLIB
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports SULibrary.modSULIB
Imports [AS].Comum.modXLIB
Imports SULibrary.modSUSQL
Imports [AS].Comum.modPROCURA
Imports SULibrary

Partial Public Class clrDoacao
	Inherits SUControlador
#Region "BOTOES QTDEMATERIAL"
#Region "TXTVLCUSTOUNITARIO"
	Sub txtvlCustoUnitario_Leave()
		Try
			' A failed check jumps past the field-clearing block, so nothing in the arrays or grid
			' changes and the typed values stay on screen.
			If Not supValidaCampo(txtvlCustoUnitario) Then GoTo errSaida

			If Not ValidaCamposMaterial() Then GoTo errSaida

			' The Short result is tested as a boolean further down, so any nonzero value takes the
			' physical-location branch.
			Dim locInLocalFisico As Short = funProcurainLocalFisico(mskcdMaterial.Text)
#Region "Vencimento"
			'AREA DO VENCIMENTO
			If funProcurainVencimento(mskcdMaterial.Text) Then



				' This is called with 1 before the lots are gathered, and with 0 after a reload
				' from the database and again after the lot window.
				If Not funOperacaoMatrizLoteLocal(1, mskcdMaterial.Text, locLoteLocal) Then GoTo errSaida

				ReDim glbLoteMaterial(0)

				' The copy is taken before the matching entries are blanked below, so restoring it
				' after a cancelled window brings those entries back unchanged.
				Dim locVencimentoAnterior() As glbTabMaterial = VB6Support.CloneArray6(locMaterialVencimento)

				' Each entry for this material is copied into glbLoteMaterial, which the window
				' works on, and then blanked in place rather than removed. The array keeps its
				' size, and cdMaterial 0 stops the entry matching again.
				For locIndice = 1 To UBound6(locMaterialVencimento, 1)
					If locMaterialVencimento(locIndice).cdMaterial = mskcdMaterial.Text Then

						ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)
						glbLoteMaterial(UBound6(glbLoteMaterial, 1)).lote = locMaterialVencimento(locIndice).lote
						glbLoteMaterial(UBound6(glbLoteMaterial, 1)).dtValidade = locMaterialVencimento(locIndice).dtValidade
						glbLoteMaterial(UBound6(glbLoteMaterial, 1)).dtFabricacao = locMaterialVencimento(locIndice).dtFabricacao
						glbLoteMaterial(UBound6(glbLoteMaterial, 1)).qtdeMaterial = locMaterialVencimento(locIndice).qtdeMaterial

						locMaterialVencimento(locIndice).cdMaterial = 0
						locMaterialVencimento(locIndice).lote = ""
						locMaterialVencimento(locIndice).dtValidade = ""
						locMaterialVencimento(locIndice).qtdeMaterial = ""
					End If
				Next

				' Nothing was held in memory for this material, so the lots are read from the
				' stored movement with operation 7 for the same warehouse, document, series and
				' material.
				If UBound6(glbLoteMaterial, 1) = 0 Then
					glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
					glbSQL += " AND cdOperacao = 7 "
					' Double quotes inside the typed note number are doubled so they stay inside
					' the quoted literal.
					glbSQL += " AND nrDocumento = " & Chr(34) & Replace(msknrNota.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
					' An empty series is compared as a single space.
					glbSQL += " AND nrSerie = " & Chr(34) & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", Replace(txtnrSerie.Text, Chr(34), Chr(34) & Chr(34))) & Chr(34)
					' The CInt then CStr round trip drops leading zeros, so a code typed as 00012
					' is compared as 12.
					glbSQL += " AND cdMaterial = " & CStr(CInt(mskcdMaterial.Text))
					If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimento) Then
						supVoltaCampo(txtvlCustoUnitario)
						GoTo exiSaida
					End If

					If Not snpMovimento.EOF Then
						' Only the first matching movement's nrLancamento is used to find its
						' lots.
						locnrLancamento = snpMovimento("nrLancamento").Value
						' The left join adds the manufacture date from MATERIALVENCIMENTO when a
						' lot row with the same warehouse, lot, expiry and material exists, and
						' leaves it empty otherwise.
						glbSQL = "SELECT MV.*, M.DATA_FABRICACAO FROM MovimentoVencimento MV "
						glbSQL += " LEFT JOIN MATERIALVENCIMENTO M ON M.CDALMOXARIFADO = MV.CDALMOXARIFADO "
						glbSQL += "     AND M.NRLOTE = MV.NRLOTE "
						glbSQL += "     AND M.DTVALIDADE = MV.DTVALIDADE "
						glbSQL += "     AND M.CDMATERIAL = MV.CDMATERIAL "
						glbSQL += " WHERE MV.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
						glbSQL += "     AND MV.cdMaterial = " & mskcdMaterial.Text
						glbSQL += "     AND MV.nrLancamento = " & locnrLancamento

						If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimentoVencimento) Then
							supVoltaCampo(txtvlCustoUnitario)
							GoTo exiSaida
						End If

						If Not snpMovimentoVencimento.EOF Then
							' Rebuilt from slot 0, so after each ReDim Preserve the new upper
							' bound equals locIndice, and writing by locIndice fills the slot just
							' added.
							ReDim glbLoteMaterial(0)
							locIndice = 0

							Do While Not snpMovimentoVencimento.EOF
								locIndice += 1

								ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)
								glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
								glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
								glbLoteMaterial(locIndice).dtFabricacao = snpMovimentoVencimento("DATA_FABRICACAO").Value
								' The remaining balance of each lot becomes the quantity shown in
								' the window.
								glbLoteMaterial(locIndice).qtdeMaterial = snpMovimentoVencimento("sldQuantidade").Value

								snpMovimentoVencimento.MoveNext()
							Loop

							snpMovimentoVencimento.Close()
						End If
					End If

					If Not funOperacaoMatrizLoteLocal(0, mskcdMaterial.Text, locLoteLocal) Then GoTo errSaida

				End If

				' The window reads warehouse and material followed by five zero fields, all
				' separated by @.
				glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0" & "@0" & "@0" & "@0" & "@0"

				glbdtMovimento = Nothing

				' Both globals are reset so values left by an earlier window are not read back.
				glbInControleVenc = 0
				If Not funChamaJanelaVencimento("", "ENTRADA", mskdtMovimento.FormattedText, txtqtdeMaterial.Text, locInLocalFisico, False) Then
					' The window did not complete, so the lots held before it opened are put back.
					locMaterialVencimento = locVencimentoAnterior
					GoTo errSaida
				End If

				If Not funOperacaoMatrizLoteLocal(0, mskcdMaterial.Text, locLoteLocal) Then GoTo errSaida

				' The lots confirmed in the window are appended as new entries. The old ones for
				' this material were blanked above, so each lot appears once.
				For locIndice = 1 To UBound6(glbLoteMaterial, 1)
					ReDim Preserve locMaterialVencimento(UBound6(locMaterialVencimento, 1) + 1)
					locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
					locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdMaterial = mskcdMaterial.Text
					locMaterialVencimento(UBound6(locMaterialVencimento, 1)).lote = glbLoteMaterial(locIndice).lote
					locMaterialVencimento(UBound6(locMaterialVencimento, 1)).dtValidade = glbLoteMaterial(locIndice).dtValidade
					locMaterialVencimento(UBound6(locMaterialVencimento, 1)).dtFabricacao = glbLoteMaterial(locIndice).dtFabricacao
					locMaterialVencimento(UBound6(locMaterialVencimento, 1)).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial
				Next

			End If
#End Region

#Region "Local Fisico"

			'INICIO DE ROTINA LOCAL FISICO

			If locInLocalFisico Then
				' Same pattern as the lots: entries for this material move into glbLocalFisico for
				' editing and are blanked in the local array.
				ReDim glbLocalFisico(0)

				For locIndice = 1 To UBound6(locMaterialLocalFisico, 1)
					If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
						ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)
						glbLocalFisico(UBound6(glbLocalFisico, 1)).cdLocalFisicoReduzido = locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido
						glbLocalFisico(UBound6(glbLocalFisico, 1)).dsLocalFisico = locMaterialLocalFisico(locIndice).dsLocalFisico
						glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterial = locMaterialLocalFisico(locIndice).qtdeMaterial
						glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterialAnterior = locMaterialLocalFisico(locIndice).qtdeMaterialAnterior
						glbLocalFisico(UBound6(glbLocalFisico, 1)).sldQuantidade = locMaterialLocalFisico(locIndice).sldQuantidade

						locMaterialLocalFisico(locIndice).cdMaterial = 0
						locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = ""
						locMaterialLocalFisico(locIndice).dsLocalFisico = ""
						locMaterialLocalFisico(locIndice).qtdeMaterial = ""
						locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""
						locMaterialLocalFisico(locIndice).sldQuantidade = ""

					End If

				Next


				' When the material controls both location and expiry, the location list is built
				' from the lots. Otherwise the location typing window is opened.
				If snpMaterial("inControleLocalFisico").Value And snpMaterial("inControleVencimento").Value Then

					If Not funMontaMatrizLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, glbLoteLocal, glbLocalFisico) Then GoTo errSaida

				Else
					glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0" & "@0" & "@0" & "@0" & "@0"
					Dim frmLocal As clrDigitacaoLocalFisico
					frmLocal = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()
					' With the Estorna button enabled the window is told ALTERAMATERIAL, otherwise
					' ENTRADA.
					If sbbButtonBar.Buttons("Estorna").Enabled Then
						frmLocal.txtTipo.Text = "ALTERAMATERIAL"
					Else
						frmLocal.txtTipo.Text = "ENTRADA"
					End If
					frmLocal.QtdeMaterial = txtqtdeMaterial.Text

					' Nothing held in memory, so the distribution is read from the stored movement
					' of this note, in the same way as the lots above.
					If UBound6(glbLocalFisico, 1) = 0 Then
						glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
						glbSQL += " AND cdOperacao = 7 "
						glbSQL += " AND nrDocumento = " & Chr(34) & Replace(msknrNota.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
						glbSQL += " AND nrSerie = " & Chr(34) & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", Replace(txtnrSerie.Text, Chr(34), Chr(34) & Chr(34))) & Chr(34)
						glbSQL += " AND cdMaterial = " & CStr(CInt(mskcdMaterial.Text))
						If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimento) Then
							supVoltaCampo(txtvlCustoUnitario)
							GoTo exiSaida
						End If

						If Not snpMovimento.EOF Then
							locnrLancamento = snpMovimento("nrLancamento").Value
							glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
							glbSQL += " AND cdMaterial = " & mskcdMaterial.Text
							glbSQL += " AND nrLancamento = " & locnrLancamento
							If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimentoLocalFisico) Then
								supVoltaCampo(txtvlCustoUnitario)
								GoTo exiSaida
							End If

							If Not snpMovimentoLocalFisico.EOF Then
								ReDim glbLocalFisico(0)
								locIndice = 0

								Do While Not snpMovimentoLocalFisico.EOF
									locIndice += 1
									ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)
									glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
									glbLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
									' The stored entry quantity goes into both the current and the
									' previous quantity, so a reloaded location starts with a
									' difference of zero.
									glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeEntrada").Value
									glbLocalFisico(locIndice).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
									glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeEntrada").Value

									snpMovimentoLocalFisico.MoveNext()
								Loop

								snpMovimentoLocalFisico.Close()
							End If
						End If

					End If

					' The window edits glbLocalFisico, which the loop below reads after it closes.
					supAbreFormModal(frmLocal, "", True)

					glbParametro = ""
				End If
				' For each location, later movements are checked so the change in quantity cannot
				' push a stored balance below zero.
				For locIndice = 1 To UBound6(glbLocalFisico, 1)
					glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
					glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
					glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & glbLocalFisico(locIndice).cdLocalFisicoReduzido
					' The movement date is written month first between # delimiters, and movements
					' on that day are included.
					glbSQL = glbSQL & " AND dtMovimento >=#" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
					glbSQL = glbSQL & " AND (qtdeEntrada  > 0 OR qtdeSaida > 0)"
					' The test subtracts (previous minus new quantity) from each later balance.
					' With a previous quantity of 10 and a new one of 4, the difference is 6, so a
					' later balance of 5 would give -1 and match.
					glbSQL = glbSQL & " AND (sldQuantidade - (" & funConvNumAmericano(CStr(CDec(If(glbLocalFisico(locIndice).qtdeMaterialAnterior = "", 0, glbLocalFisico(locIndice).qtdeMaterialAnterior)) - CDec(If(glbLocalFisico(locIndice).qtdeMaterial = "", 0, glbLocalFisico(locIndice).qtdeMaterial)))) & ")) < 0"
					If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpxRef) Then
						supVoltaCampo(txtvlCustoUnitario)
						GoTo exiSaida
					End If
					' A match shows the date on which the balance would go negative and returns
					' focus to the quantity field, leaving before the grid is touched.
					If Not snpxRef.EOF Then
						supSMsgBox("Não é possível a gravação, pois o saldo do Material " & Chr(13) & mskcdMaterial.Text & " - " & funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0) & Chr(13) & "no local físico " & snpxRef("cdLocalFisicoReduzido").Value & " - " & funProcuraDsLocalFisico(snpxRef("cdLocalFisicoReduzido").Value) & Chr(13) & "ficaria negativo em " & Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy", 0, 0), vbExclamation)
						snpxRef.Close()
						supVoltaCampo(txtqtdeMaterial)
						GoTo exiSaida
					Else
						snpxRef.Close()
					End If
					' A location that passes the check is appended back to the local array.
					ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)
					locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
					locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
					locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = glbLocalFisico(locIndice).cdLocalFisicoReduzido
					locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = glbLocalFisico(locIndice).dsLocalFisico
					locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = glbLocalFisico(locIndice).qtdeMaterial
					locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = glbLocalFisico(locIndice).qtdeMaterialAnterior
					locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = glbLocalFisico(locIndice).sldQuantidade
				Next

			Else

				' Without location control, the whole quantity goes to the material's default
				' location. An existing entry is overwritten and SaiLocal skips the append below,
				' so the material keeps a single entry.
				For locIndice = 1 To UBound6(locMaterialLocalFisico, 1)
					If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
						locMaterialLocalFisico(locIndice).cdAlmoxarifado = mskcdAlmoxarifado.Text
						locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text
						locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
						locMaterialLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido)
						locMaterialLocalFisico(locIndice).qtdeMaterial = txtqtdeMaterial.Text
						locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = txtqtdeMaterial.Text
						' The current balance of that location is formatted with the quantity
						' mask.
						locMaterialLocalFisico(locIndice).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido), glbMascaraQtdeMaterial.Mascara, 0, 0)
						GoTo SaiLocal
					End If
				Next

				' First entry for this material, added with the same fields as the update above.
				ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)
				locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
				locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
				locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
				locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido)
				locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = txtqtdeMaterial.Text
				locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = txtqtdeMaterial.Text
				locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido), glbMascaraQtdeMaterial.Mascara, 0, 0)

			End If

SaiLocal:

			'FINAL DE ROTINA LOCAL FISICO

#End Region

			' If the material is already in the grid, its row is updated in place and the append
			' below is skipped.
			For locIndice = 1 To UBound6(locMaterial, 1)
				If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
					If sbbButtonBar.Buttons("Estorna").Enabled Then
						' With Estorna enabled, the row is marked Refazer only when the unit price
						' actually changed.
						If CDec(txtvlCustoUnitario.Text) <> CDec(locMaterial(locIndice).vlPrecoUnitario) Then
							locMaterial(locIndice).Refazer = True
						End If
					End If
					locMaterial(locIndice).nmMaterial = mskcdMaterial.Description
					locMaterial(locIndice).NmUnidade = txtsgUnidade.Text
					locMaterial(locIndice).qtdeMaterial = txtqtdeMaterial.Text
					locMaterial(locIndice).vlPrecoUnitario = txtvlCustoUnitario.Text
					locMaterial(locIndice).vlCustoMedio = txtvlCustoMedio.Text
					locMaterial(locIndice).cdClassificacao = funProcuraClassificacaoMaterial(CInt(mskcdMaterial.Text))
					trgMaterial.RowIndex = locIndice
					trgMaterial.Refresh(locIndice)
					'TRATANDO A COLUNAS TOTAL
					txtVlNota.Text = CDec(0)
					Dim locIndUltimo As Short
					locIndUltimo = UBound6(locMaterial, 1)
					For locInd As Short = 1 To locIndUltimo
						txtVlNota.Text = Format6(CDec(txtVlNota.Text) + (CDec(locMaterial(locInd).vlPrecoUnitario) * CDec(locMaterial(locInd).qtdeMaterial)), "#,##0.00", 0, 0)
					Next

					Call supVoltaCampo(mskcdMaterial)
					GoTo Saida
				End If
			Next

			' When the search loop finishes without a match, locIndice is one past the old upper
			' bound. With 3 rows it is 4, and growing the array to 4 makes locIndice point at the
			' new slot.
			RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)

			If sbbButtonBar.Buttons("Estorna").Enabled Then
				' With Estorna enabled, a new row is marked Refazer only for a price above zero.
				If CDec(txtvlCustoUnitario.Text) > CDec(0) Then
					locMaterial(locIndice).Refazer = True
				End If
			End If
			locMaterial(locIndice).cdMaterial = mskcdMaterial.Text
			locMaterial(locIndice).nmMaterial = mskcdMaterial.Description
			locMaterial(locIndice).NmUnidade = txtsgUnidade.Text
			locMaterial(locIndice).qtdeMaterial = txtqtdeMaterial.Text
			locMaterial(locIndice).vlPrecoUnitario = txtvlCustoUnitario.Text
			locMaterial(locIndice).vlCustoMedio = txtvlCustoMedio.Text
			locMaterial(locIndice).cdClassificacao = funProcuraClassificacaoMaterial(CInt(mskcdMaterial.Text))

			'TRATANDO A COLUNAS TOTAL
			txtVlNota.Text = Format6(CDec(txtVlNota.Text) + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial)), "#,##0.00", 0, 0)

			' Row count equals the upper bound because slot 0 holds no material.
			trgMaterial.Rows = UBound6(locMaterial, 1)
			trgMaterial.Refresh(0)
			trgMaterial.RowIndex = UBound6(locMaterial, 1)
			Call supVoltaCampo(mskcdMaterial)
' Shared end of both grid paths. The entry fields are cleared for the next material.
Saida:
			mskcdMaterial.Clear()
			mskcdMaterial.Description = ""
			txtsgUnidade.Clear()
			txtvlCustoUnitario.Clear()
			txtvlCustoMedio.Clear()
			txtqtdeMaterial.Clear()

			If Not glfIntegradoCP Then
				' Grava is enabled only when the note is not integrated with CP and is not
				' blocked.
				If Not locBloqueado Then sbbButtonBar.Buttons("Grava").Enabled = True
			End If

			' With Estorna enabled, Grava is switched off again regardless of the line above.
			If sbbButtonBar.Buttons("Estorna").Enabled Then
				sbbButtonBar.Buttons("Grava").Enabled = False
			End If

		Catch ex As Exception
			' Any exception is shown as a translated error message, and the entry fields are not
			' cleared.
			supSMsgBox(supRetornaErroTraduzido(Err, True), CInt(vbOKOnly + vbCritical))
		End Try


' Failure and early exits land here, after the Try block, so the clearing and button updates at
' Saida do not run.
errSaida:
exiSaida:
	End Sub
#End Region
#End Region

End Class
