' Builds an aggregated consumption query over Movimento joined to Localizacao and Produto, runs it
' and hands the recordset to one of two report builders. The SQL text is assembled in the shared
' glbSQL in a fixed order: a select list chosen by the synthetic/analytic option, a WHERE opened
' by the report-type branch, then optional location, date, warehouse, product-type and user-organ
' filters, and finally GROUP BY and ORDER BY chosen by the grouping option. Every quantity and the
' value are divided by locqtMeses.
Imports System.Math
Imports System.Convert
Imports System.DateTime
Imports VB = Microsoft.VisualBasic
Imports VBA
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports SUSQL
Imports System.Text.RegularExpressions
Imports PRLib
Imports XLIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports [AS].Comum

Partial Public Class clrRelatorioConsumo
    Inherits SUControlador

    Private Sub MontaCurvaABC(ByVal parTipoRelatorio As String)

        Dim regRelatorio As DAORecordset
        Dim strTipoRelatorio As String = ""

        Try

            ' Only the analytic select includes Movimento.cdAlmoxarifado, so each GROUP BY below
            ' must list it or leave it out to match.
            If Me.optSintetico.Value = True Then
                glbSQL = "SELECT Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
            Else
                glbSQL = "SELECT Movimento.cdAlmoxarifado, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "

            End If

            glbSQL = glbSQL + "Produto.tpMaterial,Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida, "
            ' locqtMeses is concatenated as text into each divisor; for example 120 units
            ' requested with locqtMeses = 6 yields qtdeRequisitada = 20.
            glbSQL = glbSQL + "(SUM(Movimento.qtdeRequisitada)/" & locqtMeses & ")  AS qtdeRequisitada, "
            ' Entries are aliased qtdeDevolvida and exits qtdeEntregue, and the report builders
            ' read the columns under these aliases.
            glbSQL = glbSQL + "(SUM(Movimento.qtdeEntrada)/" & locqtMeses & ")  AS qtdeDevolvida, "
            glbSQL = glbSQL + "(SUM(Movimento.qtdeSaida)/" & locqtMeses & ")  AS qtdeEntregue, "
            ' Valor is (entry cost minus exit cost) / locqtMeses, negated so net outflow is
            ' positive: entry 2, exit 5, cost 10, locqtMeses 1 gives (20 - 50) / 1 * -1 = 30.
            glbSQL = glbSQL + "(SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - "
            glbSQL = glbSQL + "(Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & " * -1)  AS Valor "
            ' The joins are nested in parentheses so that a classification join can be appended
            ' after the closing parenthesis in the last branch.
            glbSQL = glbSQL + "FROM ((Localizacao INNER JOIN Movimento ON "
            glbSQL = glbSQL + "Localizacao.cdLocalReduzido = Movimento.cdOrgaoReduzido) "
            glbSQL = glbSQL + "INNER JOIN Produto ON Movimento.cdMaterial = "
            glbSQL = glbSQL + "Produto.cdMaterial) "

            If parTipoRelatorio = "MATERIAL" Then
                ' Each branch opens the WHERE clause itself, so every later filter can begin with
                ' AND.
                glbSQL = glbSQL + " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
                ' CLng raises an exception on non-numeric text, which ends in the Catch below.
                glbSQL = glbSQL & " AND Produto.cdMaterial = " & CLng(mskcdMaterial.Text)
            ElseIf parTipoRelatorio = "TODOS" Then
                glbSQL = glbSQL + " WHERE Movimento.cdOperacao IN (1,  2, 3, 10, 11) "
            Else

                ' Only the first checked box picks the classification table, even if several are
                ' checked; the tpMaterial clause below still ORs all checked types.
                If chkTipoProduto0.Value = 1 Then ' Classificacao
                    glbSQL = glbSQL + " INNER JOIN Classificacao ON "
                    glbSQL = glbSQL + " Produto.cdClasseReduzido = Classificacao.cdClasseReduzido "
                    glbSQL = glbSQL + " WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        ' The asterisk makes LIKE a prefix match on the unmasked code, and single
                        ' quotes are doubled to keep the literal closed; without a code the
                        ' reduced class number is matched exactly.
                        glbSQL = glbSQL & " AND Classificacao.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto1.Value = 1 Then ' Classificacao Bens
                    glbSQL = glbSQL + " INNER JOIN Classificacao_Bens ON "
                    glbSQL = glbSQL + " Produto.cdClasseReduzido = Classificacao_Bens.cdClasseReduzido "
                    glbSQL = glbSQL + " WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Bens.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                    End If
                ElseIf chkTipoProduto2.Value = 1 Then ' Classificacao Obras
                    glbSQL = glbSQL + " INNER JOIN Classificacao_Obras ON "
                    glbSQL = glbSQL + " Produto.cdClasseReduzido = Classificacao_Obras.cdClasseReduzido "
                    glbSQL = glbSQL + " WHERE Movimento.cdOperacao IN (1, 2, 3, 10, 11) "
                    If locCdClassificacao <> "" Then
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClassificacao LIKE '" & Replace(supTiraMascara(locCdClassificacao, glbErro), "'", "''") & "*'"
                    Else
                        glbSQL = glbSQL & " AND Classificacao_Obras.cdClasseReduzido = " & CLng(mskcdClasseReduzido.Text)
                    End If
                End If


            End If

            If mskcdLocalReduzido.Text <> "" Then
                If loccdLocalizacao <> "" Then
                    ' This literal is delimited by double quotes, so embedded double quotes are
                    ' doubled instead of single ones.
                    glbSQL = glbSQL + " AND Localizacao.cdLocalizacao LIKE " & Chr(34) & Replace(supTiraMascara(loccdLocalizacao, glbErro), Chr(34), Chr(34) & Chr(34)) & "*" & Chr(34)
                Else
                    glbSQL = glbSQL + " AND Localizacao.cdLocalReduzido = " & CLng(mskcdLocalReduzido.Text)
                End If
            End If

            If mskdtInicial.Text <> "" Then
                ' Dates are written as #mm/dd/yyyy# literals whatever the locale; both bounds are
                ' inclusive.
                glbSQL = glbSQL & " AND Movimento.dtMovimento >= #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskdtFinal.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.dtMovimento <= #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy", 0, 0) & "#"
            End If

            If mskcdAlmoxarifado.Text <> "" Then
                glbSQL = glbSQL & " AND Movimento.cdAlmoxarifado = " & CLng(mskcdAlmoxarifado.Text)
            End If

            ' locSQL is reused as a buffer for the product-type condition, with " OR " placed only
            ' between terms.
            locSQL = ""

            If chkTipoProduto0.Value = 1 Then
                If locSQL <> "" Then locSQL = locSQL & " OR "
                locSQL = locSQL & " tpMaterial = 1 "
            End If

            If chkTipoProduto1.Value = 1 Then
                If locSQL <> "" Then locSQL = locSQL & " OR "
                locSQL = locSQL & " tpMaterial = 2 "
            End If

            If chkTipoProduto2.Value = 1 Then
                If locSQL <> "" Then locSQL = locSQL & " OR "
                locSQL = locSQL & " tpMaterial = 3 "
            End If

            ' The parentheses stop the ORs from binding to earlier ANDs; boxes 0 and 2 checked
            ' give AND ( tpMaterial = 1  OR  tpMaterial = 3 ).
            glbSQL = glbSQL & " AND (" & locSQL & ")"

            ' The organ restriction applies only when organ control is on and
            ' funUsuarioXOrgaoInRelatorioTotal returns False; the list text from
            ' funUsuarioXOrgaoSQLF2 is appended after IN.
            If glbInControlaUsuarioOrgao And Not funUsuarioXOrgaoInRelatorioTotal(-1) Then
                glbSQL = glbSQL & " AND Localizacao.cdLocalReduzido IN " & funUsuarioXOrgaoSQLF2("")
            End If

            ' Each GROUP BY lists every non-aggregated column of the matching select list.
            If Me.optSintetico.Value = True Then
                If Me.optAgrupaMaterial.Value = True Then
                    glbSQL = glbSQL + " GROUP BY Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial,"
                    glbSQL = glbSQL + "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdUnidadeMedida "

                    If Me.optMaterialNumerico.Value = True Then
                        glbSQL = glbSQL + "ORDER BY Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL + "ORDER BY Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If

                Else
                    glbSQL = glbSQL + " GROUP BY Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                    glbSQL = glbSQL + " Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida "
                    glbSQL = glbSQL + " ORDER BY Localizacao.cdLocalizacao DESC"

                    If Me.optMaterialNumerico.Value = True Then
                        glbSQL = glbSQL + ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL + ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If
                End If


            Else

                If Me.optAgrupaMaterial.Value = True Then

                    glbSQL = glbSQL + " GROUP BY Movimento.cdAlmoxarifado, Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, "
                    glbSQL = glbSQL + "Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, Produto.cdUnidadeMedida "
                    ' Ordering by the un-negated net value ascending puts the largest outflow
                    ' first: Valor 30 sorts as -30, ahead of Valor 10 at -10.
                    glbSQL = glbSQL & "ORDER BY (SUM((Movimento.qtdeEntrada * Movimento.vlCustoItem) - (Movimento.qtdeSaida * Movimento.vlCustoItem))/" & locqtMeses & " )  "

                Else

                    glbSQL = glbSQL + " GROUP BY Movimento.cdAlmoxarifado, Localizacao.cdLocalizacao, Localizacao.dsLocalizacao, "
                    glbSQL = glbSQL + "Produto.tpMaterial, Produto.cdMaterial, Produto.daMaterial, Produto.cdUnidadeMedida "
                    ' When grouped by requisitioner, rows come ordered by warehouse then location,
                    ' both descending, before the material keys.
                    glbSQL = glbSQL + "ORDER BY Movimento.cdAlmoxarifado DESC, Localizacao.cdLocalizacao DESC"

                    If Me.optMaterialNumerico.Value = True Then
                        glbSQL = glbSQL + ", Produto.tpMaterial, Produto.cdMaterial DESC, Produto.daMaterial DESC"
                    Else
                        glbSQL = glbSQL + ", Produto.tpMaterial, Produto.daMaterial DESC, Produto.cdMaterial DESC"
                    End If

                End If

            End If

            ' If the recordset cannot be created the method returns without building any report.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, regRelatorio) Then
                Exit Sub
            End If

            ' strTipoRelatorio follows the grouping option, not parTipoRelatorio.
            If Me.optAgrupaMaterial.Value = True Then
                strTipoRelatorio = "MATERIAL"
            Else
                strTipoRelatorio = "REQUISITANTE"
            End If

            ' The synthetic option goes to MontaRelatorioConsumoMaterial and the analytic one to
            ' MontaCurvaABCMaterialAlmox, each receiving the open recordset and the grouping type.
            If Me.optSintetico.Value = True Then
                MontaRelatorioConsumoMaterial(regRelatorio, strTipoRelatorio)
            Else
                MontaCurvaABCMaterialAlmox(regRelatorio, strTipoRelatorio)
            End If

        Catch Except As Exception
            ' Any exception, including failed CLng conversions of the mask fields, is shown as a
            ' critical message translated from Err.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

End Class
