' Builds and prints a consumption report from a recordset of requisition rows, grouped by material
' or by requester location depending on parAgrupa. A single pass over the recordset appends
' fixed-width 136-character lines to a text array. Each row adds a detail line, each change of
' grouping key adds a total line, and in requester mode extra subtotal lines are added for the
' upper levels of the location mask. Running totals are held in local accumulators, plus a
' per-level array for requesters; they are flushed and reset at each key change and once more
' after the last row. The array is then printed from its last element back to the first, so lines
' appended after their rows come out above them, with a page header whenever the print module
' signals a page jump.
Partial Public Class clrRelatorioConsumo
	Inherits SULibrary.SUControlador
	''' <summary>
	''' Rows with the same key must be adjacent in the recordset, because a group total is emitted
	''' only when the key differs from the previous row's; "MATERIAL" groups by material code and
	''' "REQUISITANTE" by location with per-level subtotals.
	''' </summary>
	Public Sub MontaRelatorioConsumoMaterial(ByVal snpParametro As VBLibrary.DAORecordset, ByVal parAgrupa As String) 'NOPMD
		On Error GoTo trata_erro

		Dim sChave As String = ""
		Dim sChaveAnterior As String = ""
		Dim sChaveBase As String = ""
		Dim sChaveBaseAnterior As String = ""
		' One running total per location mask level, indexed from 1 to the level count; index 0 is
		' sized but never added to.
		Dim matTOTALRequisitante() As Decimal
		Dim iAno As Short
		' Output lines; elements 0 to 2 are reserved before any row is appended, and element 1
		' receives the grand total after the loop.
		Dim matTexto() As Global.CM.Comum.typString
		Dim iUltLinha As Short
		Dim cTotalRequisitado As Decimal
		Dim cTotalEntregue As Decimal
		Dim cTotalDevolvido As Decimal
		Dim cTotalGeral As Decimal
		Dim sImpress As String = ""
		Dim cValorPrd As Decimal
		Dim iIndice As Short
		Dim sProduto As String = ""
		Dim iTamMascara As Short
		Dim iTamMascaraAnterior As Short
		Dim cValorAtual As Decimal
		Dim zfTitulo1 As String = ""
		' Fixed length of 44 matches the 44-character field these labels are written into.
		Dim zfLocalizacao As New VBLibrary.VB6FixedString(44)
		Dim zfCodMaterial As New VBLibrary.VB6FixedString(6)
		' Stays "S" until the first row has been handled, so no group is closed before one exists.
		Dim sPrimeiraVez As String = ""

		If parAgrupa = "REQUISITANTE" Then
			' iTamMascara is read after this call as the level count that sizes the level array;
			' the string stored in glbSQL is not read by this method.
			SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara([AS].Comum.modXLIB.glbMascLocal, iTamMascara)

			ReDim matTOTALRequisitante(iTamMascara)
			For iIndice = 0 To iTamMascara
				matTOTALRequisitante(iIndice) = 0 'NOPMD
			Next
		End If

		Call snpParametro.MoveFirst()

		' Appending starts after index 2, leaving the reserved elements untouched.
		iUltLinha = 2
		ReDim matTexto(iUltLinha)

		sPrimeiraVez = "S"
		Do While Not snpParametro.EOF
			' Checked once per row; cancelling leaves without printing anything.
			If SULibrary.modSUPRINT.glbRelatorioCancelado Then
				Exit Sub
			End If

			If parAgrupa = "MATERIAL" Then
				' Zero-padded, e.g. material 123 becomes "000123", so keys compare as fixed-width
				' text.
				sChave = VBLibrary.VB6Methods.Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
			Else
				sChave = SULibrary.modSULIB.supEditaMascara(snpParametro("cdLocalizacao").Value, [AS].Comum.modXLIB.glbMascLocal)
			End If

			' Year of the current row, also used when looking up the description of the previous
			' key's location.
			iAno = snpParametro("dtAno").Value

			' Same key as the previous row, so only the group totals grow; requester mode adds
			' nothing here because its level array is updated for every row further down.
			If sChave = sChaveAnterior Then
				If parAgrupa <> "REQUISITANTE" Then
					' Values arrive with the opposite sign, so they are negated and rounded to two
					' decimals through the "0.00" format before summing.
					cValorPrd = cValorPrd + VBLibrary.VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0) 'NOPMD
					cTotalRequisitado = cTotalRequisitado + CDec(snpParametro("qtdeRequisitada").Value)
					cTotalEntregue = cTotalEntregue + CDec(snpParametro("qtdeEntregue").Value)
					cTotalDevolvido = cTotalDevolvido + CDec(snpParametro("qtdeDevolvida").Value)
				End If
			Else
				' On the very first row there is no previous group to close, so the totals are
				' just seeded from this row.
				If sPrimeiraVez = "S" Then
					If parAgrupa <> "REQUISITANTE" Then
						cValorPrd = VBLibrary.VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
						cTotalRequisitado = snpParametro("qtdeRequisitada").Value
						cTotalEntregue = snpParametro("qtdeEntregue").Value
						cTotalDevolvido = snpParametro("qtdeDevolvida").Value
					End If
					sPrimeiraVez = "N"
				Else

					' Closing the previous group; in requester mode iTamMascara is recomputed from
					' the previous key so that its deepest level total is the one printed.
					If parAgrupa = "REQUISITANTE" Then
						SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(sChaveAnterior, iTamMascara)

						cValorAtual = matTOTALRequisitante(iTamMascara)
					Else
						cValorAtual = cValorPrd
					End If

					' The group total is appended after the group's detail rows; the backwards
					' print loop places it above them.
					iUltLinha = iUltLinha + 1
					ReDim Preserve matTexto(VBLibrary.VB6ArrayMethods.UBound6(matTexto, 1) + 1)
					matTexto(iUltLinha).Texto = Space(136)
					If parAgrupa = "MATERIAL" Then
						' Code and description share a 44-character field: 6 digits + 1 space + 37
						' characters = 44.
						sProduto = Left([AS].Comum.modXLIB.funProcuraDaProduto(CInt(Val(sChaveAnterior)), 0, 0), 37)
						zfCodMaterial.Value = sChaveAnterior
						SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, zfCodMaterial.Value & " " & sProduto, 44, "E", 2)

						SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cTotalRequisitado, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 15, "D", 52)
						SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cTotalEntregue, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 16, "D", 68)
						' Requested minus delivered, e.g. 10 requested and 7 delivered prints 3.
						SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cTotalRequisitado - cTotalEntregue, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 16, "D", 84)
						SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cTotalDevolvido, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 16, "D", 100)
					Else
						zfLocalizacao.Value = sChaveAnterior & " - " & [AS].Comum.modPROCURA.funProcuradsLocalizacao(SULibrary.modSULIB.supTiraMascara(sChaveAnterior, modRotinas.glbErro), iAno)
						SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, zfLocalizacao.Value, 44, "E", 2)
					End If

					SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cValorAtual, "#,##0.00", 0, 0), 17, "D", 116)

					' Starts the new group: requester mode takes the new key's level count, the
					' other modes reseed the accumulators from the current row.
					If parAgrupa = "REQUISITANTE" Then
						SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(sChave, iTamMascara)
					Else
						cValorPrd = VBLibrary.VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
						cTotalRequisitado = snpParametro("qtdeRequisitada").Value
						cTotalEntregue = snpParametro("qtdeEntregue").Value
						cTotalDevolvido = snpParametro("qtdeDevolvida").Value
					End If

					If parAgrupa = "REQUISITANTE" Then
						sChaveBase = sChave
						sChaveBaseAnterior = sChaveAnterior

						' iTamMascaraAnterior gets the previous key's level count, and every level
						' from there up is cleared because those totals belonged only to the
						' previous key.
						SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(sChaveAnterior, iTamMascaraAnterior)
						For iIndice = If(iTamMascara = iTamMascaraAnterior, iTamMascara, iTamMascaraAnterior) To VBLibrary.VB6ArrayMethods.UBound6(matTOTALRequisitante, 1)
							matTOTALRequisitante(iIndice) = 0
						Next

						'       Aqui é determinado até qual nível os dois produtos estão na mesma requisição.
						'       Esta informação é utilizada para não imprimir no relatório totais intermediários que são sempre 0 (zero)
						For iIndice = If(iTamMascara = iTamMascaraAnterior, iTamMascara, iTamMascaraAnterior) - 1 To 1 Step -1
							' If the previous and new keys agree only on level 1, level 2 differs
							' and its subtotal is appended and reset, while level 1 matches and
							' keeps accumulating.
							sChaveBase = SULibrary.modSULIB.supRetornaNNiveisMascara(sChaveBase, iIndice)
							sChaveBaseAnterior = SULibrary.modSULIB.supRetornaNNiveisMascara(sChaveBaseAnterior, iIndice)

							If sChaveBase <> sChaveBaseAnterior Then
								zfLocalizacao.Value = sChaveBaseAnterior & " - " & [AS].Comum.modPROCURA.funProcuradsLocalizacao(SULibrary.modSULIB.supTiraMascara(sChaveBaseAnterior, modRotinas.glbErro), iAno)
								cValorAtual = matTOTALRequisitante(iIndice)

								iUltLinha = iUltLinha + 1
								ReDim Preserve matTexto(VBLibrary.VB6ArrayMethods.UBound6(matTexto, 1) + 1)
								matTexto(iUltLinha).Texto = Space(136)
								SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, zfLocalizacao.Value, 44, "E", 2)
								SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cValorAtual, "#,##0.00", 0, 0), 17, "D", 116)
								matTOTALRequisitante(iIndice) = 0
							End If
						Next
					End If
				End If
				' Only updated on a key change; within a group it already equals sChave.
				sChaveAnterior = sChave
			End If
			' Detail value for this row, negated but not rounded here; the "#,##0.00" format
			' rounds it only for display.
			cValorAtual = snpParametro("Valor").Value * -1

			'     Se optou por imprimir lote, imprime...
			If chkLote.Value = 1 Then
				Call MontaDetalheLote(matTexto, iUltLinha, snpParametro("cdMaterial").Value, snpParametro("cdAlmoxarifado").Value, snpParametro("cdLocalReduzido").Value)
			End If
			iUltLinha = iUltLinha + 1
			ReDim Preserve matTexto(VBLibrary.VB6ArrayMethods.UBound6(matTexto, 1) + 1)
			matTexto(iUltLinha).Titulo = ""
			matTexto(iUltLinha).Texto = Space(136)
			matTexto(iUltLinha).Numero = 0
			' Verifica se tem que imprimir o TITULO
			If parAgrupa = "MATERIAL" Then
				zfLocalizacao.Value = SULibrary.modSULIB.supEditaMascara(snpParametro("cdLocalizacao").Value, [AS].Comum.modXLIB.glbMascLocal) & " - " & snpParametro("dsLocalizacao").Value
				SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, Left(zfLocalizacao.Value, 36), 36, "E", 10)
			Else
				zfCodMaterial.Value = VBLibrary.VB6Methods.Format6(snpParametro("cdMaterial").Value, "000000", 0, 0)
				' With optDescricao0 set, the row is flagged with Numero -1 and the full
				' description goes into Titulo, to be word-wrapped at print time instead of placed
				' in Texto.
				If optDescricao0.Value Then
					matTexto(iUltLinha).Numero = -1
					matTexto(iUltLinha).Titulo = [AS].Comum.modXLIB.funRetornoDescricao(snpParametro("cdMaterial").Value, "Produto", "CDMaterial", "DsMaterial") 'NOPMD
				Else
					SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, zfCodMaterial.Value & " " & Left(snpParametro("daMaterial").Value, 29), 44, "E", 10)
				End If
			End If
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, [AS].Comum.modPROCURA.funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 47)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(snpParametro("qtdeRequisitada").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 15, "D", 52)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(snpParametro("qtdeEntregue").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 16, "D", 68)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 16, "D", 84)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(snpParametro("qtdeDevolvida").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 16, "D", 100)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cValorAtual, "#,##0.00", 0, 0), 17, "D", 116)
			cTotalGeral = cTotalGeral + snpParametro("Valor").Value * -1 'NOPMD
			' The grand total is rounded to two decimals after each addition.
			cTotalGeral = VBLibrary.VB6Methods.Format6(cTotalGeral, "0.00", 0, 0)

			If parAgrupa = "REQUISITANTE" Then
				SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(sChave, iTamMascara)

				' The row's value is added to every level from the key's deepest down to level 1,
				' so each ancestor location accumulates its descendants' values.
				For iIndice = iTamMascara To 1 Step -1
					matTOTALRequisitante(iIndice) = matTOTALRequisitante(iIndice) + VBLibrary.VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
				Next
			End If
			Call snpParametro.MoveNext()
		Loop

		' Imprimir o último totalzinho ...
		If parAgrupa = "REQUISITANTE" Then
			cValorAtual = matTOTALRequisitante(iTamMascara)
		Else
			cValorAtual = cValorPrd
		End If

		iUltLinha = iUltLinha + 1
		ReDim Preserve matTexto(VBLibrary.VB6ArrayMethods.UBound6(matTexto, 1) + 1)
		matTexto(iUltLinha).Texto = Space(136)
		If parAgrupa = "MATERIAL" Then
			zfCodMaterial.Value = sChaveAnterior
			' Two spaces + 36 characters keep the same 44-character width as the in-loop total
			' line.
			sProduto = Left([AS].Comum.modXLIB.funProcuraDaProduto(CInt(Val(sChaveAnterior)), 0, 0), 36)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, zfCodMaterial.Value & "  " & sProduto, 44, "E", 2)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cTotalRequisitado, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 15, "D", 52)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cTotalEntregue, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 16, "D", 68)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cTotalRequisitado - cTotalEntregue, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 16, "D", 84)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cTotalDevolvido, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.StrQuantidade), 0, 0), 16, "D", 100)
		Else
			zfLocalizacao.Value = sChaveAnterior & " - " & [AS].Comum.modPROCURA.funProcuradsLocalizacao(SULibrary.modSULIB.supTiraMascara(sChaveAnterior, modRotinas.glbErro), iAno)
			SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, zfLocalizacao.Value, 44, "E", 2)
		End If
		SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cValorAtual, "#,##0.00", 0, 0), 17, "D", 116)

		If parAgrupa = "REQUISITANTE" Then
			' All ancestor levels close with the last row, so each is printed; sChaveAnterior
			' loses one level per pass, and appending from deepest to level 1 makes level 1 print
			' first.
			For iIndice = iTamMascara - 1 To 1 Step -1
				sChaveAnterior = SULibrary.modSULIB.supRetornaNNiveisMascara((sChaveAnterior), iIndice)
				zfLocalizacao.Value = sChaveAnterior & " - " & [AS].Comum.modPROCURA.funProcuradsLocalizacao(SULibrary.modSULIB.supTiraMascara(sChaveAnterior, modRotinas.glbErro), iAno)
				cValorAtual = matTOTALRequisitante(iIndice)
				iUltLinha = iUltLinha + 1
				ReDim Preserve matTexto(VBLibrary.VB6ArrayMethods.UBound6(matTexto, 1) + 1)
				matTexto(iUltLinha).Texto = Space(136)
				SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, zfLocalizacao.Value, 44, "E", 2)
				SULibrary.modSUPRINT.supMontaLinha(matTexto(iUltLinha).Texto, VBLibrary.VB6Methods.Format6(cValorAtual, "#,##0.00", 0, 0), 17, "D", 116)
			Next
		End If

		cValorAtual = cTotalGeral
		' The grand total goes into reserved element 1, which the backwards loop prints after
		' every group.
		matTexto(1).Texto = Space(136)
		SULibrary.modSUPRINT.supMontaLinha(matTexto(1).Texto, "TOTAL GERAL", 32, "E", 2)
		SULibrary.modSUPRINT.supMontaLinha(matTexto(1).Texto, VBLibrary.VB6Methods.Format6(cValorAtual, "#,##0.00", 0, 0), 17, "D", 116)

		' Printing runs from the last element down to 0, reversing the build order.
		For iUltLinha = VBLibrary.VB6ArrayMethods.UBound6(matTexto, 1) To 0 Step -1
			If SULibrary.modSUPRINT.glbRelatorioCancelado Then
				Exit Sub
			End If
			' Header texts are rebuilt on each pass, so the period-average suffix is appended only
			' once per printed line.
			If parAgrupa = "REQUISITANTE" Then
				sImpress = "AGRUPADO POR REQUISITANTE/MATERIAL"
				zfTitulo1 = " REQUISITANTE/MATERIAL                        UNID     REQUISITADO         ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
			Else
				sImpress = "AGRUPADO POR MATERIAL/REQUISITANTE"
				zfTitulo1 = " MATERIAL/REQUISITANTE                        UNID     REQUISITADO         ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
			End If
			If optTipoValores1.Value = True Then
				sImpress &= " - VALORES MÉDIOS DO PERÍODO"
			End If

			' The header block is printed only when the print module signals a page jump.
			If SULibrary.modSUPRINT.glbSaltouPagina <> 0 Then
				SULibrary.modSUPRINT.supImprimeLinha(sImpress, "<N>")
				SULibrary.modSUPRINT.supImprimeLinha("", "")
				SULibrary.modSUPRINT.supImprimeLinha(zfTitulo1, "<N>")
			End If

			' Flagged rows print the text line with "<CR>" first, then the wrapped description.
			If matTexto(iUltLinha).Numero <> 0 Then

				SULibrary.modSUPRINT.supImprimeLinha(matTexto(iUltLinha).Texto, "<CR>")
				' The description is wrapped at width 27, and its error number goes into
				' modRotinas.glbErro.
				modRotinas.glbErro = SULibrary.modSUPRINT.supWordWrapString(matTexto(iUltLinha).Titulo, 27, 17, True)
			Else
				SULibrary.modSUPRINT.supImprimeLinha(matTexto(iUltLinha).Texto, "")
			End If
		Next

		Exit Sub
trata_erro:
		' Any runtime error shows the translated message and leaves without printing the remaining
		' lines.
		SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
		Exit Sub
		Resume
	End Sub
End Class
