' Builds and prints a consumption report grouped by material classification. It reads the rows of
' snpParametro in order and collects each 136-character output line in stTit. Consecutive rows
' with the same masked classification and material are summed into one material line. A change of
' classification emits total lines for each mask level whose code changed, taken from the
' per-level sums kept in iTotal, and every row also gets its own detail line. Breaks are detected
' only against the previous row, so rows of one classification and material must be adjacent to be
' summed together. After the last row the pending totals and a grand total are stored, and the
' array is printed from its last slot back to the first.
Partial Public Class clrRelatorioConsumo
    Inherits SULibrary.SUControlador


    ''' <summary>
    ''' Exceptions are shown in a translated message box rather than raised. The cancel flag is
    ''' checked before each row and before each printed line; cancelling while rows are still being
    ''' read leaves the report unprinted.
    ''' </summary>
    Public Sub MontaRelatorioConsumoClasseMat(snpParametro As VBLibrary.DAORecordset, parAgrupa As String)
        ' iMascara and iNiveis hold level counts of the mask, read back after the unmask calls
        ' below; iMascara is reassigned several times and always reflects the code most recently
        ' unmasked into it.
        Dim iIndice As Short, iNiveis As Short, iMascara As Short
        Dim tpClassificacaoAnt As String = "", DescricaoClassAnt As String = ""
        ' iTotal(k) is the running value of the current classification cut to k levels;
        ' dTotalGeral is the sum over all rows.
        Dim iTotal() As Decimal, dTotalGeral As Decimal
        ' stTit collects every output line in build order, and iCont is the index of the last slot
        ' filled.
        Dim stTit() As Global.CM.Comum.typString, iCont As Short, cdMaterialAnt As Integer
        ' TipoSubTotalizacao stays "S" until the first row has started a material subtotal, then
        ' becomes "N" for the rest of the run.
        Dim TipoQuebraAnt As String = "", TipoQuebra As String = "", TipoSubTotalizacao As String = "S"
        Dim TxCabTit1 As String = "", TxCabTit2 As String = ""
        Dim DescTipoQuebraAnt As New VBLibrary.VB6FixedString(30), DescTipoQuebra As New VBLibrary.VB6FixedString(30)

        ' Despite its name, ValorUnitario is only the value of whichever line is being built: a
        ' row value, a material sum or a level total.
        Dim ValorUnitario As Decimal, SubTotalValorUnitario As Decimal
        Dim TotalQuantidadeRequisitada As Decimal, _
            TotalQuantidadeEntregue As Decimal, _
            TotalQuantidadeDevolvida As Decimal
        Try

            ' Unmasking the class mask itself yields the deepest level count, which sizes iTotal
            ' so that every level of any classification has a slot.
            SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara([AS].Comum.modXLIB.glbMascClasse, iMascara)
            ' Index 0 is sized but never accumulated below; level sums use indexes 1 to iMascara.
            ReDim iTotal(iMascara)
            For iIndice = 0 To iMascara
                iTotal(iIndice) = 0
            Next iIndice

            snpParametro.MoveFirst()

            ' Slots 0 to 2 are reserved before any line is added; slot 1 later receives the grand
            ' total, and the first appended line lands in slot 3.
            iCont = 2
            ReDim stTit(iCont)

            TipoSubTotalizacao = "S"
            ' Seeding the previous material from the first row lets the comparison at the break
            ' test use a real material code from the start.
            cdMaterialAnt = snpParametro.Item("cdMaterial").Value
            SubTotalValorUnitario = 0

            While Not snpParametro.EOF

                If SULibrary.modSUPRINT.glbRelatorioCancelado Then
                    Exit Sub
                End If

                ' The masked classification code of the row is the break key compared with
                ' TipoQuebraAnt.
                TipoQuebra = SULibrary.modSULIB.supEditaMascara(snpParametro.Item("cdClassificacao").Value, [AS].Comum.modXLIB.glbMascClasse)
                SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(TipoQuebra, iMascara)

                ' Same classification and same material: the row only adds to the pending material
                ' line and no line is emitted yet.
                If TipoQuebra = TipoQuebraAnt And cdMaterialAnt = snpParametro.Item("cdMaterial").Value Then

                    ' The value is negated and rounded to two decimals through a format string, so
                    ' a Valor of -25.40 adds 25.40.
                    SubTotalValorUnitario += VBLibrary.VB6Methods.Format6(snpParametro.Item("Valor").Value * (-1), "0.00", 0, 0)
                    TotalQuantidadeRequisitada += CDec(snpParametro.Item("qtdeRequisitada").Value)
                    TotalQuantidadeEntregue += CDec(snpParametro.Item("qtdeEntregue").Value)
                    TotalQuantidadeDevolvida += CDec(snpParametro.Item("qtdeDevolvida").Value)

                Else

                    ' Only the very first row takes this path, because TipoQuebraAnt is still
                    ' empty and there is no earlier material to close.
                    If TipoSubTotalizacao = "S" Then

                        SubTotalValorUnitario = VBLibrary.VB6Methods.Format6(snpParametro.Item("Valor").Value * (-1), "0.00", 0, 0)
                        TotalQuantidadeRequisitada = snpParametro.Item("qtdeRequisitada").Value
                        TotalQuantidadeEntregue = snpParametro.Item("qtdeEntregue").Value
                        TotalQuantidadeDevolvida = snpParametro.Item("qtdeDevolvida").Value
                        TipoSubTotalizacao = "N"

                    Else

                        ' A break closes the previous material, whose line is built from the sums
                        ' gathered so far.
                        ValorUnitario = SubTotalValorUnitario

                        iCont += 1
                        ' Each iCont increment is paired with growing the array by one slot, which
                        ' keeps iCont equal to the upper bound.
                        ReDim Preserve stTit(0 To VBLibrary.VB6ArrayMethods.UBound6(stTit, 1) + 1)
                        stTit(iCont).Texto = Space(136)
                        ' The material code is padded to six digits and joined with its product
                        ' description, then cut to 50 characters.
                        SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, Mid(VBLibrary.VB6Methods.Format6(cdMaterialAnt, "000000", 0, 0) & " - " & [AS].Comum.modXLIB.funProcuraDaProduto(cdMaterialAnt, 0, 0), 1, 50), 50, "E", 8)
                        SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(TotalQuantidadeRequisitada, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 15, "D", 48)
                        SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(TotalQuantidadeEntregue, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 63)
                        ' Requested minus delivered fills the column headed REPRIMIDO in the
                        ' printed heading.
                        SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(TotalQuantidadeRequisitada - TotalQuantidadeEntregue, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 79)
                        SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(TotalQuantidadeDevolvida, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 95)
                        SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(ValorUnitario, "#,##0.00", 0, 0), 17, "D", 111)

                        ' The classification also changed, so the deepest level of the old
                        ' classification is closed before the new subtotal starts.
                        If TipoQuebra <> TipoQuebraAnt Then

                            ' iMascara is reset to the level count of the old classification so
                            ' that its own deepest total is read, not that of the new one.
                            SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, iMascara)

                            ValorUnitario = iTotal(iMascara)

                            iCont += 1
                            ReDim Preserve stTit(0 To VBLibrary.VB6ArrayMethods.UBound6(stTit, 1) + 1)
                            stTit(iCont).Texto = Space(136)

                            ' The checked product-type option picks the description lookup; when
                            ' neither option 0 nor option 1 is checked, the third lookup is used.
                            If chkTipoProduto0.Value = 1 Then
                                DescTipoQuebra.Value = TipoQuebraAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacao(SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, modRotinas.glbErro))

                            ElseIf chkTipoProduto1.Value = 1 Then
                                DescTipoQuebra.Value = TipoQuebraAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoBens(SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, modRotinas.glbErro))
                            Else
                                DescTipoQuebra.Value = TipoQuebraAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoObras(SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, modRotinas.glbErro))
                            End If
                            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, DescTipoQuebra.Value, 32, "E", 2)
                            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(ValorUnitario, "#,##0.00", 0, 0), 17, "D", 111)

                        End If

                        ' The current row starts the new material subtotal, replacing the sums
                        ' just printed.
                        SubTotalValorUnitario = VBLibrary.VB6Methods.Format6(snpParametro.Item("Valor").Value * (-1), "0.00", 0, 0)
                        TotalQuantidadeRequisitada = snpParametro.Item("qtdeRequisitada").Value
                        TotalQuantidadeEntregue = snpParametro.Item("qtdeEntregue").Value
                        TotalQuantidadeDevolvida = snpParametro.Item("qtdeDevolvida").Value

                        If TipoQuebra <> TipoQuebraAnt Then

                            tpClassificacaoAnt = TipoQuebra
                            DescricaoClassAnt = TipoQuebraAnt
                            ' The clearing and the upward walk below both start from the level
                            ' count of the old classification.
                            SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, iNiveis)
                            ' Clearing the deepest level and every slot beyond it makes the new
                            ' classification's sums start at zero.
                            For iIndice = If(iMascara = iNiveis, iMascara, iNiveis) To VBLibrary.VB6ArrayMethods.UBound6(iTotal, 1)
                                iTotal(iIndice) = 0
                            Next iIndice

                            ' Walks upward through the parent levels. For example, with three
                            ' levels, if old and new codes differ from level 2 on, level 2 gets a
                            ' total line and is zeroed, while level 1 keeps accumulating.
                            For iIndice = If(iMascara = iNiveis, iMascara, iNiveis) - 1 To 1 Step -1

                                tpClassificacaoAnt = SULibrary.modSULIB.supRetornaNNiveisMascara(tpClassificacaoAnt, iIndice)
                                DescricaoClassAnt = SULibrary.modSULIB.supRetornaNNiveisMascara(DescricaoClassAnt, iIndice)

                                ' A parent level is closed only when the two codes, cut to this
                                ' level, no longer match.
                                If tpClassificacaoAnt <> DescricaoClassAnt Then
                                    ValorUnitario = iTotal(iIndice)
                                    iCont += 1
                                    ReDim Preserve stTit(0 To VBLibrary.VB6ArrayMethods.UBound6(stTit, 1) + 1)
                                    stTit(iCont).Texto = Space(136)

                                    If chkTipoProduto0.Value = 1 Then
                                        DescTipoQuebra.Value = DescricaoClassAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacao(SULibrary.modSULIB.supTiraMascara(DescricaoClassAnt, modRotinas.glbErro))

                                    ElseIf chkTipoProduto1.Value = 1 Then
                                        DescTipoQuebra.Value = DescricaoClassAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoBens(SULibrary.modSULIB.supTiraMascara(DescricaoClassAnt, modRotinas.glbErro))
                                    Else
                                        DescTipoQuebra.Value = DescricaoClassAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoObras(SULibrary.modSULIB.supTiraMascara(DescricaoClassAnt, modRotinas.glbErro))
                                    End If
                                    SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, DescTipoQuebra.Value, 32, "E", 2)
                                    SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(ValorUnitario, "#,##0.00", 0, 0), 17, "D", 111)
                                    ' Zeroing the closed level lets the next parent at this level
                                    ' start its own sum.
                                    iTotal(iIndice) = 0
                                End If

                            Next iIndice

                        End If
                    End If

                    ' Updated after the break handling so that every comparison above still sees
                    ' the previous classification.
                    TipoQuebraAnt = TipoQuebra

                End If

                ' The detail line shows the negated value without the two-decimal rounding applied
                ' to the sums.
                ValorUnitario = snpParametro.Item("Valor").Value * (-1)

                ' When the lot option is checked, MontaDetalheLote is called with the array and
                ' index before the row's own detail line is added.
                If chkLote.Value = 1 Then
                    MontaDetalheLote(stTit, iCont, _
                                   snpParametro.Item("cdMaterial").Value, _
                                   snpParametro.Item("cdAlmoxarifado").Value, _
                                   snpParametro.Item("cdLocalReduzido").Value)
                End If

                iCont += 1
                ReDim Preserve stTit(0 To VBLibrary.VB6ArrayMethods.UBound6(stTit, 1) + 1)
                stTit(iCont).Texto = Space(136)
                ' The location code is masked and joined with its description, then cut to 32
                ' characters when placed on the line.
                DescTipoQuebraAnt.Value = SULibrary.modSULIB.supEditaMascara(snpParametro.Item("cdLocalizacao").Value, [AS].Comum.modXLIB.glbMascLocal) & " - " & snpParametro.Item("dsLocalizacao").Value
                SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, Left(DescTipoQuebraAnt.Value, 32), 32, "E", 10)
                SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, [AS].Comum.modPROCURA.funProcuraSgUnidadeMedida(snpParametro.Item("cdUnidadeMedida").Value), 4, "E", 41)
                SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(snpParametro.Item("qtdeRequisitada").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 15, "D", 48)
                SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(snpParametro.Item("qtdeEntregue").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 63)
                SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(snpParametro.Item("qtdeRequisitada").Value - snpParametro.Item("qtdeEntregue").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 79)
                SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(snpParametro.Item("qtdeDevolvida").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 95)
                SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(ValorUnitario, "#,##0.00", 0, 0), 17, "D", 111)

                ' The grand total is rounded to two decimals after each row is added.
                dTotalGeral += snpParametro.Item("Valor").Value * (-1)
                dTotalGeral = VBLibrary.VB6Methods.Format6(dTotalGeral, "0.00", 0, 0)

                ' iMascara becomes the level count of the current classification, so the value is
                ' added only to the levels that code has: a three-level code adds to iTotal(1)
                ' through iTotal(3).
                SULibrary.modSULIB.glbSQL = SULibrary.modSULIB.supTiraMascara(TipoQuebra, iMascara)
                For iIndice = 1 To iMascara
                    iTotal(iIndice) += VBLibrary.VB6Methods.Format6(snpParametro.Item("Valor").Value * (-1), "0.00", 0, 0)
                Next iIndice

                ' Remembered after the detail line so that the next row's break test compares
                ' against this material.
                cdMaterialAnt = snpParametro.Item("cdMaterial").Value

                snpParametro.MoveNext()

            End While

            ' After the last row nothing has closed the final material, so its line is built here
            ' from the pending sums.
            ValorUnitario = SubTotalValorUnitario

            iCont += 1
            ReDim Preserve stTit(0 To VBLibrary.VB6ArrayMethods.UBound6(stTit, 1) + 1)
            stTit(iCont).Texto = Space(136)
            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, Mid(VBLibrary.VB6Methods.Format6(cdMaterialAnt, "000000", 0, 0) & " - " & [AS].Comum.modXLIB.funProcuraDaProduto(cdMaterialAnt, 0, 0), 1, 50), 50, "E", 8)
            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(TotalQuantidadeRequisitada, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 15, "D", 48)
            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(TotalQuantidadeEntregue, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 63)
            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(TotalQuantidadeRequisitada - TotalQuantidadeEntregue, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 79)
            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(TotalQuantidadeDevolvida, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0), 16, "D", 95)
            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(ValorUnitario, "#,##0.00", 0, 0), 17, "D", 111)

            ' iMascara still holds the level count of the last row's classification, set in the
            ' loop, so this reads the final classification's deepest total.
            ValorUnitario = iTotal(iMascara)

            iCont += 1
            ReDim Preserve stTit(0 To VBLibrary.VB6ArrayMethods.UBound6(stTit, 1) + 1)
            stTit(iCont).Texto = Space(136)

            If chkTipoProduto0.Value = 1 Then
                DescTipoQuebra.Value = TipoQuebraAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacao(SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, modRotinas.glbErro))

            ElseIf chkTipoProduto1.Value = 1 Then
                DescTipoQuebra.Value = TipoQuebraAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoBens(SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, modRotinas.glbErro))
            Else
                DescTipoQuebra.Value = TipoQuebraAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoObras(SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, modRotinas.glbErro))
            End If
            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, DescTipoQuebra.Value, 32, "E", 2)
            SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(ValorUnitario, "#,##0.00", 0, 0), 17, "D", 111)

            ' At the end every parent level is still open, so each one gets a total line without
            ' any comparison.
            For iIndice = iMascara - 1 To 1 Step -1

                ValorUnitario = iTotal(iIndice)

                ' Each pass cuts the code further, from iMascara-1 levels down to one.
                TipoQuebraAnt = SULibrary.modSULIB.supRetornaNNiveisMascara(TipoQuebraAnt, iIndice)

                iCont += 1
                ReDim Preserve stTit(0 To VBLibrary.VB6ArrayMethods.UBound6(stTit, 1) + 1)
                stTit(iCont).Texto = Space(136)

                If chkTipoProduto0.Value = 1 Then
                    DescTipoQuebra.Value = TipoQuebraAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacao(SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, modRotinas.glbErro))

                ElseIf chkTipoProduto1.Value = 1 Then
                    DescTipoQuebra.Value = TipoQuebraAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoBens(SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, modRotinas.glbErro))
                Else
                    DescTipoQuebra.Value = TipoQuebraAnt & " - " & [AS].Comum.modPROCURA.funProcuradsClassificacaoObras(SULibrary.modSULIB.supTiraMascara(TipoQuebraAnt, modRotinas.glbErro))
                End If
                SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, DescTipoQuebra.Value, 32, "E", 2)
                SULibrary.modSUPRINT.supMontaLinha(stTit(iCont).Texto, VBLibrary.VB6Methods.Format6(ValorUnitario, "#,##0.00", 0, 0), 17, "D", 111)

            Next iIndice

            ValorUnitario = dTotalGeral
            ' The grand total goes into reserved slot 1, which prints after all appended lines
            ' because printing runs backwards.
            stTit(1).Texto = Space(136)
            SULibrary.modSUPRINT.supMontaLinha(stTit(1).Texto, "TOTAL GERAL", 32, "E", 2)
            SULibrary.modSUPRINT.supMontaLinha(stTit(1).Texto, VBLibrary.VB6Methods.Format6(ValorUnitario, "#,##0.00", 0, 0), 17, "D", 111)

            ' Printing runs from the last slot down to 0. A material or classification total line,
            ' appended after its detail rows, therefore prints above them, and the lines added
            ' after the loop open the report.
            For iCont = VBLibrary.VB6ArrayMethods.UBound6(stTit, 1) To 0 Step -1

                If SULibrary.modSUPRINT.glbRelatorioCancelado Then
                    Exit For
                End If

                ' Both heading texts are rebuilt on every line, so the averages suffix depends
                ' only on the option's current state.
                TxCabTit1 = "AGRUPADO POR CLASSIFICAÇÃO/REQUISITANTE"
                TxCabTit2 = " CLASSIFICAÇÃO/MATERIAL/REQUISITANTE    UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"

                If optTipoValores1.Value = True Then
                    TxCabTit1 = TxCabTit1 & " - VALORES MÉDIOS DO PERÍODO"
                End If

                ' The two heading lines and the blank line between them are repeated whenever the
                ' print module's page-skip flag is set.
                If SULibrary.modSUPRINT.glbSaltouPagina Then
                    SULibrary.modSUPRINT.supImprimeLinha(TxCabTit1, "<N>")
                    SULibrary.modSUPRINT.supImprimeLinha("", "")
                    SULibrary.modSUPRINT.supImprimeLinha(TxCabTit2, "<N>")
                End If

                SULibrary.modSUPRINT.supImprimeLinha(stTit(iCont).Texto, "")

            Next iCont

        Catch ex As Exception

            ' Err() is passed to the translation routine, so the message is built from the VB
            ' error state rather than from ex.
            SULibrary.modSULIB.supSMsgBox(SULibrary.modSULIB.supRetornaErroTraduzido(Err(), True), vbCritical)

        End Try

    End Sub

End Class
