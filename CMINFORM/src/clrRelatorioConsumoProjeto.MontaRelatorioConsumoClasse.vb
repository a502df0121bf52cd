' Builds and prints one consumption report section from a recordset, grouping rows either by
' project or by material classification. Each row becomes a detail line. Whenever the group key
' changes, a subtotal line for the finished group is added first. In MATERIAL mode the per-level
' totals in wValorTotProjeto also produce subtotals for every higher classification level that has
' just closed. Lines are accumulated in wOutVarTexto from index 3 upward, the grand total goes
' into index 1 after the loop, and the array is then printed from its last index down to 0. The
' globals glbMascClasse, glbRelatorioCancelado and glbSaltouPagina steer masking, cancellation and
' header reprinting.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports SUControls

Imports [AS].Comum
Imports CM.Comum


Partial Public Class clrRelatorioConsumoProjeto
	Inherits SULibrary.SUControlador



    ''' <summary>
    ''' snpParametro must already be ordered so that rows with equal keys are adjacent, because a
    ''' subtotal is emitted on every key change and a key that reappears later starts a second
    ''' group. Grouping compares parAgrupa only with "MATERIAL" and the header compares it with
    ''' "PROJETO", so any other value groups by project but gets the classification header.
    ''' </summary>
    Public Sub MontaRelatorioConsumoClasse(ByVal snpParametro As VBLibrary.DAORecordset, ByVal parAgrupa As String, ByVal parDia As String)
        'Parametro:
        '   snpParametro    -> Recordset de processo (tabela CM200)
        '   parAgrupa       -> Indica se esta agrupando informacoes por PROJETO ou MATERIAL
        '   parDia          -> Indica dia de Consumo

        Dim i As Short
        Dim k As Integer
        Dim wMascClassifProjeto As Short
        Dim wCurrMascClassifProjeto As Short
        Dim wProjeto As String = ""
        Dim wProjetoAnt As String = ""
        Dim wCurrProjeto As String = ""
        Dim wCurrProjetoAnt As String = ""
        Dim wPrimeiro As String = ""
        Dim wValorCurrProjeto As String = ""
        ' Running total of the current project group in PROJETO mode, restarted at each key
        ' change.
        Dim wValorProjeto As Decimal
        ' Indexed by classification level; slot i sums the rows seen since level i was last
        ' subtotalled, and slot 0 is never accumulated.
        Dim wValorTotProjeto() As Decimal
        Dim wValorTotal As Decimal
        ' Output lines in build order: slot 1 receives the grand total, and slots from 3 up
        ' receive subtotal and detail lines.
        Dim wOutVarTexto() As typString
        Dim xHeader As String = ""
        Dim xDsProjeto As New VB6FixedString(30)
        Dim wDsMaterial As New VB6FixedString(30)
        Dim xAux As String = ""

        Try


            'extrai mascara do projeto
            glbSQL = supTiraMascara(glbMascClasse, wMascClassifProjeto)

            ' The level count that the call above leaves in wMascClassifProjeto sizes one total
            ' per level, and the loop starts every slot at zero.
            ReDim wValorTotProjeto(wMascClassifProjeto)
            For i = 0 To wMascClassifProjeto
                wValorTotProjeto(i) = 0
            Next i

            snpParametro.MoveFirst()

            ' Starting at 2 makes the first built line land in slot 3, which keeps slot 1 free for
            ' the grand total.
            k = 2
            ReDim wOutVarTexto(k)

            ' Suppresses the subtotal that would otherwise be emitted for the empty group before
            ' the first row.
            wPrimeiro = "S"
            While snpParametro.EOF = False And Not glbRelatorioCancelado

                If parAgrupa = "MATERIAL" Then
                    ' In MATERIAL mode the key is the classification code with the mask applied,
                    ' so supRetornaNNiveisMascara can later cut it to fewer levels.
                    wProjeto = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse)
                Else
                    wProjeto = snpParametro("cdProjeto").Value
                End If

                If parAgrupa = "MATERIAL" Then
                    'extrai mascara da classificacao
                    glbSQL = supTiraMascara(wProjeto, wMascClassifProjeto)
                End If

                ' For a repeated key, only PROJETO mode adds here; MATERIAL totals are added for
                ' every row further down.
                If wProjeto = wProjetoAnt Then
                    If parAgrupa <> "MATERIAL" Then
                        ' Values are negated and rounded to two decimals through Format6 "0.00",
                        ' and the text is converted back to Decimal under Option Strict Off; for
                        ' example, a Valor of -150.5 adds 150.50.
                        wValorProjeto = wValorProjeto + Format6(snpParametro("Valor").Value * -1, "0.00")
                    End If
                Else
                    'Não imprime na primeira vez para evitar uma linha em branco.
                    If wPrimeiro = "S" Then
                        If parAgrupa <> "MATERIAL" Then
                            wValorProjeto = Format6(snpParametro("Valor").Value * -1, "0.00")
                        End If
                        wPrimeiro = "N"
                    Else
                        ' The level count is recomputed from the previous code, so the leaf
                        ' subtotal reads the slot for that code's depth and not the new row's
                        ' depth.
                        If parAgrupa = "MATERIAL" Then
                            'extrai mascara da classificacao
                            glbSQL = supTiraMascara(wProjetoAnt, wMascClassifProjeto)
                            wValorCurrProjeto = Format6(wValorTotProjeto(wMascClassifProjeto), "#,##0.00")
                            ' If the thousands-separated text exceeds 16 characters, it is
                            ' reformatted without separators so that it fits the 17-wide column at
                            ' 111; for example, 1,234,567,890,123.45 (20 characters) becomes
                            ' 1234567890123.45 (16 characters).
                            If Len6(wValorCurrProjeto) > 16 Then
                                wValorCurrProjeto = Format6(wValorTotProjeto(wMascClassifProjeto), "0.00")
                            End If
                        Else
                            wValorCurrProjeto = Format6(wValorProjeto, "#,##0.00")
                            If Len6(wValorCurrProjeto) > 16 Then
                                wValorCurrProjeto = Format6(wValorProjeto, "0.00")
                            End If
                        End If
                        ' Each new line grows the array by one with ReDim Preserve and starts as
                        ' 136 spaces, the width into which supMontaLinha places fields.
                        k = k + 1
                        ReDim Preserve wOutVarTexto(k)
                        wOutVarTexto(k).Texto = Space(136)
                        ' The description lookup depends on the product-type checkboxes:
                        ' chkTipoProduto0 uses funProcuradsClassificacao, otherwise
                        ' chkTipoProduto1 uses the Bens lookup, and otherwise the Obras lookup is
                        ' used; each lookup receives the unmasked code.
                        If parAgrupa = "MATERIAL" Then
                            If chkTipoProduto0.Value = CheckState.Checked Then
                                wDsMaterial.Value = wProjetoAnt & " - " & funProcuradsClassificacao(supTiraMascara(wProjetoAnt, glbErro))
                            Else
                                If chkTipoProduto1.Value = CheckState.Checked Then
                                    wDsMaterial.Value = wProjetoAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(wProjetoAnt, glbErro))
                                Else
                                    wDsMaterial.Value = wProjetoAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(wProjetoAnt, glbErro))
                                End If
                            End If
                            supMontaLinha(wOutVarTexto(k).Texto, wDsMaterial.Value, 32)
                        Else
                            xDsProjeto.Value = wProjetoAnt & " - " & funProcuraDsProjeto(wProjetoAnt)
                            supMontaLinha(wOutVarTexto(k).Texto, xDsProjeto.Value, 32)
                        End If
                        supMontaLinha(wOutVarTexto(k).Texto, wValorCurrProjeto, 17, "D", 111)
                        ' The working copies are truncated level by level below, so wProjeto and
                        ' wProjetoAnt keep their full codes.
                        If parAgrupa = "MATERIAL" Then
                            wCurrProjeto = wProjeto
                            wCurrProjetoAnt = wProjetoAnt

                            'extrai mascara da classificacao
                            glbSQL = supTiraMascara(wProjeto, wMascClassifProjeto)

                            'extrai mascara da classificacao
                            glbSQL = supTiraMascara(wProjetoAnt, wCurrMascClassifProjeto)

                            'Gera valor total da classificacao sintetica caso mascara da classificacao current (anterior) seja diferente da 
                            'mascara do projeto atual. Isto é devido a forma como a classificação foi cadastrada.
                            For i = (IIf(wMascClassifProjeto = wCurrMascClassifProjeto, wMascClassifProjeto, wCurrMascClassifProjeto)) To UBound(wValorTotProjeto)
                                ' Both IIf branches yield the previous code's level, so this
                                ' clears that leaf total, which was printed just above, and every
                                ' deeper slot.
                                wValorTotProjeto(i) = 0
                            Next i

                            ' Worked example: going from "1.2.3" to "1.4.1", at i = 2 the prefixes
                            ' "1.2" and "1.4" differ, so a "1.2" subtotal is emitted; at i = 1
                            ' both prefixes are "1", so no line is emitted.
                            For i = IIf(wMascClassifProjeto = wCurrMascClassifProjeto, wMascClassifProjeto, wCurrMascClassifProjeto) - 1 To 1 Step -1

                                wCurrProjeto = supRetornaNNiveisMascara(wCurrProjeto, i)

                                wCurrProjetoAnt = supRetornaNNiveisMascara(wCurrProjetoAnt, i)
                                ' Once the prefixes match at a level, every shallower level
                                ' matches too, so only the levels that have actually closed get a
                                ' line.
                                If wCurrProjeto <> wCurrProjetoAnt Then

                                    wValorCurrProjeto = Format6(wValorTotProjeto(i), "#,##0.00")
                                    If Len6(wValorCurrProjeto) > 16 Then
                                        wValorCurrProjeto = Format6(wValorTotProjeto(i), "0.00")
                                    End If
                                    k = k + 1
                                    ReDim Preserve wOutVarTexto(k)
                                    wOutVarTexto(k).Texto = Space(136)
                                    If parAgrupa = "MATERIAL" Then
                                        If chkTipoProduto0.Value = CheckState.Checked Then
                                            wDsMaterial.Value = wCurrProjetoAnt & " - " & funProcuradsClassificacao(supTiraMascara(wCurrProjetoAnt, glbErro))
                                        Else
                                            If chkTipoProduto1.Value = CheckState.Checked Then
                                                wDsMaterial.Value = wCurrProjetoAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(wCurrProjetoAnt, glbErro))
                                            Else
                                                wDsMaterial.Value = wCurrProjetoAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(wCurrProjetoAnt, glbErro))
                                            End If
                                        End If
                                        supMontaLinha(wOutVarTexto(k).Texto, wDsMaterial.Value, 32)
                                    Else
                                        xDsProjeto.Value = wCurrProjetoAnt & " - " & funProcuraDsProjeto(wCurrProjetoAnt)
                                        supMontaLinha(wOutVarTexto(k).Texto, xDsProjeto.Value, 32)
                                    End If
                                    supMontaLinha(wOutVarTexto(k).Texto, wValorCurrProjeto, 17, "D", 111)
                                    ' Resetting lets the next group at this level accumulate from
                                    ' zero.
                                    wValorTotProjeto(i) = 0
                                End If
                            Next i
                        Else
                            ' In PROJETO mode the old total has already been printed, so the total
                            ' restarts with the new row's value.
                            wValorProjeto = Format6(snpParametro("Valor").Value * -1, "0.00")
                        End If
                    End If
                    wProjetoAnt = wProjeto
                End If
                ' Every row gets a detail line after any subtotal it triggered, so in the array a
                ' subtotal sits just before the first detail line of the next group.
                wValorCurrProjeto = Format6(snpParametro("Valor").Value * -1, "#,##0.00")
                If Len6(wValorCurrProjeto) > 16 Then
                    wValorCurrProjeto = Format6(snpParametro("Valor").Value * -1, "0.00")
                End If
                k = k + 1
                ReDim Preserve wOutVarTexto(k)
                wOutVarTexto(k).Texto = Space(136)
                ' The detail line shows the other dimension (project in MATERIAL mode,
                ' classification in PROJETO mode), cut to 32 characters at column 10.
                If parAgrupa = "MATERIAL" Then
                    xDsProjeto.Value = snpParametro("cdProjeto").Value & " - " & funProcuraDsProjeto(snpParametro("cdProjeto").Value)
                    supMontaLinha(wOutVarTexto(k).Texto, Microsoft.VisualBasic.Left(xDsProjeto.Value, 32), 32, "E", 10)
                Else
                    wDsMaterial.Value = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse) & " - " & snpParametro("dsClassificacao").Value
                    supMontaLinha(wOutVarTexto(k).Texto, Microsoft.VisualBasic.Left(wDsMaterial.Value, 32), 32, "E", 10)
                End If
                supMontaLinha(wOutVarTexto(k).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)
                supMontaLinha(wOutVarTexto(k).Texto, Format6(snpParametro("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(tpMATERIAL)), 15, "D", 48)
                supMontaLinha(wOutVarTexto(k).Texto, Format6(snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(tpMATERIAL)), 16, "D", 63)
                ' The REPRIMIDO column is requested minus delivered; for example, 10 requested and
                ' 7 delivered gives 3.
                supMontaLinha(wOutVarTexto(k).Texto, Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(tpMATERIAL)), 16, "D", 79)
                supMontaLinha(wOutVarTexto(k).Texto, Format6(snpParametro("qtdeDevolvida").Value, glbMascaraQtdeMaterial.Mascara(tpMATERIAL)), 16, "D", 95)
                supMontaLinha(wOutVarTexto(k).Texto, wValorCurrProjeto, 17, "D", 111)

                ' The grand total adds the same negated, two-decimal value as the group totals.
                wValorTotal = wValorTotal + Format6(snpParametro("Valor").Value * -1, "0.00")

                ' Only after any closing subtotals is the row's value added to every level from 1
                ' to its own depth; for a three-level code, slots 1, 2 and 3 grow, so slot 2 sums
                ' all rows sharing the first two levels.
                If parAgrupa = "MATERIAL" Then

                    'extrai mascara da classificacao
                    glbSQL = supTiraMascara(wProjeto, wMascClassifProjeto)

                    'Gera valor total da classificacao sintetica caso mascara da classificacao deste projeto seja diferente da 
                    'mascara do projeto das classes sinteticas do material. Isto é devido a forma como a classificação foi cadastrada.
                    For i = 1 To wMascClassifProjeto
                        ' The subtotals add values rounded to two decimals, as wValorTotal does.
                        wValorTotProjeto(i) = CDec(wValorTotProjeto(i)) + Format6(snpParametro("Valor").Value * -1, "0.00")
                    Next i

                End If


                ' Moving to the next row happens even when the key changed, since the changing row
                ' was already handled as the first row of its group.
                snpParametro.MoveNext()

            End While

            ' No later row can close the last group, so it is closed here; wMascClassifProjeto
            ' still holds the last row's depth from inside the loop.
            If parAgrupa = "MATERIAL" Then
                wValorCurrProjeto = Format6(wValorTotProjeto(wMascClassifProjeto), "#,##0.00")
                If Len6(wValorCurrProjeto) > 16 Then
                    wValorCurrProjeto = Format6(wValorTotProjeto(wMascClassifProjeto), "0.00")
                End If
            Else
                wValorCurrProjeto = Format6(wValorProjeto, "#,##0.00")
                If Len6(wValorCurrProjeto) > 16 Then
                    wValorCurrProjeto = Format6(wValorProjeto, "0.00")
                End If
            End If
            k = k + 1
            ReDim Preserve wOutVarTexto(k)
            wOutVarTexto(k).Texto = Space(136)
            If parAgrupa = "MATERIAL" Then
                If chkTipoProduto0.Value = CheckState.Checked Then
                    wDsMaterial.Value = wProjetoAnt & " - " & funProcuradsClassificacao(supTiraMascara(wProjetoAnt, glbErro))
                Else
                    If chkTipoProduto1.Value = CheckState.Checked Then
                        wDsMaterial.Value = wProjetoAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(wProjetoAnt, glbErro))
                    Else
                        wDsMaterial.Value = wProjetoAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(wProjetoAnt, glbErro))
                    End If
                End If

                supMontaLinha(wOutVarTexto(k).Texto, wDsMaterial.Value, 32)
            Else
                xDsProjeto.Value = wProjetoAnt & " - " & funProcuraDsProjeto(wProjetoAnt)
                supMontaLinha(wOutVarTexto(k).Texto, xDsProjeto.Value, 32)
            End If
            supMontaLinha(wOutVarTexto(k).Texto, wValorCurrProjeto, 17, "D", 111)

            If parAgrupa = "MATERIAL" Then

                ' Every higher level of the last code is closed unconditionally, with wProjetoAnt
                ' cut step by step, for example "1.2.3" to "1.2" to "1".
                For i = wMascClassifProjeto - 1 To 1 Step -1

                    If glbRelatorioCancelado Then Exit For

                    wProjetoAnt = supRetornaNNiveisMascara(wProjetoAnt, i)

                    If parAgrupa = "MATERIAL" Then
                        wValorCurrProjeto = Format6(wValorTotProjeto(i), "#,##0.00")
                        If Len6(wValorCurrProjeto) > 16 Then
                            wValorCurrProjeto = Format6(wValorTotProjeto(i), "0.00")
                        End If
                    Else
                        wValorCurrProjeto = Format6(wValorProjeto, "#,##0.00")
                        If Len6(wValorCurrProjeto) > 16 Then
                            wValorCurrProjeto = Format6(wValorProjeto, "0.00")
                        End If
                    End If
                    k = k + 1
                    ReDim Preserve wOutVarTexto(k)
                    wOutVarTexto(k).Texto = Space(136)
                    If parAgrupa = "MATERIAL" Then
                        If chkTipoProduto0.Value = CheckState.Checked Then
                            wDsMaterial.Value = wProjetoAnt & " - " & funProcuradsClassificacao(supTiraMascara(wProjetoAnt, glbErro))
                        Else
                            If chkTipoProduto1.Value = CheckState.Checked Then
                                wDsMaterial.Value = wProjetoAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(wProjetoAnt, glbErro))
                            Else
                                wDsMaterial.Value = wProjetoAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(wProjetoAnt, glbErro))
                            End If
                        End If
                        supMontaLinha(wOutVarTexto(k).Texto, wDsMaterial.Value, 32)
                    Else
                        xDsProjeto.Value = wProjetoAnt & " - " & funProcuraDsProjeto(wProjetoAnt)
                        supMontaLinha(wOutVarTexto(k).Texto, xDsProjeto.Value, 32)
                    End If
                    supMontaLinha(wOutVarTexto(k).Texto, wValorCurrProjeto, 17, "D", 111)

                Next i

            End If

            wValorCurrProjeto = Format6(wValorTotal, "#,##0.00")
            If Len6(wValorCurrProjeto) > 16 Then
                wValorCurrProjeto = Format6(wValorTotal, "0.00")
            End If

            ' The grand total goes into the reserved slot 1, and its label includes parDia only
            ' when chkQuebraDia is checked.
            wOutVarTexto(1).Texto = Space(136)
            If chkQuebraDia.Value = CheckState.Checked Then
                supMontaLinha(wOutVarTexto(1).Texto, "TOTAL GERAL DO DIA " & parDia, 32)
            Else
                supMontaLinha(wOutVarTexto(1).Texto, "TOTAL GERAL", 32)
            End If

            supMontaLinha(wOutVarTexto(1).Texto, wValorCurrProjeto, 17, "D", 111)

            ' Printing runs from the last slot down to 0, so lines come out in reverse of build
            ' order and the grand total in slot 1 comes out near the end; this method never fills
            ' slots 0 and 2.
            For k = UBound(wOutVarTexto) To 0 Step -1

                If glbRelatorioCancelado Then Exit For

                If parAgrupa = "PROJETO" Then
                    xHeader = "AGRUPADO POR PROJETO/CLASSIFICAÇÃO"
                    xAux = " PROJETO/CLASSIFICAÇÃO                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                Else
                    xHeader = "AGRUPADO POR CLASSIFICAÇÃO/PROJETO"
                    xAux = " CLASSIFICAÇÃO/PROJETO                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                End If

                ' optTipoValores1 only adds a suffix to the header text; the values printed are
                ' those read from the recordset.
                If optTipoValores1.Value = True Then
                    xHeader = xHeader & " - VALORES MÉDIOS DO PERÍODO"
                End If
                ' The header, a blank line and the column titles are printed before a line only
                ' when glbSaltouPagina is set.
                If glbSaltouPagina Then
                    supImprimeLinha(xHeader, "<N>")
                    supImprimeLinha("", "")
                    supImprimeLinha(xAux, "<N>")
                End If
                supImprimeLinha(wOutVarTexto(k).Texto)

            Next k

        Catch e As Exception

            ' On any exception a translated critical message is shown, the remaining lines are not
            ' printed, and the method returns normally.
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

        End Try

    End Sub

End Class
