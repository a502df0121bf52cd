' Builds and runs the aggregated consumption-by-classification query for this report controller,
' then hands the open recordset to one of four printing routines. The form's option buttons and
' check boxes steer every clause: the classification family (ordinary, Bens or Obras), synthetic
' versus per-warehouse output, grouping by material or by requester, and extra detail columns for
' lots. The SELECT, GROUP BY and ORDER BY branches are kept in step, so that every non-aggregated
' column selected is also grouped. Numeric filters go through funTextoNumerico, and text filters
' have their quotes doubled before they are concatenated.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports SULibrary
Imports [AS].Comum

Partial Public Class clrRelatorioConsumo
	Inherits SULibrary.SUControlador
	
    ''' <summary>
    ''' Filters on material or classification according to parTipoRelatorio, but the shape of the
    ''' query and the printing routine depend only on form controls. Any exception, including a
    ''' failed numeric parse in funTextoNumerico, is caught below and shown as a message, so the
    ''' caller gets no error back.
    ''' </summary>
    Private Sub MontaRelatorioClassificacao(ByVal parTipoRelatorio As String)
        Dim rsMovimento As VBLibrary.DAORecordset
		Dim strTipoRelatorio As String = ""
		
		Try
		' In synthetic mode the query leaves out the warehouse; in analytic mode
		' Movimento.cdAlmoxarifado leads the SELECT and later leads both GROUP BY and ORDER BY.
		If optSintetico.Value = True Then
            glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao," & " Produto.tpMaterial, "
		Else
            glbSQL = "SELECT Movimento.cdAlmoxarifado, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao," & " Produto.tpMaterial, "
		End If
		
		' In this second report type the output is broken down per material. The same two columns
		' are added to every GROUP BY branch that checks optTipoRelatorio2, and to both branches
		' that group by material.
		If optTipoRelatorio2.Value = True Then
            glbSQL = glbSQL & " Produto.cdMaterial, Produto.daMaterial,"
		End If
		
		' Only one classification table takes part: the first ticked box wins, in the order 0, 1,
		' 2. The JOIN, the WHERE on operations, the filters and the grouping below use the same
		' precedence, so they always name the table selected here.
		If chkTipoProduto0.Value = 1 Then 
            glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao,"
        ElseIf chkTipoProduto1.Value = 1 Then
            glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
        ElseIf chkTipoProduto2.Value = 1 Then
            glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
		End If
		
		glbSQL = glbSQL & " Produto.cdUnidadeMedida, "
		
		' The lot detail adds the reduced location code and the warehouse. The GROUP BY branches
		' below append matching columns. The analytic branches append only cdLocalReduzido there,
		' because cdAlmoxarifado is already their first grouping column.
		If chkLote.Value = 1 Then
            glbSQL = glbSQL & " Localizacao.cdLocalReduzido, Movimento.cdAlmoxarifado, "
		End If
		
		' Each quantity is an average per month: the period total divided by locqtMeses. For
		' example, 120 units requested with locqtMeses = 3 gives 40.
		glbSQL = glbSQL & " (SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ")  AS qtdeRequisitada, "
		glbSQL = glbSQL & " (SUM(Movimento.qtdeEntrada)/" & locqtMeses & ")  AS qtdeDevolvida, "
		glbSQL = glbSQL & " (SUM(Movimento.qtdeSaida)/" & locqtMeses & ")  AS qtdeEntregue, "
		
		' Value is the cost of entries minus the cost of outputs, row by row, averaged over the
		' months. For example, an entry of 10 and an output of 4 at a cost of 2.5 give (25 - 10) /
		' 1 = 15 for a one-month period.
		glbSQL = glbSQL & " (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - " & " (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & ")  AS Valor "
        ' The movement year is selected and then grouped in every branch, so one location or
        ' classification can produce one row per calendar year.
        glbSQL = glbSQL & " , Year(Movimento.dtMovimento) as dtAno"
		
		' Movements link to locations through the reduced organ code and to products through the
		' material code. The classification join is added next, according to the family chosen
		' above.
		glbSQL = glbSQL & " FROM ((Localizacao INNER JOIN Movimento ON " & " Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) " & " INNER JOIN Produto ON Movimento.cdMaterial = Produto.cdMaterial) "
		
		' Each classification family counts its own set of operations: 1, 2 and 3 for ordinary
		' materials, 10 for Bens and 11 for Obras. This WHERE clause is what the later " AND ..."
		' fragments extend.
		If chkTipoProduto0.Value = 1 Then 
            glbSQL = glbSQL & "INNER JOIN Classificacao ON (Produto.cdClasseReduzido = " & "Classificacao.cdClasseReduzido) "
            glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (1, 2, 3) "
		ElseIf chkTipoProduto1.Value = 1 Then 
            glbSQL = glbSQL & "INNER JOIN Classificacao_Bens ON (Produto.cdClasseReduzido = " & "Classificacao_Bens.cdClasseReduzido) "
            glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (10) "
		ElseIf chkTipoProduto2.Value = 1 Then 
            glbSQL = glbSQL & "INNER JOIN Classificacao_Obras ON (Produto.cdClasseReduzido = " & "Classificacao_Obras.cdClasseReduzido) "
            glbSQL = glbSQL & "WHERE Movimento.cdOperacao IN (11) "
		End If
		
		' "MATERIAL" narrows the query to one product code. "CLASSIFICACAO" narrows it by
		' classification. Any other value adds no extra filter.
		If parTipoRelatorio = "MATERIAL" Then 
            glbSQL = glbSQL & " AND Produto.cdMaterial = " & funTextoNumerico(mskcdMaterial.Text)
		ElseIf parTipoRelatorio = "CLASSIFICACAO" Then 
			If chkTipoProduto0.Value = 1 Then 
				' A filled full classification code is preferred and matched as a prefix: single
				' quotes are doubled and Jet's "*" wildcard is appended. Otherwise the reduced
				' class code is matched exactly.
				If locCdClassificacao <> "" Then 
                    glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
				Else
                    glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & funTextoNumerico(mskcdClasseReduzido.Text)
				End If
            ElseIf chkTipoProduto1.Value = 1 Then
                If locCdClassificacao <> "" Then
                    glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                Else
                    glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & funTextoNumerico(mskcdClasseReduzido.Text)
                End If
            ElseIf chkTipoProduto2.Value = 1 Then
                If locCdClassificacao <> "" Then
                    glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                Else
                    glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & funTextoNumerico(mskcdClasseReduzido.Text)
                End If
			End If
		End If
		
		' When locations are kept per year, a movement only joins the location record whose year
		' matches the movement date.
		If glbInControlaOrgaoAno = True Then
			glbSQL = glbSQL & " AND Localizacao.dtAno = Year(Movimento.dtMovimento)"
		End If
		
		' The location filter applies only when the reduced-code box is filled. Even then, a known
		' full location code takes priority as a prefix LIKE. That code is delimited by double
		' quotes, which are doubled inside it.
		If mskcdLocalReduzido.Text <> "" Then 
			If loccdLocalizacao <> "" Then 
				glbSQL = glbSQL & " AND Localizacao.cdLocalizacao LIKE " & Chr(34) & Replace(supTiraMascara(loccdLocalizacao, glbErro), Chr(34), Chr(34) & Chr(34)) & "*" & Chr(34)
			Else
				glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido = " & funTextoNumerico(mskcdLocalReduzido.Text)
			End If
		End If
		
		' Dates are written as #mm/dd/yyyy# literals, so Jet reads them the same way whatever the
		' regional settings. Both bounds are inclusive.
		If mskdtInicial.Text <> "" Then 
            glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VBLibrary.VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
		End If
		
		If mskdtFinal.Text <> "" Then 
            glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VBLibrary.VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
		End If
		
		If mskcdAlmoxarifado.Text <> "" Then 
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & funTextoNumerico(mskcdAlmoxarifado.Text)
		End If
		
		If mskcdAlmoxarifado.Text <> "" Then 
            glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & funTextoNumerico(mskcdAlmoxarifado.Text)
		End If
		
        ' The material-type filter ORs together every ticked family, unlike the classification
        ' join above, which uses only the first ticked family. For example, ticking boxes 0 and 1
        ' gives " tpMaterial = 1  OR  tpMaterial = 2 ", wrapped in parentheses.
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

        ' Users limited to certain organs see only the locations in the IN list built by
        ' funUsuarioXOrgaoSQLF2, unless funUsuarioXOrgaoInRelatorioTotal grants them the full
        ' report.
        If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInRelatorioTotal(True) Then
            glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
        End If

        ' The four grouping shapes come from synthetic or analytic mode crossed with grouping by
        ' material or by requester. Each GROUP BY repeats the non-aggregated SELECT columns for
        ' that combination. Each ORDER BY sorts on the same keys in descending order, which the
        ' printing routines rely on for their break sequence.
        If optSintetico.Value = True Then 
			' Grouping by material puts the classification first, then the product, then the
			' location.
			If optAgrupaMaterial.Value = True Then 
				If optTipoRelatorio2.Value = True Then 
					If chkTipoProduto0.Value = 1 Then 
                        glbSQL = glbSQL & " GROUP BY Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
                    ElseIf chkTipoProduto1.Value = 1 Then
                        glbSQL = glbSQL & " GROUP BY Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
                    ElseIf chkTipoProduto2.Value = 1 Then
                        glbSQL = glbSQL & " GROUP BY Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
					End If
					
					glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdMaterial, "
					
                    glbSQL = glbSQL & " Produto.cdUnidadeMedida ,Produto.daMaterial, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao,"
                    glbSQL = glbSQL & " Year(Movimento.dtMovimento)"
                    If chkLote.Value = 1 Then
                        glbSQL = glbSQL & " , Localizacao.cdLocalReduzido, Movimento.cdAlmoxarifado "
                    End If
					
					If chkTipoProduto0.Value = 1 Then 
                        glbSQL = glbSQL & "ORDER BY Classificacao.cdClassificacao DESC, "
                    ElseIf chkTipoProduto1.Value = 1 Then
                        glbSQL = glbSQL & "ORDER BY Classificacao_Bens.cdClassificacao DESC, "
                    ElseIf chkTipoProduto2.Value = 1 Then
                        glbSQL = glbSQL & "ORDER BY Classificacao_Obras.cdClassificacao DESC, "
					End If
					
					' The product can be sorted by code or by description, with the other field as
					' the tie-breaker.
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

                    glbSQL = glbSQL & " , Year(Movimento.dtMovimento)"

                    If chkLote.Value = 1 Then
                        glbSQL = glbSQL & " , Localizacao.cdLocalReduzido, Movimento.cdAlmoxarifado "
                    End If

                    If chkTipoProduto0.Value = 1 Then
                        glbSQL = glbSQL & "ORDER BY Classificacao.cdClassificacao DESC "
                    ElseIf chkTipoProduto1.Value = 1 Then
                        glbSQL = glbSQL & "ORDER BY Classificacao_Bens.cdClassificacao DESC "
                    ElseIf chkTipoProduto2.Value = 1 Then
                        glbSQL = glbSQL & "ORDER BY Classificacao_Obras.cdClassificacao DESC "
                    End If
                End If
            Else
				' Grouping by requester puts the location first and the classification after it,
				' and the ORDER BY follows the same order.
				glbSQL = glbSQL & " GROUP BY Localizacao.dsLocalizacao, Localizacao.cdLocalizacao, "
				If optTipoRelatorio2.Value = True Then
					glbSQL = glbSQL & " Produto.cdMaterial, Produto.daMaterial, "
				End If
				If chkTipoProduto0.Value = 1 Then 
                    glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
                ElseIf chkTipoProduto1.Value = 1 Then
                    glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
                ElseIf chkTipoProduto2.Value = 1 Then
                    glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
				End If
				glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdUnidadeMedida "
				
                glbSQL = glbSQL & " , Year(Movimento.dtMovimento)"
                If chkLote.Value = 1 Then
                    glbSQL = glbSQL & " , Localizacao.cdLocalReduzido, Movimento.cdAlmoxarifado "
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
			' The analytic branches below mirror the synthetic ones, but each starts with
			' Movimento.cdAlmoxarifado, so results break first by warehouse.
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
                    glbSQL = glbSQL & " , Year(Movimento.dtMovimento)"
                    If chkLote.Value = 1 Then
                        glbSQL = glbSQL & " , Localizacao.cdLocalReduzido "
                    End If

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

                    glbSQL = glbSQL & " , Year(Movimento.dtMovimento)"

                    If chkLote.Value = 1 Then
                        glbSQL = glbSQL & " , Localizacao.cdLocalReduzido "
                    End If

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
				If optTipoRelatorio2.Value = True Then
					glbSQL = glbSQL & " Produto.cdMaterial, Produto.daMaterial, "
				End If
				If chkTipoProduto0.Value = 1 Then 
                    glbSQL = glbSQL & " Classificacao.cdClassificacao, Classificacao.dsClassificacao, "
                ElseIf chkTipoProduto1.Value = 1 Then
                    glbSQL = glbSQL & " Classificacao_Bens.cdClassificacao, Classificacao_Bens.dsClassificacao, "
                ElseIf chkTipoProduto2.Value = 1 Then
                    glbSQL = glbSQL & " Classificacao_Obras.cdClassificacao, Classificacao_Obras.dsClassificacao, "
				End If
				
				glbSQL = glbSQL & " Produto.tpMaterial, Produto.cdUnidadeMedida "

                glbSQL = glbSQL & " , Year(Movimento.dtMovimento)"
                If chkLote.Value = 1 Then
                    glbSQL = glbSQL & " , Localizacao.cdLocalReduzido "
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
		
        ' The recordset is forward-only, so the printing routine must read it in one pass. If
        ' opening fails, the method exits without printing anything.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.rsOpenForwardOnly, glbPlataforma, rsMovimento) Then Exit Sub
		
		' strTipoRelatorio only tells the printing routine how the rows were grouped. It is
		' separate from parTipoRelatorio, which only chose the filter.
		If optAgrupaMaterial.Value = True Then 
			strTipoRelatorio = "MATERIAL"
		Else
			strTipoRelatorio = "REQUISITANTE"
		End If
		
		' The routine is chosen by the same two switches that shaped the SELECT. Each routine
		' therefore receives the column set it expects: material columns when optTipoRelatorio2 is
		' set, and warehouse columns outside synthetic mode.
		If optSintetico.Value = True Then 
			If optTipoRelatorio2.Value = True Then 
                MontaRelatorioConsumoClasseMat(rsMovimento, strTipoRelatorio)
            Else
                MontaRelatorioConsumoClasse(rsMovimento, strTipoRelatorio)
            End If
        ElseIf optTipoRelatorio2.Value = True Then
            MontaRelatorioConsumoClasseAlmoxMat(rsMovimento, strTipoRelatorio)
        Else
            MontaRelatorioConsumoClasseAlmox(rsMovimento, strTipoRelatorio)
		End If
		
		Catch ex As Exception
        ' The error is translated from the VB Err object and shown as a critical message box.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
		End Try
	End Sub

    ''' <summary>
    ''' Makes user text safe for numeric SQL fragments by parsing it as a Long and writing it back
    ''' out with invariant digits. For example, " 042" becomes "42" and "-7" stays "-7". Empty text,
    ''' separators such as "1,000", and values outside the Long range throw, which the caller's Try
    ''' block reports.
    ''' </summary>
    Private Function funTextoNumerico(ByVal parTexto As String) As String
        Return Long.Parse(parTexto.Trim(), Globalization.NumberStyles.AllowLeadingSign, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function

End Class
