' Turns a recordset of requisition rows into a fixed-width printed report, grouped by
' classification code when parAgrupa is "MATERIAL" and by project code otherwise. A subtotal is
' produced whenever the group key or cdAlmoxarifado changes, followed by a total per
' cdAlmoxarifado and a grand total. Lines are first collected in the typLinha array and only
' printed at the end, walking the array from its highest index down to 0. Because of that walk,
' each subtotal and warehouse heading, appended after the rows it covers, comes out above them.
' Index 1 and the slot held in intTotalLinhas are reserved early and filled once their totals are
' known. A break is detected only by comparing each row with the one before it, so rows of one
' group must be adjacent to be summed together.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary.modSULIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modCMUG
Imports [AS].Comum.modXLIB
Imports SULibrary.modSUPRINT
Imports CM.Comum

Partial Public Class clrRelatorioConsumoProjeto
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' snpParametro supplies cdAlmoxarifado, cdUnidadeGestora, cdClassificacao, dsClassificacao,
    ''' cdProjeto, cdUnidadeMedida, the three quantity columns and Valor for each row. parDia is
    ''' only used in the grand-total caption when chkQuebraDia is checked.
    ''' </summary>
    Public Sub MontaRelatorioConsumoClasseAlmox(ByVal snpParametro As VBLibrary.DAORecordset, ByVal parAgrupa As String, ByVal parDia As String)

        Dim intNiveis As Short
        Dim intCont As Short
        Dim intContD As Integer
        Dim intNivelFimT As Short
        Dim strProjeto As String = ""
        Dim strProjetoD As String = ""
        Dim strProjetoF As String = ""
        Dim strProjetoI As String = ""
        Dim strTotal As String = ""
        ' Running total of the current project group; it is only kept up to date when parAgrupa is
        ' not "MATERIAL".
        Dim vntValorTotalAgrupador As Decimal
        ' Running total of the current warehouse, written into the reserved intTotalLinhas slot
        ' each time the warehouse changes and once more at the end.
        Dim vntValorTotalTotalAlmox As Decimal
        ' Report lines in build order; they are printed back to front, so higher indices appear
        ' first on paper.
        Dim typLinha() As Global.CM.Comum.typString
        Dim strCabecalho As String = ""
        Dim strPresencaTotal As String = ""
        Dim dblTotalDia As Decimal
        Dim intTotalLinhas As Integer
        Dim strValorTotal As String = ""
        ' Fixed-length buffers hold descriptions to 30 characters before they are placed on a
        ' line.
        Dim strDsProjeto As New VB6FixedString(30)
        Dim strDsClassificacao As New VB6FixedString(30)
        Dim intAlmoxarifado As Short
        Dim intUnidadeGestora As Integer


        Try
            ' Called for the level count it leaves in intNiveis, while glbSQL just receives the
            ' returned text; that count sizes dblTotalNivel, which holds one running total per
            ' classification level, with index 0 never summed.
            glbSQL = supTiraMascara(glbMascClasse, intNiveis)
            Dim dblTotalNivel(0 To intNiveis) As Decimal
            For intCont = 0 To intNiveis
                dblTotalNivel(intCont) = 0
            Next
            ' The first row seeds intAlmoxarifado and intUnidadeGestora below, so it is not taken
            ' for a warehouse change.
            snpParametro.MoveFirst()
            intContD = 2
            ReDim typLinha(intContD)
            strPresencaTotal = "S"
            ' Index trace: typLinha starts as 0..2 and grows to 0..5, and intContD ends at 5 as
            ' the last used index. Slot 4 is reserved for the first warehouse total, with blanks
            ' at 3 and 5, and index 1 later gets the grand total.
            ReDim Preserve typLinha(VB6ArrayMethods.UBound6(typLinha, 1) + 3)
            intTotalLinhas = intContD + 2
            typLinha(intContD + 1).Texto = " "
            typLinha(intContD + 2).Texto = " "
            typLinha(intContD + 3).Texto = " "
            intContD = intContD + 3
            intAlmoxarifado = snpParametro("cdAlmoxarifado").Value
            ' A null cdUnidadeGestora is stored as -1, which leaves out the Unidade Gestora line
            ' of the warehouse heading.
            If Not IsNull(snpParametro("cdUnidadeGestora")) Then
                intUnidadeGestora = snpParametro("cdUnidadeGestora").Value
            Else
                intUnidadeGestora = -1
            End If
            vntValorTotalTotalAlmox = 0
            ' Each pass may first close the previous group and warehouse, then it always appends a
            ' detail line for the current row and adds its value to the day and level totals.
            Do While Not snpParametro.EOF
                ' Cancelling stops reading rows, but the closing steps after the loop still run;
                ' the print loop checks the same flag.
                If glbRelatorioCancelado Then
                    Exit Do
                End If
                'Definição da Variável de agrupamento (vbQuebra)

                If parAgrupa = "MATERIAL" Then
                    ' In MATERIAL mode the key is the classification code with glbMascClasse
                    ' applied, so its levels can be compared later; otherwise it is the raw
                    ' project code.
                    strProjeto = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse)
                Else
                    strProjeto = snpParametro("cdProjeto").Value
                End If

                If parAgrupa = "MATERIAL" Then
                    ' Sets intNiveis to the level count of the current classification.
                    glbSQL = supTiraMascara(strProjeto, intNiveis)
                End If
                'Tratamento da quebra de Projeto/classificação
                If strProjeto = strProjetoD And intAlmoxarifado = snpParametro("cdAlmoxarifado").Value Then
                    ' Same key and same warehouse: only the sign-flipped value is added to the
                    ' running totals, and no subtotal line is written.
                    If parAgrupa <> "MATERIAL" Then
                        ' Format6 with "0.00" rounds to two decimals, and Option Strict Off turns
                        ' the text back into Decimal, so sums use the value as printed; a Valor of
                        ' -12.3456 adds 12.35.
                        vntValorTotalAgrupador = vntValorTotalAgrupador + VB6Methods.Format6((snpParametro("Valor").Value * -1), "0.00", 0, 0)
                    End If
                    vntValorTotalTotalAlmox = vntValorTotalTotalAlmox + VB6Methods.Format6((snpParametro("Valor").Value * -1), "0.00", 0, 0)
                Else
                    ' The first row only seeds the totals, because there is no previous group to
                    ' close; strProjetoD stays empty until it is set below.
                    If strPresencaTotal = "S" Then
                        If parAgrupa <> "MATERIAL" Then
                            vntValorTotalAgrupador = VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                        End If
                        vntValorTotalTotalAlmox = VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                        strPresencaTotal = "N"
                    Else
                        If parAgrupa = "MATERIAL" Then
                            ' Recomputes intNiveis for the group being closed, whose deepest-level
                            ' total, dblTotalNivel(intNiveis), is its subtotal.
                            glbSQL = supTiraMascara(strProjetoD, intNiveis)
                            strValorTotal = VB6Methods.Format6(dblTotalNivel(intNiveis), "#,##0.00", 0, 0)
                            ' An amount wider than 16 characters with thousands separators is
                            ' reformatted without them to fit the 17-wide value field; every
                            ' amount below repeats this pattern.
                            If VB6Methods.Len6(strValorTotal) > 16 Then
                                strValorTotal = VB6Methods.Format6(dblTotalNivel(intNiveis), "0.00", 0, 0)
                            End If
                        Else
                            strValorTotal = VB6Methods.Format6(vntValorTotalAgrupador, "#,##0.00", 0, 0)
                            If VB6Methods.Len6(strValorTotal) > 16 Then
                                strValorTotal = VB6Methods.Format6(vntValorTotalAgrupador, "0.00", 0, 0)
                            End If
                        End If
                        ' Appends the subtotal line of the group that just ended; intContD always
                        ' names the last filled slot.
                        intContD = intContD + 1
                        ReDim Preserve typLinha(VB6ArrayMethods.UBound6(typLinha, 1) + 1)
                        typLinha(intContD).Texto = Space(136)
                        If parAgrupa = "MATERIAL" Then
                            ' The description lookup follows the checked product-type box:
                            ' chkTipoProduto0 first, then chkTipoProduto1, otherwise the third
                            ' lookup.
                            If chkTipoProduto0.Value = 1 Then
                                strDsClassificacao.Value = strProjetoD & " - " & funProcuradsClassificacao(supTiraMascara(strProjetoD, glbErro))
                            ElseIf chkTipoProduto1.Value = 1 Then
                                strDsClassificacao.Value = strProjetoD & " - " & funProcuradsClassificacaoBens(supTiraMascara(strProjetoD, glbErro))
                            Else
                                strDsClassificacao.Value = strProjetoD & " - " & funProcuradsClassificacaoObras(supTiraMascara(strProjetoD, glbErro))
                            End If
                            supMontaLinha(typLinha(intContD).Texto, strDsClassificacao.Value, 30, "E", 2)
                        Else
                            strDsProjeto.Value = strProjetoD & " - " & funProcuraDsProjeto(strProjetoD)
                            supMontaLinha(typLinha(intContD).Texto, strDsProjeto.Value, 30, "E", 2)
                        End If

                        ' Every amount in the report goes into the same 17-wide field at 111, so
                        ' the value column lines up.
                        supMontaLinha(typLinha(intContD).Texto, strValorTotal, 17, "D", 111)
                        'VERIFICA AS QUEBRAS INTERMEDIÁRIAS COM RELAÇÃO AO PROJETO
                        If parAgrupa = "MATERIAL" Then
                            If strProjeto <> strProjetoD Or intAlmoxarifado <> snpParametro("cdAlmoxarifado").Value Then
                                strProjetoF = strProjeto
                                strProjetoI = strProjetoD

                                ' intNiveis becomes the new key's level count and intNivelFimT the
                                ' old key's; both branches of the If in the loop bounds then yield
                                ' intNivelFimT.
                                glbSQL = supTiraMascara(strProjeto, intNiveis)
                                glbSQL = supTiraMascara(strProjetoD, intNivelFimT)
                                ' Clears the totals from the old key's deepest level upward, since
                                ' that level's subtotal has just been printed.
                                For intCont = If(intNiveis = intNivelFimT, intNiveis, intNivelFimT) To VB6ArrayMethods.UBound6(dblTotalNivel, 1)
                                    dblTotalNivel(intCont) = 0
                                Next
                                ' Walks the shallower levels from the old key's deepest level
                                ' minus one down to 1. For a three-level old key the loop visits
                                ' 2, then 1. If the two values returned by
                                ' supRetornaNNiveisMascara match at level 1 but differ at level 2,
                                ' only the level-2 subtotal prints, and level 1 keeps
                                ' accumulating.
                                For intCont = If(intNiveis = intNivelFimT, intNiveis, intNivelFimT) - 1 To 1 Step -1
                                    If glbRelatorioCancelado Then
                                        Exit For
                                    End If
                                    strProjetoF = supRetornaNNiveisMascara(strProjetoF, intCont)
                                    strProjetoI = supRetornaNNiveisMascara(strProjetoI, intCont)

                                    'TRATAMENTO PARA IMPRIMIR O SUBTOTAL (INTERMEDIÁRIOS)
                                    If strProjetoF <> strProjetoI Or intAlmoxarifado <> snpParametro("cdAlmoxarifado").Value Then

                                        ' A warehouse change forces every intermediate subtotal to
                                        ' print, even where the codes still agree.
                                        strValorTotal = VB6Methods.Format6(dblTotalNivel(intCont), "#,##0.00", 0, 0)
                                        If VB6Methods.Len6(strValorTotal) > 16 Then
                                            strValorTotal = VB6Methods.Format6(dblTotalNivel(intCont), "0.00", 0, 0)
                                        End If
                                        intContD = intContD + 1
                                        ReDim Preserve typLinha(VB6ArrayMethods.UBound6(typLinha, 1) + 1)
                                        typLinha(intContD).Texto = Space(136)

                                        If parAgrupa = "MATERIAL" Then
                                            If chkTipoProduto0.Value = 1 Then
                                                strDsClassificacao.Value = strProjetoI & " - " & funProcuradsClassificacao(supTiraMascara(strProjetoI, glbErro))
                                            ElseIf chkTipoProduto1.Value = 1 Then
                                                strDsClassificacao.Value = strProjetoI & " - " & funProcuradsClassificacaoBens(supTiraMascara(strProjetoI, glbErro))
                                            Else
                                                strDsClassificacao.Value = strProjetoI & " - " & funProcuradsClassificacaoObras(supTiraMascara(strProjetoI, glbErro))
                                            End If
                                            supMontaLinha(typLinha(intContD).Texto, strDsClassificacao.Value, 30, "E", 2)
                                        Else
                                            strDsProjeto.Value = strProjetoI & " - " & funProcuraDsProjeto(strProjetoI)
                                            supMontaLinha(typLinha(intContD).Texto, strDsProjeto.Value, 30, "E", 2)
                                        End If

                                        supMontaLinha(typLinha(intContD).Texto, strValorTotal, 17, "D", 111)
                                        ' Zeroed once printed, so the next group at this level
                                        ' starts from nothing.
                                        dblTotalNivel(intCont) = 0
                                    End If

                                Next intCont
                            End If
                        Else
                            ' Project mode restarts the group total with the current row's value,
                            ' because this row opens the new group.
                            vntValorTotalAgrupador = VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                        End If
                        If intAlmoxarifado <> snpParametro("cdAlmoxarifado").Value Then
                            ' Five lines are added: blank, warehouse heading, an optional Unidade
                            ' Gestora line, blank and a Chr(12) form feed. Printed in reverse, the
                            ' form feed comes out first, followed by the heading, and then the
                            ' previous warehouse's rows.
                            ReDim Preserve typLinha(VB6ArrayMethods.UBound6(typLinha, 1) + 5)
                            typLinha(intContD + 1).Texto = " "

                            ' intAlmoxarifado still holds the previous row's warehouse here, so
                            ' the heading names the warehouse being closed.
                            typLinha(intContD + 2).Texto = "Almoxarifado: " & intAlmoxarifado & " -  " & funProcuraDsAlmoxarifado(intAlmoxarifado)

                            If intUnidadeGestora >= 0 Then
                                typLinha(intContD + 3).Texto = "Unidade Gestora: " & VB6Methods.Format6(intUnidadeGestora, "0000", 0, 0) & " - " & FunRetornaDsUnidadeGestora(intUnidadeGestora)
                            End If

                            typLinha(intContD + 4).Texto = " "
                            typLinha(intContD + 5).Texto = CStr(VB6VariantMethods.Chr6(12S))
                            intContD = intContD + 5

                            strValorTotal = VB6Methods.Format6(vntValorTotalTotalAlmox, "#,##0.00", 0, 0)

                            If VB6Methods.Len6(strValorTotal) > 16 Then
                                strValorTotal = VB6Methods.Format6(vntValorTotalTotalAlmox, "0.00", 0, 0)
                            End If

                            ' Fills the slot reserved for this warehouse; its index is below the
                            ' warehouse's rows, so it prints after them.
                            typLinha(intTotalLinhas).Texto = Space(136)
                            supMontaLinha(typLinha(intTotalLinhas).Texto, "TOTAL Almoxarifado " & intAlmoxarifado & " -  " & funProcuraDsAlmoxarifado(intAlmoxarifado), 60, "E", 2)
                            supMontaLinha(typLinha(intTotalLinhas).Texto, strValorTotal, 17, "D", 111)

                            ' Three blanks, with the middle one reserved in intTotalLinhas as the
                            ' next warehouse's total slot.
                            ReDim Preserve typLinha(VB6ArrayMethods.UBound6(typLinha, 1) + 3)
                            typLinha(intContD + 1).Texto = " "
                            typLinha(intContD + 2).Texto = " "
                            typLinha(intContD + 3).Texto = " "
                            intTotalLinhas = intContD + 2
                            intContD = intContD + 3
                            ' Restarts the warehouse total with the current row, the first row of
                            ' the new warehouse.
                            vntValorTotalTotalAlmox = VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                        Else
                            ' Key changed within the same warehouse: the row still counts toward
                            ' the warehouse total.
                            vntValorTotalTotalAlmox = vntValorTotalTotalAlmox + VB6Methods.Format6((snpParametro("Valor").Value * -1), "0.00", 0, 0)
                        End If
                    End If
                    ' Keeps this row's key, warehouse and Unidade Gestora as the state the next
                    ' row is compared against and that headings and subtotals print.
                    strProjetoD = strProjeto
                    intAlmoxarifado = snpParametro("cdAlmoxarifado").Value
                    If Not IsNull(snpParametro("cdUnidadeGestora")) Then
                        intUnidadeGestora = snpParametro("cdUnidadeGestora").Value
                    Else
                        intUnidadeGestora = -1
                    End If
                End If

                ' Detail line for the current row, added whether or not a break happened above.
                strValorTotal = VB6Methods.Format6(snpParametro("Valor").Value * -1, "#,##0.00", 0, 0)

                If VB6Methods.Len6(strValorTotal) > 16 Then
                    strValorTotal = VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00", 0, 0)
                End If
                intContD = intContD + 1
                ReDim Preserve typLinha(VB6ArrayMethods.UBound6(typLinha, 1) + 1)
                typLinha(intContD).Texto = Space(136)
                If parAgrupa = "MATERIAL" Then

                    strDsProjeto.Value = snpParametro("cdProjeto").Value & " - " & funProcuraDsProjeto(snpParametro("cdProjeto").Value)
                    ' The second column shows the other dimension: the project under a
                    ' classification group, or the classification under a project group. It is cut
                    ' to 30 characters and placed at 10, indented from the group lines at 2.
                    supMontaLinha(typLinha(intContD).Texto, VB.Left(strDsProjeto.Value, 30), 30, "E", 10)

                Else
                    strDsClassificacao.Value = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse) & " - " & snpParametro("dsClassificacao").Value
                    supMontaLinha(typLinha(intContD).Texto, VB.Left(strDsClassificacao.Value, 30), 30, "E", 10)
                End If

                supMontaLinha(typLinha(intContD).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 41)

                supMontaLinha(typLinha(intContD).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quant), 0, 0), 15, "D", 48)
                supMontaLinha(typLinha(intContD).Texto, VB6Methods.Format6(snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quant), 0, 0), 16, "D", 63)
                ' The fourth figure is the requested quantity minus the delivered quantity.
                supMontaLinha(typLinha(intContD).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quant), 0, 0), 16, "D", 79)
                supMontaLinha(typLinha(intContD).Texto, VB6Methods.Format6(snpParametro("qtdeDevolvida").Value, glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.Quant), 0, 0), 16, "D", 95)
                supMontaLinha(typLinha(intContD).Texto, strValorTotal, 17, "D", 111)
                ' Grand total for the whole run, later printed at index 1.
                dblTotalDia = dblTotalDia + VB6Methods.Format6((snpParametro("Valor").Value * -1), "0.00", 0, 0)
                ' strProjetoD now equals the current key, so intNiveis is its level count. The
                ' value is added to every level from 1 to intNiveis; for example, a three-level
                ' code adds to levels 1, 2 and 3. Level totals are only printed in MATERIAL mode.
                glbSQL = supTiraMascara(strProjetoD, intNiveis)
                For intCont = 1 To intNiveis
                    dblTotalNivel(intCont) = dblTotalNivel(intCont) + VB6Methods.Format6((snpParametro("Valor").Value * -1), "0.00", 0, 0)
                Next intCont
                snpParametro.MoveNext()
            Loop

            'AO FINAL TRATAMENTO PARA IMPRIMIR O SUBTOTAL (ULTIMO)

            If parAgrupa = "MATERIAL" Then
                ' After the last row, the final group is closed unconditionally; intNiveis still
                ' holds the last key's level count from the loop.
                strValorTotal = VB6Methods.Format6(dblTotalNivel(intNiveis), "#,##0.00", 0, 0)
                If VB6Methods.Len6(strValorTotal) > 16 Then
                    strValorTotal = VB6Methods.Format6(dblTotalNivel(intNiveis), "0.00", 0, 0)
                End If
            Else
                strValorTotal = VB6Methods.Format6(vntValorTotalAgrupador, "#,##0.00", 0, 0)
                If VB6Methods.Len6(strValorTotal) > 16 Then
                    strValorTotal = VB6Methods.Format6(vntValorTotalAgrupador, "0.00", 0, 0)
                End If
            End If

            ' Appended the same way as the subtotal lines inside the loop.
            intContD = intContD + 1
            ReDim Preserve typLinha(VB6ArrayMethods.UBound6(typLinha, 1) + 1)
            typLinha(intContD).Texto = Space(136)

            If parAgrupa = "MATERIAL" Then
                If chkTipoProduto0.Value = 1 Then
                    strDsClassificacao.Value = strProjetoD & " - " & funProcuradsClassificacao(supTiraMascara(strProjetoD, glbErro))
                ElseIf chkTipoProduto1.Value = 1 Then
                    strDsClassificacao.Value = strProjetoD & " - " & funProcuradsClassificacaoBens(supTiraMascara(strProjetoD, glbErro))
                Else
                    strDsClassificacao.Value = strProjetoD & " - " & funProcuradsClassificacaoObras(supTiraMascara(strProjetoD, glbErro))
                End If
                supMontaLinha(typLinha(intContD).Texto, strDsClassificacao.Value, 30, "E", 2)
            Else
                strDsProjeto.Value = strProjetoD & " - " & funProcuraDsProjeto(strProjetoD)
                supMontaLinha(typLinha(intContD).Texto, strDsProjeto.Value, 30, "E", 2)
            End If

            supMontaLinha(typLinha(intContD).Texto, strValorTotal, 17, "D", 111)

            If parAgrupa = "MATERIAL" Then
                ' Every shallower level is printed here without comparison, because no later row
                ' remains to share its prefix.
                For intCont = intNiveis - 1 To 1 Step -1
                    If glbRelatorioCancelado Then
                        Exit For
                    End If
                    ' strProjetoD is overwritten level by level, so each subtotal line carries the
                    ' code at that depth.
                    strProjetoD = supRetornaNNiveisMascara(strProjetoD, intCont)
                    If parAgrupa = "MATERIAL" Then
                        strValorTotal = VB6Methods.Format6(dblTotalNivel(intCont), "#,##0.00", 0, 0)
                        If VB6Methods.Len6(strValorTotal) > 16 Then
                            strValorTotal = VB6Methods.Format6(dblTotalNivel(intCont), "0.00", 0, 0)
                        End If
                    Else
                        strValorTotal = VB6Methods.Format6(vntValorTotalAgrupador, "#,##0.00", 0, 0)
                        If VB6Methods.Len6(strValorTotal) > 16 Then
                            strValorTotal = VB6Methods.Format6(vntValorTotalAgrupador, "0.00", 0, 0)
                        End If
                    End If
                    intContD = intContD + 1
                    ReDim Preserve typLinha(VB6ArrayMethods.UBound6(typLinha, 1) + 1)
                    typLinha(intContD).Texto = Space(136)
                    If parAgrupa = "MATERIAL" Then
                        If chkTipoProduto0.Value = 1 Then
                            strDsClassificacao.Value = strProjetoD & " - " & funProcuradsClassificacao(supTiraMascara(strProjetoD, glbErro))
                        ElseIf chkTipoProduto1.Value = 1 Then
                            strDsClassificacao.Value = strProjetoD & " - " & funProcuradsClassificacaoBens(supTiraMascara(strProjetoD, glbErro))
                        Else
                            strDsClassificacao.Value = strProjetoD & " - " & funProcuradsClassificacaoObras(supTiraMascara(strProjetoD, glbErro))
                        End If
                        supMontaLinha(typLinha(intContD).Texto, strDsClassificacao.Value, 30, "E", 2)
                    Else
                        strDsProjeto.Value = strProjetoD & " - " & funProcuraDsProjeto(strProjetoD)
                        supMontaLinha(typLinha(intContD).Texto, strDsProjeto.Value, 30, "E", 2)
                    End If
                    supMontaLinha(typLinha(intContD).Texto, strValorTotal, 17, "D", 111)
                Next intCont
            End If
            'Imprime totais do almoxarifado
            ReDim Preserve typLinha(VB6ArrayMethods.UBound6(typLinha, 1) + 4)
            ' Closing heading of the last warehouse: four lines, with no form feed after them.
            typLinha(intContD + 1).Texto = " "
            typLinha(intContD + 2).Texto = "Almoxarifado: " & intAlmoxarifado & " -  " & funProcuraDsAlmoxarifado(intAlmoxarifado)
            If intUnidadeGestora >= 0 Then
                typLinha(intContD + 3).Texto = "Unidade Gestora: " & VB6Methods.Format6(intUnidadeGestora, "0000", 0, 0) & " - " & FunRetornaDsUnidadeGestora(intUnidadeGestora)
            End If
            typLinha(intContD + 4).Texto = " "
            intContD = intContD + 4
            ' Covers every row since the last warehouse change, including the final one.
            strValorTotal = VB6Methods.Format6(vntValorTotalTotalAlmox, "#,##0.00", 0, 0)
            If VB6Methods.Len6(strValorTotal) > 16 Then
                strValorTotal = VB6Methods.Format6(vntValorTotalTotalAlmox, "0.00", 0, 0)
            End If
            ' Fills the last reserved total slot, which prints after that warehouse's rows.
            typLinha(intTotalLinhas).Texto = Space(136)
            supMontaLinha(typLinha(intTotalLinhas).Texto, "TOTAL Almoxarifado " & intAlmoxarifado & " -  " & funProcuraDsAlmoxarifado(intAlmoxarifado), 60, "E", 2)
            supMontaLinha(typLinha(intTotalLinhas).Texto, strValorTotal, 17, "D", 111)

            'TOTAL GERAL DO DIA
            strValorTotal = VB6Methods.Format6(dblTotalDia, "#,##0.00", 0, 0)
            ' Index 1 was reserved at the start; printed back to front, it comes out among the
            ' last lines.
            If VB6Methods.Len6(strValorTotal) > 16 Then
                strValorTotal = VB6Methods.Format6(dblTotalDia, "0.00", 0, 0)
            End If
            typLinha(1).Texto = Space(136)
            ' With chkQuebraDia checked, the caption is TOTAL GERAL DO DIA followed by the parDia
            ' text.
            If chkQuebraDia.Value = 1 Then
                supMontaLinha(typLinha(1).Texto, "TOTAL GERAL DO DIA " & parDia, 29, "E", 2)
                supMontaLinha(typLinha(1).Texto, strValorTotal, 17, "D", 111)
            Else
                supMontaLinha(typLinha(1).Texto, "TOTAL GERAL", 11, "E", 2)
                supMontaLinha(typLinha(1).Texto, strValorTotal, 17, "D", 111)
            End If

            ' Prints from the highest index down to 0, so lines appended later appear earlier on
            ' paper, which puts headings and subtotals above their rows.
            For intContD = VB6ArrayMethods.UBound6(typLinha, 1) To 0 Step -1

                If glbRelatorioCancelado Then
                    Exit For
                End If

                'TITULO DO CABEÇALHO SECUNDÁRIO
                If parAgrupa = "PROJETO" Then
                    ' The project-first title is used only when parAgrupa is exactly "PROJETO";
                    ' any other value, MATERIAL included, gets the classification-first header,
                    ' while the grouping above only tests for "MATERIAL".
                    strTotal = "AGRUPADO POR PROJETO/CLASSIFICAÇÃO"
                    strCabecalho = " PROJETO/CLASSIFICAÇÃO                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                Else
                    strTotal = "AGRUPADO POR CLASSIFICAÇÃO/PROJETO"
                    strCabecalho = " CLASSIFICAÇÃO/PROJETO                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                End If

                ' optTipoValores1 adds a note that the values are period averages.
                If optTipoValores1.Value = True Then
                    strTotal = strTotal & " - VALORES MÉDIOS DO PERÍODO"
                End If

                ' The title, a blank line and the column header are sent before the current line
                ' whenever glbSaltouPagina is set.
                If glbSaltouPagina Then
                    supImprimeLinha(strTotal, "<N>")
                    supImprimeLinha("", "")
                    supImprimeLinha(strCabecalho, "<N>")
                End If

                supImprimeLinha(typLinha(intContD).Texto, "")
            Next

        Catch ex As Exception
            ' Any exception is shown as a translated error message in a critical message box;
            ' lines not yet printed are dropped.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
End Class
