' Builds and prints a consumption report for requisitioned material, grouped by warehouse and by a
' hierarchical key: the classification code when parAgrupa is "MATERIAL", otherwise the location
' code. The recordset is walked once, and detail rows are appended to an in-memory line array.
' Whenever the key or the warehouse changes, total rows are appended for each key level that
' closed. The array is then printed backwards, so each total appended after its detail rows
' appears above them, while warehouse totals and the grand total, stored in slots reserved
' earlier, print after the lines they sum. Rows of the same warehouse and key must be adjacent in
' the recordset, because groups are detected only by comparing each row with the previous one.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrRelatorioConsumo: Inherits SUControlador

    ''' <summary>
    ''' The recordset is rewound before use. Any parAgrupa other than "MATERIAL" groups by location,
    ''' while the caption text chooses on "REQUISITANTE". Any exception is caught and shown as a
    ''' translated message box rather than passed to the caller.
    ''' </summary>
    Sub MontaRelatorioConsumoClasseAlmox(ByVal snpParametro As DAORecordset, ByVal parAgrupa As String)

        Dim j As Short
        Dim i As Short
        ' Number of levels of the current key, filled by the second argument of supTiraMascara; it
        ' sizes coluna and bounds every level loop.
        Dim nivelClasse As Short
        Dim nivelClasseAnt As Short
        ' Index of the reserved blank slot that later receives the current warehouse's total.
        Dim nivelAux As Short
        Dim strChave As String = ""
        Dim strAnterior As String = ""
        Dim strAnoLocalizacao As Short
        Dim almoxAnterior As Short

        Dim strClasse As String = ""
        Dim strClasseAnt As String = ""
        Dim strDCSCClasse As String = ""
        ' coluna(i) is the running total of the open group at key level i; index 0 is never
        ' accumulated.
        Dim coluna() As Decimal
        Dim valcla As Decimal
        ' Running total of the warehouse currently being read; val_tot_geral sums all rows.
        Dim valcl_almox As Decimal
        Dim val_tot_geral As Decimal
        Dim vtypStringR() As typString
        Dim parAgrupaCaption As String = ""
        Dim parAgrupaLinha As String = ""

        ' Widths 43 and 40 match the column widths these texts are written into by supMontaLinha.
        Dim strLocalizacao As New VB6FixedString(43)
        Dim strClasseOutroNivel As New VB6FixedString(40)

        Try

            ' The level count of the mask itself sizes coluna, since it is the deepest level any
            ' key can reach.
            If parAgrupa = "MATERIAL" Then
                glbSQL = supTiraMascara(glbMascClasse, nivelClasse)
            Else
                glbSQL = supTiraMascara(glbMascLocal, nivelClasse)
            End If
            ReDim coluna(0 To nivelClasse)

            For i = 0 To nivelClasse
                coluna(i) = 0
            Next i
            snpParametro.MoveFirst()


            ' Slots 0 to 2 come first; slot 1 is filled last with the grand total and, with
            ' backward printing, prints next to last.
            j = 2
            ReDim vtypStringR(0 To j)
            ' "S" means no row has been read yet, so the first row opens a group without closing
            ' one.
            strDCSCClasse = "S"

            ' Three blank slots 3 to 5 follow, the middle one (nivelAux = 4) reserved for the
            ' first warehouse's total; j = 5 is then the last used index.
            ReDim Preserve vtypStringR(0 To VB6ArrayMethods.UBound6(vtypStringR, 1) + 3)

            nivelAux = j + 2
            vtypStringR(j + 1).Texto = " "
            vtypStringR(j + 2).Texto = " "
            vtypStringR(j + 3).Texto = " "

            j = j + 3
            almoxAnterior = snpParametro("cdAlmoxarifado").Value
            valcl_almox = 0
            Do While Not snpParametro.EOF

                If modSUPRINT.glbRelatorioCancelado = True Then Exit Sub

                If parAgrupa = "MATERIAL" Then
                    strChave = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse)
                    ' For classification keys the level count is recomputed from this row's key,
                    ' so keys shallower than the mask close and accumulate only their own levels.
                    glbSQL = supTiraMascara(strChave, nivelClasse)
                Else
                    strChave = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal)
                End If
                strAnoLocalizacao = snpParametro("dtAno").Value
                ' Same key and same warehouse as the previous row: the row joins the open group
                ' and only the warehouse total grows.
                If strChave = strAnterior And almoxAnterior = snpParametro("cdAlmoxarifado").Value Then
                    ' Values are negated and rounded through "0.00" before summing; a Valor of
                    ' -150.40 adds 150.40.
                    valcl_almox = valcl_almox + CType(VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00"), Double)
                Else
                    If strDCSCClasse = "S" Then
                        valcl_almox = CType(VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00"), Decimal)
                        strDCSCClasse = "N"
                    Else
                        ' Level count of the group being closed, so coluna(nivelClasse) is its
                        ' deepest-level total.
                        glbSQL = supTiraMascara(strAnterior, nivelClasse)
                        valcla = coluna(nivelClasse)

                        j = j + 1
                        ReDim Preserve vtypStringR(0 To VB6ArrayMethods.UBound6(vtypStringR, 1) + 1)

                        ' Each report row starts as 136 blanks, and fields are placed by width and
                        ' start column; the value field, 17 wide at column 116, ends at column
                        ' 132.
                        vtypStringR(j).Texto = Space(136)
                        If parAgrupa = "MATERIAL" Then

                            ' Which description lookup is used depends on the product-type
                            ' checkboxes: chkTipoProduto0, then chkTipoProduto1, otherwise the
                            ' third lookup.
                            If chkTipoProduto0.Value = 1 Then
                                strClasseOutroNivel.Value = strAnterior & " - " & funProcuradsClassificacao(supTiraMascara(strAnterior, glbErro))
                            ElseIf chkTipoProduto1.Value = 1 Then
                                strClasseOutroNivel.Value = strAnterior & " - " & funProcuradsClassificacaoBens(supTiraMascara(strAnterior, glbErro))
                            Else
                                strClasseOutroNivel.Value = strAnterior & " - " & funProcuradsClassificacaoObras(supTiraMascara(strAnterior, glbErro))
                            End If

                            supMontaLinha(vtypStringR(j).Texto, strClasseOutroNivel.Value, 40, "E", 2)
                        Else
                            strLocalizacao.Value = strAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(strAnterior, glbErro), strAnoLocalizacao)
                            supMontaLinha(vtypStringR(j).Texto, strLocalizacao.Value, 43, "E", 2)
                        End If
                        supMontaLinha(vtypStringR(j).Texto, VB6Methods.Format6(valcla, "#,##0.00"), 17, "D", 116)

                        strClasse = strChave
                        strClasseAnt = strAnterior
                        glbSQL = supTiraMascara(strClasseAnt, nivelClasseAnt)

                        ' Both branches of the If give the closed key's level count; that level
                        ' and every deeper one are cleared so the next group starts from zero.
                        For i = If(nivelClasse = nivelClasseAnt, nivelClasse, nivelClasseAnt) To VB6ArrayMethods.UBound6(coluna, 1)
                            coluna(i) = 0
                        Next i

                        ' Parent levels are walked from deepest to root, truncating both keys to i
                        ' levels. A level-i subtotal is written only when the prefixes differ or
                        ' the warehouse changed. For keys that share their first two of three
                        ' levels, nothing is written here, and levels 1 and 2 keep accumulating.
                        For i = If(nivelClasse = nivelClasseAnt, nivelClasse, nivelClasseAnt) - 1 To 1 Step -1
                            strClasse = supRetornaNNiveisMascara(strClasse, i)
                            strClasseAnt = supRetornaNNiveisMascara(strClasseAnt, i)
                            If strClasse <> strClasseAnt Or almoxAnterior <> snpParametro("cdAlmoxarifado").Value Then
                                valcla = coluna(i)

                                j = j + 1
                                ReDim Preserve vtypStringR(0 To VB6ArrayMethods.UBound6(vtypStringR, 1) + 1)

                                vtypStringR(j).Texto = Space(136)
                                If parAgrupa = "MATERIAL" Then

                                    If chkTipoProduto0.Value = 1 Then
                                        strClasseOutroNivel.Value = strClasseAnt & " - " & funProcuradsClassificacao(supTiraMascara(strClasseAnt, glbErro))
                                    ElseIf chkTipoProduto1.Value = 1 Then
                                        strClasseOutroNivel.Value = strClasseAnt & " - " & funProcuradsClassificacaoBens(supTiraMascara(strClasseAnt, glbErro))
                                    Else
                                        strClasseOutroNivel.Value = strClasseAnt & " - " & funProcuradsClassificacaoObras(supTiraMascara(strClasseAnt, glbErro))
                                    End If


                                    supMontaLinha(vtypStringR(j).Texto, strClasseOutroNivel.Value, 40, "E", 2)

                                Else

                                    strLocalizacao.Value = strClasseAnt & " - " & funProcuradsLocalizacao(supTiraMascara(strClasseAnt, glbErro), strAnoLocalizacao)
                                    supMontaLinha(vtypStringR(j).Texto, strLocalizacao.Value, 43, "E", 2)
                                End If
                                supMontaLinha(vtypStringR(j).Texto, VB6Methods.Format6(valcla, "#,##0.00"), 17, "D", 116)
                                coluna(i) = 0
                            End If
                        Next i

                        ' On a warehouse change, a blank, a header, a blank and a form feed (Chr
                        ' 12) are appended; printed backwards, the form feed comes first, so each
                        ' earlier warehouse starts a new page under its header.
                        If almoxAnterior <> snpParametro("cdAlmoxarifado").Value Then

                            ReDim Preserve vtypStringR(0 To VB6ArrayMethods.UBound6(vtypStringR, 1) + 4)

                            vtypStringR(j + 1).Texto = " "
                            vtypStringR(j + 2).Texto = "Almoxarifado: " & almoxAnterior & " -  " & funProcuraDsAlmoxarifado(almoxAnterior)
                            vtypStringR(j + 3).Texto = " "
                            vtypStringR(j + 4).Texto = VB6VariantMethods.Chr6(CShort(12))

                            j = j + 4

                            valcla = valcl_almox
                            ' The total goes into the slot reserved when this warehouse began, so
                            ' it prints after all of that warehouse's rows.
                            vtypStringR(nivelAux).Texto = Space(136)
                            supMontaLinha(vtypStringR(nivelAux).Texto, "TOTAL Almoxarifado " & almoxAnterior & " -  " & funProcuraDsAlmoxarifado(almoxAnterior), 60, "E", 2)
                            supMontaLinha(vtypStringR(nivelAux).Texto, VB.Right(VB6Methods.Format6(valcla, "#,##0.00"), 17), 17, "D", 116)

                            ' Three blanks are reserved for the next warehouse, the middle one
                            ' becoming its total slot.
                            ReDim Preserve vtypStringR(0 To VB6ArrayMethods.UBound6(vtypStringR, 1) + 3)

                            vtypStringR(j + 1).Texto = " "
                            vtypStringR(j + 2).Texto = " "
                            vtypStringR(j + 3).Texto = " "

                            nivelAux = j + 2
                            j = j + 3

                            ' This row opens the new warehouse, so its value restarts the
                            ' warehouse total.
                            valcl_almox = CType(VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00"), Decimal)

                        Else

                            ' New key but same warehouse: the row still counts toward the
                            ' warehouse total.
                            valcl_almox = valcl_almox + CType(VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00"), Double)

                        End If

                    End If

                    ' Runs for both the first row and a group change, so the next comparison is
                    ' made against this row.
                    strAnterior = strChave
                    almoxAnterior = snpParametro("cdAlmoxarifado").Value

                End If

                ' The displayed row value is negated but not passed through the "0.00" rounding.
                valcla = snpParametro("Valor").Value * -1

                j = j + 1
                ReDim Preserve vtypStringR(0 To VB6ArrayMethods.UBound6(vtypStringR, 1) + 1)

                vtypStringR(j).Texto = Space(136)

                If parAgrupa = "MATERIAL" Then
                    ' A classification-grouped detail row shows the location, and vice versa; the
                    ' text is cut to 40 minus the length of the raw code before placing.
                    strLocalizacao.Value = supEditaMascara(snpParametro("cdLocalizacao").Value, glbMascLocal) & " - " & snpParametro("dsLocalizacao").Value
                    supMontaLinha(vtypStringR(j).Texto, VB.Left(strLocalizacao.Value, 40 - VB6Methods.Len6(snpParametro("cdLocalizacao").Value)), 42, "E", 10)
                Else
                    strClasseOutroNivel.Value = supEditaMascara(snpParametro("cdClassificacao").Value, glbMascClasse) & " - " & snpParametro("dsClassificacao").Value
                    supMontaLinha(vtypStringR(j).Texto, VB.Left(strClasseOutroNivel.Value, 40 - VB6Methods.Len6(snpParametro("cdClassificacao").Value)), 40, "E", 10)
                End If

                ' Unit, then the requested, delivered, pending and returned quantities, in the
                ' quantity mask, at columns 47, 52, 68, 84 and 100.
                supMontaLinha(vtypStringR(j).Texto, funProcuraSgUnidadeMedida(snpParametro("cdUnidadeMedida").Value), 4, "E", 47)

                supMontaLinha(vtypStringR(j).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QTDE_PRODUTO)), 15, "D", 52)
                supMontaLinha(vtypStringR(j).Texto, VB6Methods.Format6(snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QTDE_PRODUTO)), 16, "D", 68)
                ' Pending is requested minus delivered; 10 requested and 7 delivered shows 3.
                supMontaLinha(vtypStringR(j).Texto, VB6Methods.Format6(snpParametro("qtdeRequisitada").Value - snpParametro("qtdeEntregue").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QTDE_PRODUTO)), 16, "D", 84)
                supMontaLinha(vtypStringR(j).Texto, VB6Methods.Format6(snpParametro("qtdeDevolvida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.QTDE_PRODUTO)), 16, "D", 100)

                supMontaLinha(vtypStringR(j).Texto, VB.Right(VB6Methods.Format6(valcla, "#,##0.00"), 17), 17, "D", 116)
                ' The grand total sums unrounded values, whereas coluna and valcl_almox sum
                ' rounded ones.
                val_tot_geral = val_tot_geral + snpParametro("Valor").Value * -1

                ' The level count is recomputed for this row's key, and the value is added at
                ' levels 1 to n, so each ancestor level holds the sum of its descendants.
                glbSQL = supTiraMascara(strChave, nivelClasse)
                For i = 1 To nivelClasse
                    coluna(i) = coluna(i) + CType(VB6Methods.Format6(snpParametro("Valor").Value * -1, "0.00"), Double)
                Next i

                snpParametro.MoveNext()

            Loop

            ' After the last row, the final group is closed: first its deepest total, then every
            ' parent level unconditionally, since all groups end here.
            valcla = coluna(nivelClasse)

            j = j + 1
            ReDim Preserve vtypStringR(0 To VB6ArrayMethods.UBound6(vtypStringR, 1) + 1)

            vtypStringR(j).Texto = Space(136)

            If parAgrupa = "MATERIAL" Then

                If chkTipoProduto0.Value = 1 Then
                    strClasseOutroNivel.Value = strAnterior & " - " & funProcuradsClassificacao(supTiraMascara(strAnterior, glbErro))
                ElseIf chkTipoProduto1.Value = 1 Then
                    strClasseOutroNivel.Value = strAnterior & " - " & funProcuradsClassificacaoBens(supTiraMascara(strAnterior, glbErro))
                Else
                    strClasseOutroNivel.Value = strAnterior & " - " & funProcuradsClassificacaoObras(supTiraMascara(strAnterior, glbErro))
                End If

                supMontaLinha(vtypStringR(j).Texto, strClasseOutroNivel.Value, 40, "E", 2)
            Else
                strLocalizacao.Value = strAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(strAnterior, glbErro), strAnoLocalizacao)
                supMontaLinha(vtypStringR(j).Texto, strLocalizacao.Value, 43, "E", 2)
            End If

            supMontaLinha(vtypStringR(j).Texto, VB6Methods.Format6(valcla, "#,##0.00"), 17, "D", 116)
            ' Unlike the in-loop close, there is no prefix comparison; each parent level from
            ' nivelClasse - 1 down to 1 gets a line.
            For i = nivelClasse - 1 To 1 Step -1
                valcla = coluna(i)
                strAnterior = supRetornaNNiveisMascara(strAnterior, i)

                j = j + 1
                ReDim Preserve vtypStringR(0 To VB6ArrayMethods.UBound6(vtypStringR, 1) + 1)

                vtypStringR(j).Texto = Space(136)

                If parAgrupa = "MATERIAL" Then

                    If chkTipoProduto0.Value = 1 Then
                        strClasseOutroNivel.Value = strAnterior & " - " & funProcuradsClassificacao(supTiraMascara(strAnterior, glbErro))
                    ElseIf chkTipoProduto1.Value = 1 Then
                        strClasseOutroNivel.Value = strAnterior & " - " & funProcuradsClassificacaoBens(supTiraMascara(strAnterior, glbErro))
                    Else
                        strClasseOutroNivel.Value = strAnterior & " - " & funProcuradsClassificacaoObras(supTiraMascara(strAnterior, glbErro))
                    End If
                    supMontaLinha(vtypStringR(j).Texto, strClasseOutroNivel.Value, 40, "E", 2)
                Else
                    strLocalizacao.Value = strAnterior & " - " & funProcuradsLocalizacao(supTiraMascara(strAnterior, glbErro), strAnoLocalizacao)
                    supMontaLinha(vtypStringR(j).Texto, strLocalizacao.Value, 43, "E", 2)
                End If
                supMontaLinha(vtypStringR(j).Texto, VB6Methods.Format6(valcla, "#,##0.00"), 17, "D", 116)
                coluna(i) = 0
            Next i

            ' The last warehouse gets a header without a form feed, and its total goes into its
            ' reserved slot.
            ReDim Preserve vtypStringR(0 To VB6ArrayMethods.UBound6(vtypStringR, 1) + 3)

            vtypStringR(j + 1).Texto = " "
            vtypStringR(j + 2).Texto = "Almoxarifado: " & almoxAnterior & " -  " & funProcuraDsAlmoxarifado(almoxAnterior)
            vtypStringR(j + 3).Texto = " "
            j = j + 3

            valcla = valcl_almox
            vtypStringR(nivelAux).Texto = Space(136)
            supMontaLinha(vtypStringR(nivelAux).Texto, "TOTAL Almoxarifado " & almoxAnterior & " -  " & funProcuraDsAlmoxarifado(almoxAnterior), 60, "E", 2)
            supMontaLinha(vtypStringR(nivelAux).Texto, VB6Methods.Format6(valcla, "#,##0.00"), 17, "D", 116)


            valcla = val_tot_geral

            ' The grand total overwrites slot 1 whatever it held.
            vtypStringR(1).Texto = Space(136)
            supMontaLinha(vtypStringR(1).Texto, "TOTAL GERAL", 32, "E", 2)
            supMontaLinha(vtypStringR(1).Texto, VB6Methods.Format6(valcla, "#,##0.00"), 17, "D", 116)

            ' Printing from the highest index down to 0 puts totals and warehouse headers above
            ' the rows they belong to; a cancellation stops printing at the current line.
            For j = VB6ArrayMethods.UBound6(vtypStringR, 1) To 0 Step -1

                If modSUPRINT.glbRelatorioCancelado = True Then Exit For

                ' The caption and column header depend only on parAgrupa and optTipoValores1, so
                ' each pass of the loop computes the same texts.
                If parAgrupa = "REQUISITANTE" Then
                    parAgrupaCaption = "AGRUPADO POR REQUISITANTE/CLASSIFICAÇÃO"
                    parAgrupaLinha = " REQUISITANTE/CLASSIFICAÇÃO                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                Else
                    parAgrupaCaption = "AGRUPADO POR CLASSIFICAÇÃO/REQUISITANTE"
                    parAgrupaLinha = " CLASSIFICAÇÃO/REQUISITANTE                  UNID       REQUISITADO        ENTREGUE       REPRIMIDO       DEVOLVIDO            VALOR"
                End If
                If optTipoValores1.Value = True Then
                    parAgrupaCaption = parAgrupaCaption & " - VALORES MÉDIOS DO PERÍODO"
                End If

                ' While glbSaltouPagina is true, the caption, a blank line and the column header
                ' are printed before the row.
                If glbSaltouPagina Then
                    Call supImprimeLinha(parAgrupaCaption, "<N>")
                    Call supImprimeLinha("", "")
                    Call supImprimeLinha(parAgrupaLinha, "<N>")
                End If

                supImprimeLinha(vtypStringR(j).Texto, "")
            Next j
        Catch excErro As Exception
            ' Errors are reported to the user and the method ends without printing anything
            ' further.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

    End Sub

End Class
