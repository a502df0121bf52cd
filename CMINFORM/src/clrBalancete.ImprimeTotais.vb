Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum
Imports CM.Comum.modCMUG
Imports CM.Comum.modCMRT

Partial Public Class clrBalancete
    Inherits SULibrary.SUControlador

#Region "Constantes"



#End Region

#Region "Variáveis Locais"

#End Region

#Region "Controles"
#End Region

#Region "Rotinas"

    ''' <summary>
    ''' Prints, on a new page, one total block per top-level classification group. The array is
    ''' reordered by code first, so entries of one group are expected to sit together. Each entry
    ''' that opens a new group triggers a full scan that sums every member and tags it with
    ''' cdAlmoxarifado = 9999. The tag is written into the shared array itself, so the tagged
    ''' entries are skipped here and by any later pass over the same array.
    ''' </summary>
    Private Sub subImprimeTotalClassificacao()

        ' Group key last printed; an entry whose key equals it is skipped.
        Dim locClasseImpressa As String = ""

        Dim locTotalQtdeAnt As Decimal = 0
        Dim locTotalQtdeEntr As Decimal = 0
        Dim locTotalQtdeSai As Decimal = 0
        Dim locTotalQtdeAtual As Decimal = 0
        Dim locTotalSldAnt As Decimal = 0
        Dim locTotalSldEntr As Decimal = 0
        Dim locTotalSldSai As Decimal = 0
        Dim locTotalDesc As Decimal = 0
        Dim locTotalSldAtual As Decimal = 0

        Try
            supNovaPagina()

            Dim locIndiceClasse As Integer

            supImprimeLinha("CLASSIFICAÇÃO(ÕES) QUE CONSTA(M) NESTE BALANCETE:", "<N>")
            supImprimeLinha("", "")

            locLinha = "TOTAL GERAL POR CLASSIFICAÇÃO(ÕES) "
            supImprimeLinha(locLinha, "<N>")

            locLinha = Space(132)
            supImprimeLinha(locLinha, "")

            OrdenaArrayTotalPorClasse()

            ' Outer pass only picks which group to print next; the summing happens in the inner
            ' pass over the whole array.
            For locIndiceClasse = 1 To UBound6(locTotalporClasse, 1)
                ' Detects a code longer than the first mask segment. For example, if the first "."
                ' in glbMascClasse is at position 3, the segment holds 2 characters and a
                ' 4-character code qualifies. The group key is then the masked text before its
                ' first ".", so a masked code reading 01.05 falls in group 01.
                If Len6(locTotalporClasse(locIndiceClasse).cdClasse) > (InStr(glbMascClasse, ".") - 1) Then
                    If locClasseImpressa = Mid(supEditaMascara(locTotalporClasse(locIndiceClasse).cdClasse, glbMascClasse), 1, InStr(supEditaMascara(locTotalporClasse(locIndiceClasse).cdClasse, glbMascClasse), ".") - 1) OrElse locTotalporClasse(locIndiceClasse).cdAlmoxarifado = 9999 Then Continue For
                    locClasseImpressa = Mid(supEditaMascara(locTotalporClasse(locIndiceClasse).cdClasse, glbMascClasse), 1, InStr(supEditaMascara(locTotalporClasse(locIndiceClasse).cdClasse, glbMascClasse), ".") - 1)
                Else
                    ' A code no longer than the first segment has no lower level, so its whole
                    ' masked form is the group key.
                    If locClasseImpressa = supEditaMascara(locTotalporClasse(locIndiceClasse).cdClasse, glbMascClasse) OrElse locTotalporClasse(locIndiceClasse).cdAlmoxarifado = 9999 Then Continue For
                    locClasseImpressa = supEditaMascara(locTotalporClasse(locIndiceClasse).cdClasse, glbMascClasse)
                End If

                For locIndice = 1 To UBound6(locTotalporClasse, 1)
                    ' The prefix length comes from entry 1's masked code, not the current entry's.
                    ' It is the position of its first "." minus 1, or its full length when it has
                    ' no ".". With entry 1 masked as 01.05, every masked code is compared on its
                    ' first 2 characters against the group key.
                    If Mid(supEditaMascara(locTotalporClasse(locIndice).cdClasse, glbMascClasse), 1, If(InStr(supEditaMascara(locTotalporClasse(1).cdClasse, glbMascClasse), ".") = 0, Len6(locTotalporClasse(1).cdClasse) + 1, InStr(supEditaMascara(locTotalporClasse(1).cdClasse, glbMascClasse), ".")) - 1) = locClasseImpressa Then
                        locTotalQtdeAnt = locTotalQtdeAnt + locTotalporClasse(locIndice).qtdeAnterior
                        locTotalQtdeEntr = locTotalQtdeEntr + locTotalporClasse(locIndice).qtdeEntrada
                        locTotalQtdeSai = locTotalQtdeSai + locTotalporClasse(locIndice).qtdeSaida
                        locTotalQtdeAtual = locTotalQtdeAtual + locTotalporClasse(locIndice).qtdeAtual
                        locTotalSldAnt = locTotalSldAnt + locTotalporClasse(locIndice).sldAnterior
                        locTotalSldEntr = locTotalSldEntr + locTotalporClasse(locIndice).sldEntrada
                        locTotalSldSai = locTotalSldSai + locTotalporClasse(locIndice).sldSaida
                        ' Accumulates the part of the balance not explained by movement: previous
                        ' + entries − exits − current. For example, 100 + 50 − 30 − 110 gives 10.
                        locTotalDesc = locTotalDesc + locTotalporClasse(locIndice).sldAnterior + locTotalporClasse(locIndice).sldEntrada - locTotalporClasse(locIndice).sldSaida - locTotalporClasse(locIndice).sldAtual
                        locTotalSldAtual = locTotalSldAtual + locTotalporClasse(locIndice).sldAtual
                        ' Tags the entry as consumed so the outer loop does not open its group
                        ' again.
                        locTotalporClasse(locIndice).cdAlmoxarifado = 9999
                    End If
                Next locIndice

                ' Group heading, built from the masked key and the description returned by
                ' funProcuradsClassificacao for the key.
                supMontaLinha(locLinha, "CLASSIFICAÇÃO " & supEditaMascara(locClasseImpressa, glbMascClasse) & " - " & funProcuradsClassificacao(locClasseImpressa), 75, "E", 1)
                supImprimeLinha(locLinha, "<N>")

                supImprimeLinha("", "")

                supImprimeLinha("            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL", "<N>")

                ' Quantity row. Each total goes into a fixed slot of the 132-character line,
                ' formatted with the display mask for material quantities.
                supMontaLinha(locLinha, Format6(locTotalQtdeAnt, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 10)
                supMontaLinha(locLinha, Format6(locTotalQtdeEntr, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 24, "D", 37)
                supMontaLinha(locLinha, Format6(locTotalQtdeSai, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 24, "D", 71)
                supMontaLinha(locLinha, Format6(locTotalQtdeAtual, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 24, "D", 105)
                supImprimeLinha(locLinha, "")
                ' Value row. Eight decimal places are used when the checkbox value is 1, otherwise
                ' two.
                supMontaLinha(locLinha, Format6(locTotalSldAnt, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 17, "D", 10)
                supMontaLinha(locLinha, Format6(locTotalSldEntr, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 38)
                supMontaLinha(locLinha, Format6(locTotalSldSai, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 71)
                supMontaLinha(locLinha, Format6(locTotalSldAtual, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 105)
                supImprimeLinha(locLinha, "")

                ' Accumulators must be zeroed here, or the next group's totals would include this
                ' one's.
                locTotalQtdeAnt = 0
                locTotalQtdeEntr = 0
                locTotalQtdeSai = 0
                locTotalQtdeAtual = 0
                locTotalSldAnt = 0
                locTotalSldEntr = 0
                locTotalSldSai = 0
                locTotalDesc = 0
                locTotalSldAtual = 0
            Next
        Catch e As Exception
            ' Any error aborts the rest of the report and shows the translated message; pages
            ' already sent are not undone.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Reorders locTotalporClasse in place by cdClasse, using 1-based indexes and compare-and-swap
    ''' passes whose gap starts at half the count and shrinks by one down to 1. With 5 entries the
    ''' gap runs 3, 2, 1. With gap 3 the pairs compared are (1,4) and (2,5). The gap-1 pass compares
    ''' each adjacent pair once, from the start to the end.
    ''' </summary>
    Private Sub OrdenaArrayTotalPorClasse()
        Dim locPos As Short
        Dim locQtdeElementos As Short

        Dim locIndice As Short
        Dim locInicioBloco As Short

        Dim locMetadeAnterior As Short
        Dim locPosUltimoMembro As Short
        Dim locCompara As Short

        ' An upper bound of 0 means there are no entries, so there is nothing to reorder.
        If UBound6(locTotalporClasse, 1) = 0 Then Exit Sub

        locQtdeElementos = UBound6(locTotalporClasse, 1)
        ' Starting gap, rounded down: 5 entries give Int(6 / 2) = 3.
        locPos = Int((locQtdeElementos + 1) / 2)

        ' ArrayWork(1) is the temporary slot for each swap, so ArrayWork is resized here and its
        ' earlier contents are lost.
        ReDim ArrayWork(1)

        While locPos > 0
            ' Number of blocks plus one for this gap. The assignment to Short rounds the quotient,
            ' so 6 / 2 gives 3, meaning two blocks of gap 2.
            locMetadeAnterior = (locQtdeElementos + 1) / locPos
            locInicioBloco = 1
            For locIndice = 1 To locMetadeAnterior - 1
                locCompara = locInicioBloco + locPos - 1
                ' Caps the last compared index so its partner at +gap never passes the final
                ' entry. With 5 entries and gap 3, the cap is 2.
                If locCompara > locQtdeElementos - locPos Then
                    locCompara = locQtdeElementos - locPos
                End If

                For locPosUltimoMembro = locInicioBloco To locCompara
                    ' An empty code is replaced by 0 before comparing, so blank classifications
                    ' are ordered against numeric-looking codes rather than as empty text.
                    If If(locTotalporClasse(locPosUltimoMembro).cdClasse = "", 0, locTotalporClasse(locPosUltimoMembro).cdClasse) > If(locTotalporClasse(locPosUltimoMembro + locPos).cdClasse = "", 0, locTotalporClasse(locPosUltimoMembro + locPos).cdClasse) Then
                        ArrayWork(1) = locTotalporClasse(locPosUltimoMembro)
                        locTotalporClasse(locPosUltimoMembro) = locTotalporClasse(locPosUltimoMembro + locPos)
                        locTotalporClasse(locPosUltimoMembro + locPos) = ArrayWork(1)
                    End If
                Next locPosUltimoMembro

                ' Moves to the next block, one gap further along.
                locInicioBloco = locInicioBloco + locPos
            Next locIndice
            locPos = locPos - 1

        End While
    End Sub

    ''' <summary>
    ''' Reports whether a classification is already in locClassesImpressas, comparing against each
    ''' element from index 1. An empty list gives False.
    ''' </summary>
    Private Function funImprimiuClasse(parClasse As String) As Boolean
        Dim locIndice As Integer

        funImprimiuClasse = False

        For locIndice = 1 To UBound6(locClassesImpressas, 1)
            If parClasse = locClassesImpressas(locIndice) Then
                funImprimiuClasse = True
                Exit Function
            End If
        Next locIndice

    End Function

    ''' <summary>
    ''' Prints the quantity and value totals of a parent classification. It first recurses to that
    ''' parent's own parent, so the highest level comes out first. Each code is printed once while
    ''' it remains in locClassesImpressas.
    ''' </summary>
    Private Sub subImprimeNiveisSuperiores(parClasseSuperior As String)

        Dim locClasseSemMascara As String = ""
        Dim locClasseSuperior As String = ""

        If funImprimiuClasse(parClasseSuperior) Then Exit Sub

        ' Records the code before recursing, so a later request for the same parent returns at the
        ' check above.
        ReDim Preserve locClassesImpressas(UBound6(locClassesImpressas, 1) + 1)
        locClassesImpressas(UBound6(locClassesImpressas, 1)) = parClasseSuperior

        locClasseSemMascara = supEditaMascara(parClasseSuperior, glbMascClasse)
        ' Removes the last mask segment from the unmasked code. For example, raw 0105 masked as
        ' 01.05 has its last "." at 3, so 5 − 3 = 2 characters are cut, leaving 01. With no "."
        ' the whole length is cut, giving "" and ending the recursion.
        locClasseSuperior = Mid(parClasseSuperior, 1, Len6(parClasseSuperior) - (Len6(locClasseSemMascara) - InStrRev(locClasseSemMascara, ".")))

        If locClasseSuperior <> "" Then subImprimeNiveisSuperiores(locClasseSuperior)

        Dim locQtdeAnt As Decimal = 0
        Dim locQtdeEntr As Decimal = 0
        Dim locQtdeSai As Decimal = 0
        Dim locQtdeAtual As Decimal = 0
        Dim locSldAnt As Decimal = 0
        Dim locSldEntr As Decimal = 0
        Dim locSldSai As Decimal = 0
        Dim locDesc As Decimal = 0
        Dim locSldAtual As Decimal = 0

        Dim locIndice As Integer

        For locIndice = 1 To UBound6(locTotalporClasse, 1)
            ' Sums every entry whose unmasked code starts with this parent's code, including
            ' entries already tagged 9999.
            If Mid(locTotalporClasse(locIndice).cdClasse, 1, Len6(parClasseSuperior)) = parClasseSuperior Then
                locQtdeAnt = locQtdeAnt + locTotalporClasse(locIndice).qtdeAnterior
                locQtdeEntr = locQtdeEntr + locTotalporClasse(locIndice).qtdeEntrada
                locQtdeSai = locQtdeSai + locTotalporClasse(locIndice).qtdeSaida
                locQtdeAtual = locQtdeAtual + locTotalporClasse(locIndice).qtdeAtual
                locSldAnt = locSldAnt + locTotalporClasse(locIndice).sldAnterior
                locSldEntr = locSldEntr + locTotalporClasse(locIndice).sldEntrada
                locSldSai = locSldSai + locTotalporClasse(locIndice).sldSaida
                locDesc = locDesc + locTotalporClasse(locIndice).sldAnterior + locTotalporClasse(locIndice).sldEntrada - locTotalporClasse(locIndice).sldSaida - locTotalporClasse(locIndice).sldAtual
                locSldAtual = locSldAtual + locTotalporClasse(locIndice).sldAtual
            End If
        Next locIndice


        ' Label capped at 58 characters. The quantity row ends with a "Q" marker at column 132 and
        ' the value row with a "V" marker.
        supMontaLinha(locLinha, supEditaMascara(parClasseSuperior, glbMascClasse) & " - " & funProcuradsClassificacao(parClasseSuperior), 58, "E", 1)
        supMontaLinha(locLinha, Format6(locQtdeAnt, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 60)
        supMontaLinha(locLinha, Format6(locQtdeEntr, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 78)
        supMontaLinha(locLinha, Format6(locQtdeSai, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 96)
        supMontaLinha(locLinha, Format6(locQtdeAtual, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 114)
        supMontaLinha(locLinha, "Q", 1, "E", 132)
        supImprimeLinha(locLinha, "")

        supMontaLinha(locLinha, Format6(locSldAnt, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 17, "D", 60)
        supMontaLinha(locLinha, Format6(locSldEntr, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 17, "D", 78)
        supMontaLinha(locLinha, Format6(locSldSai, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 17, "D", 96)
        supMontaLinha(locLinha, Format6(locSldAtual, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 17, "D", 114)
        supMontaLinha(locLinha, "V", 1, "E", 132)
        supImprimeLinha(locLinha, "<N>")
        supImprimeLinha(locLinha, "")


    End Sub

    ''' <summary>
    ''' Prints the totals for every classification level on a new page. After the headers and the
    ''' column-title line, the array is reordered. For each entry not yet tagged 9999, the parent
    ''' levels are printed through subImprimeNiveisSuperiores. Then the sum of all entries with
    ''' exactly the same code is printed, and those entries are tagged so duplicates are printed
    ''' once.
    ''' </summary>
    Private Sub subImprimeTotalClassificacaoTodosNiveis()
        Dim locIndice As Integer

        Dim locClasseImpressa As String = ""
        Dim locClasseSemMascara As String = ""
        Dim locClasseSuperior As String = ""

        Dim locTotalQtdeAnt As Decimal = 0
        Dim locTotalQtdeEntr As Decimal = 0
        Dim locTotalQtdeSai As Decimal = 0
        Dim locTotalQtdeAtual As Decimal = 0
        Dim locTotalSldAnt As Decimal = 0
        Dim locTotalSldEntr As Decimal = 0
        Dim locTotalSldSai As Decimal = 0
        Dim locTotalDesc As Decimal = 0
        Dim locTotalSldAtual As Decimal = 0

        Try
            supNovaPagina()

            supImprimeLinha("CLASSIFICAÇÃO(ÕES) QUE CONSTA(M) NESTE BALANCETE:", "<N>")
            supImprimeLinha("", "")

            locLinha = "TOTAL GERAL POR CLASSIFICAÇÃO(ÕES) "
            supImprimeLinha(locLinha, "<N>")

            locLinha = Space(132)
            supImprimeLinha(locLinha, "")

            ' Column-title line for this layout, taken from a class-level field.
            supImprimeLinha(locLinhaSaldoSinteticoClassTodosNiveis, "<N>")

            locLinha = Space(132)
            supImprimeLinha(locLinha, "")

            OrdenaArrayTotalPorClasse()

            For locIndice = 1 To UBound6(locTotalporClasse, 1)

                ' Entries already merged into an earlier line of the same code are skipped.
                If locTotalporClasse(locIndice).cdAlmoxarifado = 9999 Then Continue For
                locClasseImpressa = locTotalporClasse(locIndice).cdClasse
                locClasseSemMascara = supEditaMascara(locClasseImpressa, glbMascClasse)
                ' Parents are printed only when the code has a "." and its masked parent prefix
                ' differs from the last parent handled. Consecutive siblings therefore do not
                ' repeat the check.
                If InStrRev(locClasseSemMascara, ".") > 0 AndAlso Mid(locClasseSemMascara, 1, InStrRev(locClasseSemMascara, ".") - 1) <> supEditaMascara(locClasseSuperior, glbMascClasse) Then
                    ' Same trimming as in subImprimeNiveisSuperiores: 0105 masked as 01.05 yields
                    ' parent 01.
                    locClasseSuperior = Mid(locClasseImpressa, 1, Len6(locClasseImpressa) - (Len6(locClasseSemMascara) - InStrRev(locClasseSemMascara, ".")))
                    subImprimeNiveisSuperiores(locClasseSuperior)
                End If

                Dim locIndice2 As Integer
                For locIndice2 = 1 To UBound6(locTotalporClasse, 1)
                    ' Exact match on the unmasked code, so only duplicates of this classification
                    ' are merged, not its children.
                    If locTotalporClasse(locIndice2).cdClasse = locClasseImpressa Then
                        locTotalQtdeAnt = locTotalQtdeAnt + locTotalporClasse(locIndice2).qtdeAnterior
                        locTotalQtdeEntr = locTotalQtdeEntr + locTotalporClasse(locIndice2).qtdeEntrada
                        locTotalQtdeSai = locTotalQtdeSai + locTotalporClasse(locIndice2).qtdeSaida
                        locTotalQtdeAtual = locTotalQtdeAtual + locTotalporClasse(locIndice2).qtdeAtual
                        locTotalSldAnt = locTotalSldAnt + locTotalporClasse(locIndice2).sldAnterior
                        locTotalSldEntr = locTotalSldEntr + locTotalporClasse(locIndice2).sldEntrada
                        locTotalSldSai = locTotalSldSai + locTotalporClasse(locIndice2).sldSaida
                        locTotalDesc = locTotalDesc + locTotalporClasse(locIndice2).sldAnterior + locTotalporClasse(locIndice2).sldEntrada - locTotalporClasse(locIndice2).sldSaida - locTotalporClasse(locIndice2).sldAtual
                        locTotalSldAtual = locTotalSldAtual + locTotalporClasse(locIndice2).sldAtual
                        locTotalporClasse(locIndice2).cdAlmoxarifado = 9999
                    End If
                Next locIndice2

                ' The masked code plus its description is cut to 58 characters so it fits before
                ' the first number slot.
                supMontaLinha(locLinha, Mid(supEditaMascara(locTotalporClasse(locIndice).cdClasse, glbMascClasse) & " - " & funProcuradsClassificacao(locTotalporClasse(locIndice).cdClasse), 1, 58), 58, "E", 1)
                supMontaLinha(locLinha, Format6(locTotalQtdeAnt, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 60)
                supMontaLinha(locLinha, Format6(locTotalQtdeEntr, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 78)
                supMontaLinha(locLinha, Format6(locTotalQtdeSai, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 96)
                supMontaLinha(locLinha, Format6(locTotalQtdeAtual, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 114)
                supMontaLinha(locLinha, "Q", 1, "E", 132)
                supImprimeLinha(locLinha, "")
                supMontaLinha(locLinha, Format6(locTotalSldAnt, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 17, "D", 60)
                supMontaLinha(locLinha, Format6(locTotalSldEntr, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 17, "D", 78)
                supMontaLinha(locLinha, Format6(locTotalSldSai, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 17, "D", 96)
                supMontaLinha(locLinha, Format6(locTotalSldAtual, If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 17, "D", 114)
                supMontaLinha(locLinha, "V", 1, "E", 132)
                supImprimeLinha(locLinha, "<N>")
                supImprimeLinha(locLinha, "")

                ' Zeroed per printed line, so each line reflects only its own code.
                locTotalQtdeAnt = 0
                locTotalQtdeEntr = 0
                locTotalQtdeSai = 0
                locTotalQtdeAtual = 0
                locTotalSldAnt = 0
                locTotalSldEntr = 0
                locTotalSldSai = 0
                locTotalDesc = 0
                locTotalSldAtual = 0
            Next locIndice
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' The all-levels option is shown only while classification totals are selected.
    ''' </summary>
    Public Sub chkClassificacao_Click() Handles chkClassificacao.Click
        chkListarTodosNiveis.Visible = (chkClassificacao.Value = 1)
    End Sub

#End Region

#Region "botões de seleção.."


    Public Sub mskcdAlmoxarifado_ButtonClick()
        Try

            ' The current management-unit text is placed in glbCondicaoSQL before lookup 16 runs.
            glbCondicaoSQL = mskCdUnidadeGestora.Text
            funConsultaTabela(16, "", False)

            ' funConsultaTabela returns the choice in glbItemSelect; an empty value means nothing
            ' was chosen and the field is left unchanged.
            If glbItemSelect <> "" Then
                mskcdAlmoxarifado.Text = CStr(glbItemSelect)
                ' Sending TAB moves focus to the next control, as if the user had left the field.
                SendKeys("{TAB}", False)
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mskcdClasseReduzido_ButtonClick()
        Try

            ' Lookup 6 runs without setting glbCondicaoSQL, so it uses whatever that variable
            ' already holds.
            funConsultaTabela(6, "", False)

            If glbItemSelect <> "" Then
                mskcdClasseReduzido.Text = CStr(glbItemSelect)
                SendKeys("{TAB}", False)
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub mskCdMaterial_ButtonClick()
        Try

            ' Lookup 12 follows the same pattern: the selection is copied only when one was made.
            funConsultaTabela(12, "", False)

            If glbItemSelect <> "" Then
                mskcdMaterial.Text = CStr(glbItemSelect)
                SendKeys("{TAB}", False)
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    Public Sub mskCdUnidadeGestora_ButtonClick()
        Try

            ' Extra clause for lookup 78, so that units with code 9990 or higher are also offered.
            glbCondicaoSQL = "OR cdUnidadeGestora >= 9990"

            funConsultaTabela(78, "", False)

            If glbItemSelect <> "" Then
                ' The field is filled from supRetiraRetorno rather than straight from
                ' glbItemSelect.
                mskCdUnidadeGestora.Text = supRetiraRetorno()
                ' CInt raises an error for text that is not a whole number; the Catch below then
                ' shows the translated message and the description stays as it was.
                mskCdUnidadeGestora.Description = Global.CM.Comum.modCMUG.FunRetornaDsUnidadeGestora(CInt(mskCdUnidadeGestora.Text))
                SendKeys("{TAB}", False)
            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


#End Region


End Class
