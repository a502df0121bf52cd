' Builds and runs a report query over stock movements for the current screen, and handles the
' form's load, first paint and clear actions. Form_Load prepares the screen and calls
' subInicializaCampos. Form_Paint clears the form once, using the locPrimeiraVez flag.
' MontaRelatorioClassificacao builds the SQL in stages in the shared glbSQL string: columns,
' joins, filters, then GROUP BY and ORDER BY chosen by the option buttons. It then passes the
' recordset to one of four report builders. The SQL text is shaped by the same controls in several
' places, so a change to one part must be matched in the others.
Option Strict Off
Option Explicit On

Imports Torravo.CM.modRotinas
Imports SULibrary.modSULIB
Imports [AS].Comum.modXLIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Partial Public Class clrRelatorioDemandaReprimida
	Inherits SULibrary.SUControlador

#Region "Controls"


#End Region

	''' <summary>
	''' Resets the fields and puts focus back on the initial date. Any error is shown as a
	''' translated critical message and is not passed on to the caller.
	''' </summary>
	Public Sub sbbButtonBar_Limpa()
		Try
			subInicializaCampos()
			supVoltaCampo(mskdtInicial)
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
		End Try
	End Sub

	Public Sub Form_Load()

		Try
			supTornaLabelTransparente(Me.Form)
			funMudaHelp(Me.Form)

			supCentralizaForm(Me.Form)

			'Faz aparecer somente os botoes que o usuario logado tem permissao
			supAtribuiPermissaoBotoes(Me.Form)

			' Fields are initialized only after the permission step, once the form is centered and
			' ready.
			subInicializaCampos()
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
		End Try
	End Sub

	Public Sub Form_Paint()
		Try
			' The flag is cleared before supLimpaForm runs, so later repaints never clear the form
			' again, even if this call throws.
			If locPrimeiraVez = True Then
				locPrimeiraVez = False
				supLimpaForm(Me.Form)
			End If
		Catch ex As Exception
			supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
		End Try
	End Sub

	''' <summary>
	''' parTipoRelatorio "MATERIAL" filters by one material code and "CLASSIFICACAO" filters by
	''' classification. Any other value adds neither filter, but the location, date, type and
	''' permission filters still apply.
	''' </summary>
	Private Sub MontaRelatorioClassificacao(ByVal parTipoRelatorio As String)
		Dim rsDemandaReprimida As DAORecordset
		Dim strOrdemGrupo As String = ""

		Try
			' The analytic layout also selects Movimento.cdAlmoxarifado. The analytic GROUP BY
			' branches below list it, because every column selected without an aggregate must also
			' be grouped.
			If optSintetico.Value = True Then
				glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
				glbSQL = glbSQL & " Produto.tpMaterial, "
			Else
				glbSQL = "SELECT Movimento.cdAlmoxarifado, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
				glbSQL = glbSQL & " Produto.tpMaterial, "
			End If
			' Material code and description are selected only in this report type. The GROUP BY
			' branches add them under the same condition.
			If optTipoRelatorio2.Value = True Then
				glbSQL = glbSQL & " Produto.cdMaterial, Produto.daMaterial, "
			End If

			' When several type boxes are checked, the If/ElseIf order makes chkTipoProduto0 win,
			' then 1, then 2. Every later classification branch repeats this order, so the
			' selected, joined, grouped and sorted table is always the same one.
			If chkTipoProduto0.Value = 1 Then
				glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
			ElseIf chkTipoProduto1.Value = 1 Then
				glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
			ElseIf chkTipoProduto2.Value = 1 Then
				glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
			End If

			glbSQL = glbSQL & " Produto.cdUnidadeMedida, "
			' Each sum is divided by locqtMeses to give a monthly average. For example, 120 units
			' requested over 12 months gives 10. The value is placed into the SQL as literal text.
			glbSQL = glbSQL & " (SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ")  AS qtdeRequisitada, "
			glbSQL = glbSQL & " (SUM(Movimento.qtdeEntrada)/" & locqtMeses & ")  AS qtdeDevolvida, "
			glbSQL = glbSQL & " (SUM(Movimento.qtdeSaida)/" & locqtMeses & ")  AS qtdeEntregue, "
			' Valor is (requested minus supplied) times average cost, summed and then averaged per
			' month. For example, requested 10, supplied 6 and cost 2.5 give 25 - 15 = 10. Over 2
			' months that yields 5. It uses qtdeFornecida, not the qtdeSaida used for
			' qtdeEntregue.
			glbSQL = glbSQL & " (SUM((Movimento.qtdeRequisitada * Produto.vlCustoMedio) - "
			glbSQL = glbSQL & " (Movimento.qtdeFornecida * Produto.vlCustoMedio))/" & locqtMeses & ")  AS Valor "
			' The year column splits each group by calendar year. That is why
			' Year(Movimento.dtMovimento) appears in every GROUP BY branch below.
			glbSQL = glbSQL & " , Year(Movimento.dtMovimento) as dtAno "
			' The nested parentheses around the joins follow the Access/Jet SQL form for more than
			' one join. The # date delimiters and * LIKE wildcard below are also Jet syntax.
			glbSQL = glbSQL & " FROM ((Localizacao INNER JOIN Movimento ON "
			glbSQL = glbSQL & " Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) "
			glbSQL = glbSQL & " INNER JOIN Produto ON Movimento.cdMaterial = Produto.cdMaterial) "

			' The WHERE clause starts here, inside each type branch. Each classification table is
			' paired with its own set of operation codes, so every later filter is added with AND.
			If chkTipoProduto0.Value = 1 Then
				glbSQL = glbSQL & "INNER JOIN Classificacao ON (Produto.cdClasseReduzido = "
				glbSQL = glbSQL & "Classificacao.cdClasseReduzido) "
				glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1, 2, 3) "
			ElseIf chkTipoProduto1.Value = 1 Then
				glbSQL = glbSQL & "INNER JOIN Classificacao_Bens ON (Produto.cdClasseReduzido = "
				glbSQL = glbSQL & "Classificacao_Bens.cdClasseReduzido) "
				glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (10) "
			ElseIf chkTipoProduto2.Value = 1 Then
				glbSQL = glbSQL & "INNER JOIN Classificacao_Obras ON (Produto.cdClasseReduzido = "
				glbSQL = glbSQL & "Classificacao_Obras.cdClasseReduzido) "
				glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (11) "
			End If

			' CLng throws on empty or non-numeric text. The Catch at the end then shows the error,
			' and no report is built.
			If parTipoRelatorio = "MATERIAL" Then
				glbSQL = glbSQL & " AND Produto.cdMaterial = " & CLng(mskcdMaterial.Text)
			Else
				If parTipoRelatorio = "CLASSIFICACAO" Then
					If chkTipoProduto0.Value = 1 Then
						' A stored classification code gives a prefix match. The code is passed
						' through supTiraMascara, single quotes are doubled so O'X becomes O''X,
						' and * is added as the wildcard. Without a code, the reduced class number
						' typed by the user is matched exactly.
						If locCdClassificacao <> "" Then
							glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '"
							glbSQL = glbSQL & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
						Else
							glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
						End If
					ElseIf chkTipoProduto1.Value = 1 Then
						If locCdClassificacao <> "" Then
							glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '"
							glbSQL = glbSQL & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
						Else
							glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
						End If
					ElseIf chkTipoProduto2.Value = 1 Then
						If locCdClassificacao <> "" Then
							glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '"
							glbSQL = glbSQL & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
						Else
							glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
						End If
					End If
				End If
			End If

			' The location filter is added only when a reduced location is typed. Here the literal
			' is wrapped in double quotes, so embedded double quotes are doubled instead of single
			' ones.
			If mskcdLocalReduzido.Text <> "" Then
				If loccdLocalizacao <> "" Then
					glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE """
					glbSQL = glbSQL & Replace(supTiraMascara(loccdLocalizacao, glbErro), """", """""") & "*"""
				Else
					glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & CLng(mskcdLocalReduzido.Text)
				End If
			End If

			' Dates are written month first between #, the form Jet reads as a date literal. Each
			' bound is added only when its mask has text, so either end can be left open.
			If mskdtInicial.Text <> "" Then
				glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
			End If

			If mskdtFinal.Text <> "" Then
				glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
			End If

			' locSQL is shared state, so it is reset before use. Unlike the If/ElseIf chains, this
			' collects every checked type joined by OR. For example, boxes 0 and 2 give "
			' tpMaterial = 1 OR tpMaterial = 3 ".
			locSQL = ""
			If chkTipoProduto0.Value = 1 Then
				If locSQL <> "" Then
					locSQL = locSQL & " OR "
				End If
				locSQL = locSQL & " tpMaterial = 1 "
			End If
			If chkTipoProduto1.Value = 1 Then
				If locSQL <> "" Then
					locSQL = locSQL & " OR "
				End If
				locSQL = locSQL & " tpMaterial = 2 "
			End If
			If chkTipoProduto2.Value = 1 Then
				If locSQL <> "" Then
					locSQL = locSQL & " OR "
				End If
				locSQL = locSQL & " tpMaterial = 3 "
			End If
			glbSQL = glbSQL & " AND (" & locSQL & ")"
			' Rows are kept only for warehouses listed for the logged user in
			' PermissaoAlmoxarifado, plus movements whose warehouse code is 0.
			glbSQL = glbSQL & " AND (Movimento.cdAlmoxarifado IN "
			glbSQL = glbSQL & " (SELECT cdAlmoxarifado FROM PermissaoAlmoxarifado "
			glbSQL = glbSQL & " WHERE cdUsuario = " & CStr(glbCdUsuario) & ")"
			glbSQL = glbSQL & " OR Movimento.cdAlmoxarifado = 0)"

			' There are four layouts: synthetic or analytic, each grouped by material or by
			' requester. Each GROUP BY must list exactly the non-aggregated columns chosen in the
			' SELECT above, including the year and, in material reports, code and description.
			If optSintetico.Value = True Then
				' Grouping by material sorts by classification first. The requester grouping in
				' the Else branch sorts by location first.
				If optAgrupaMaterial.Value = True Then
					If optTipoRelatorio2.Value = True Then
						If chkTipoProduto0.Value = 1 Then
							glbSQL = glbSQL & " GROUP BY Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
						ElseIf chkTipoProduto1.Value = 1 Then
							glbSQL = glbSQL & " GROUP BY Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
						ElseIf chkTipoProduto2.Value = 1 Then
							glbSQL = glbSQL & " GROUP BY Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
						End If
						glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
						glbSQL = glbSQL & " Produto.cdUnidadeMedida "
						glbSQL = glbSQL & " , Year(Movimento.dtMovimento) "

						If chkTipoProduto0.Value = 1 Then
							glbSQL = glbSQL & "ORDER BY Classificacao.cdClassificacao DESC, "
						ElseIf chkTipoProduto1.Value = 1 Then
							glbSQL = glbSQL & "ORDER BY Classificacao_Bens.cdClassificacao DESC, "
						ElseIf chkTipoProduto2.Value = 1 Then
							glbSQL = glbSQL & "ORDER BY Classificacao_Obras.cdClassificacao DESC, "
						End If

						' optMaterialNumerico decides whether materials of the same type are
						' ordered by code or by description. The other field is used as the
						' tiebreaker.
						If optMaterialNumerico.Value = True Then
							glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
						Else
							glbSQL = glbSQL & " Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
						End If
						glbSQL = glbSQL & " , Localizacao.cdLocalizacao DESC"
					Else
						If chkTipoProduto0.Value = 1 Then
							glbSQL = glbSQL & " GROUP BY Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
						ElseIf chkTipoProduto1.Value = 1 Then
							glbSQL = glbSQL & " GROUP BY Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
						ElseIf chkTipoProduto2.Value = 1 Then
							glbSQL = glbSQL & " GROUP BY Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
						End If
						glbSQL = glbSQL & " Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
						glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdUnidadeMedida "
						glbSQL = glbSQL & " , Year(Movimento.dtMovimento) "
						If chkTipoProduto0.Value = 1 Then
							glbSQL = glbSQL & "ORDER BY Classificacao.cdClassificacao DESC "
						ElseIf chkTipoProduto1.Value = 1 Then
							glbSQL = glbSQL & "ORDER BY Classificacao_Bens.cdClassificacao DESC "
						ElseIf chkTipoProduto2.Value = 1 Then
							glbSQL = glbSQL & "ORDER BY Classificacao_Obras.cdClassificacao DESC "
						End If
					End If
				Else
					glbSQL = glbSQL & " GROUP BY Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "

					If chkTipoProduto0.Value = 1 Then
						glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
					ElseIf chkTipoProduto1.Value = 1 Then
						glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
					ElseIf chkTipoProduto2.Value = 1 Then
						glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
					End If
					glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdUnidadeMedida "
					glbSQL = glbSQL & " , Year(Movimento.dtMovimento) "
					If optTipoRelatorio2.Value = True Then
						glbSQL = glbSQL & " , Produto.cdMaterial, Produto.daMaterial "
					End If
					glbSQL = glbSQL & " ORDER BY Localizacao.cdLocalizacao DESC, "

					If chkTipoProduto0.Value = 1 Then
						glbSQL = glbSQL & " Classificacao.cdClassificacao DESC "
					ElseIf chkTipoProduto1.Value = 1 Then
						glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao DESC "
					ElseIf chkTipoProduto2.Value = 1 Then
						glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao DESC "
					End If

				End If
			Else
				' In the analytic layouts, the warehouse is added as the first group and the first
				' sort key. It matches the extra column selected for this layout.
				If optAgrupaMaterial.Value = True Then
					If optTipoRelatorio2.Value = True Then
						glbSQL = glbSQL & " GROUP BY Movimento.cdAlmoxarifado, "
						If chkTipoProduto0.Value = 1 Then
							glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
						ElseIf chkTipoProduto1.Value = 1 Then
							glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
						ElseIf chkTipoProduto2.Value = 1 Then
							glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
						End If
						glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdMaterial, "
						glbSQL = glbSQL & " Localizacao.cdLocalizacao, Localizacao.dsLocalizacao "
						glbSQL = glbSQL & " , Produto.cdUnidadeMedida, Produto.daMaterial "
						glbSQL = glbSQL & " , Year(Movimento.dtMovimento) "
						glbSQL = glbSQL & " ORDER BY Movimento.cdAlmoxarifado DESC, "

						If chkTipoProduto0.Value = 1 Then
							glbSQL = glbSQL & " Classificacao.cdClassificacao DESC, "
						ElseIf chkTipoProduto1.Value = 1 Then
							glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao DESC, "
						ElseIf chkTipoProduto2.Value = 1 Then
							glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao DESC, "
						End If

						If optMaterialNumerico.Value = True Then
							glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
						Else
							glbSQL = glbSQL & " Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
						End If
						glbSQL = glbSQL & " , Localizacao.cdLocalizacao DESC"
					Else
						glbSQL = glbSQL & " GROUP BY Movimento.cdAlmoxarifado, "
						If chkTipoProduto0.Value = 1 Then
							glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
						ElseIf chkTipoProduto1.Value = 1 Then
							glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
						ElseIf chkTipoProduto2.Value = 1 Then
							glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
						End If
						glbSQL = glbSQL & " Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
						glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdUnidadeMedida "
						glbSQL = glbSQL & " , Year(Movimento.dtMovimento) "
						glbSQL = glbSQL & " ORDER BY Movimento.cdAlmoxarifado DESC, "

						If chkTipoProduto0.Value = 1 Then
							glbSQL = glbSQL & " Classificacao.cdClassificacao DESC, "
						ElseIf chkTipoProduto1.Value = 1 Then
							glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao DESC, "
						ElseIf chkTipoProduto2.Value = 1 Then
							glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao DESC, "
						End If
						glbSQL = glbSQL & " Localizacao.cdLocalizacao DESC"
					End If
				Else
					glbSQL = glbSQL & " GROUP BY Movimento.cdAlmoxarifado, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
					If chkTipoProduto0.Value = 1 Then
						glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
					ElseIf chkTipoProduto1.Value = 1 Then
						glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
					ElseIf chkTipoProduto2.Value = 1 Then
						glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
					End If
					glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdUnidadeMedida "
					glbSQL = glbSQL & " , Year(Movimento.dtMovimento) "
					' Material columns join the grouping only in material reports, to match the
					' SELECT built under the same option.
					If optTipoRelatorio2.Value = True Then
						glbSQL = glbSQL & " , Produto.cdMaterial, Produto.daMaterial "
					End If
					glbSQL = glbSQL & " ORDER BY Movimento.cdAlmoxarifado DESC, Localizacao.cdLocalizacao DESC, "
					If chkTipoProduto0.Value = 1 Then
						glbSQL = glbSQL & " Classificacao.cdClassificacao DESC "
					ElseIf chkTipoProduto1.Value = 1 Then
						glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao DESC "
					ElseIf chkTipoProduto2.Value = 1 Then
						glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao DESC "
					End If
				End If
			End If

			' When the recordset cannot be created, the method returns without building any
			' report.
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, rsDemandaReprimida) Then
				Exit Sub
			End If
			' strOrdemGrupo tells the report builder which grouping order the rows arrive in: by
			' material or by requester.
			If optAgrupaMaterial.Value = True Then
				strOrdemGrupo = "MATERIAL"
			Else
				strOrdemGrupo = "REQUISITANTE"
			End If
			' The builder is chosen by the same two options that shaped the SELECT. Each builder
			' therefore receives the columns its layout expects, with cdAlmoxarifado present only
			' in the analytic pair.
			If optSintetico.Value = True Then
				If optTipoRelatorio2.Value = True Then
					MontaRelatorioConsumoClasseMat(rsDemandaReprimida, strOrdemGrupo)
				Else
					MontaRelatorioConsumoClasse(rsDemandaReprimida, strOrdemGrupo)
				End If
			Else
				If optTipoRelatorio2.Value = True Then
					MontaRelatorioConsumoClasseAlmoxMat(rsDemandaReprimida, strOrdemGrupo)
				Else
					MontaRelatorioConsumoClasseAlmox(rsDemandaReprimida, strOrdemGrupo)
				End If
			End If
		Catch ex As Exception
			' Errors raised while building or running the query, including CLng failures, end
			' here. No report is produced.
			supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
		End Try
	End Sub

End Class
