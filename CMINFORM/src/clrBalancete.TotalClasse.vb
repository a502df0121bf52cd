' Prints the closing total block for one classification in a stock balance report. It also folds
' that classification's quantities and values into running per-warehouse totals and a
' per-classification list. subTotalClasse prints four columns (previous balance, entries, exits,
' current balance) and subTotalClassePeriodo prints seven, and both read the shared accumulators
' locqtde and locValor. Callers must fill those accumulators before each call, because both
' routines zero them on the way out. When locQuebraClasse is not "99999", the current
' snpAlmoxarifado row is matched by cdAlmoxarifado against locSaldo, and one locTotalporClasse
' record is appended.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ArrayMethods
Imports SULibrary.modSULIB
Imports SULibrary.modSUPRINT
Imports [AS].Comum
Imports CM.Comum

Partial Public Class clrBalancete
    Inherits SULibrary.SUControlador



    ''' <summary>
    ''' Returns the temporary folder with the trailing null character cut off. The path comes from
    ''' the local GetTempPath, which follows the kernel32 buffer contract.
    ''' </summary>
    Public Function funGetTempPath() As String
        ' The 260-character buffer mirrors the API's fixed-size buffer, but the local GetTempPath
        ' replaces it entirely rather than filling it in place.
        Dim pcLocal As String = Space(260)
        GetTempPath(260, pcLocal)
        ' Finds the terminating null character. For a folder "/tmp/", the buffer becomes "/tmp/"
        ' plus Chr(0), so i is 6 and Left keeps the first 5 characters. If no null is found, i is
        ' 0 and the buffer is returned unchanged.
        Dim i As Integer = InStr(pcLocal, Chr(0))
        If i > 0 Then
            pcLocal = Strings.Left(pcLocal, i - 1)
        End If
        Return pcLocal
    End Function

    ''' <summary>
    ''' kernel32's GetTempPath as clrConsultaBalanceteDB declares it, which this class calls and the
    ''' first commit does not declare here; managed, so it also runs under Mono: the temporary
    ''' folder, ended by a null character as the API leaves it.
    ''' </summary>
    Private Function GetTempPath(ByVal nBufferLength As Integer, ByRef lpBuffer As String) As Integer
        ' Ignores nBufferLength, so a path longer than the caller's buffer is still returned in
        ' full.
        Dim locPasta As String = IO.Path.GetTempPath()
        lpBuffer = locPasta & Chr(0)
        ' Returns the path length without the null character, just as the API does on success.
        Return locPasta.Length
    End Function

    ''' <summary>
    ''' Returns 0 when IsNull reports the value as null; otherwise it passes the value through
    ''' unchanged.
    ''' </summary>
    Private Function funTrataCurrencyNull(parCampo As Decimal) As Decimal
        If IsNull(parCampo) Then
            funTrataCurrencyNull = 0
        Else
            funTrataCurrencyNull = parCampo
        End If
    End Function

    Private Sub subTotalClasse()
        Try
            Dim locSaldoAcumulado As Decimal

            ' Prints a blank separator line. If fewer than 5 lines then remain on the page, it
            ' sends a form feed (character 12) so the total block starts on a new page instead of
            ' splitting.
            supImprimeLinha("", "")
            If glbLinhasRestantes < 5 Then
                supImprimeLinha(CStr(Chr6(CShort(12))), "")
            End If
            ' Chooses the heading. With chkClassificacao unchecked, a generic upper-level heading
            ' is printed. Otherwise the masked classification code and its description are
            ' printed. When locQuebraClasse is "99999", no heading is printed at all.
            If locQuebraClasse <> "99999" And chkClassificacao.Value = 0 Then
                locLinha = "TOTAL DA CLASSIFICACAO NÍVEL SUPERIOR"
                supImprimeLinha(locLinha, "<N>")
            ElseIf locQuebraClasse <> "99999" Then
                locLinha = "TOTAL DA CLASSIFICACAO: " & supEditaMascara(locQuebraClasse, glbMascClasse) & "-" & funProcuradsClassificacao(locQuebraClasse)
                supImprimeLinha(locLinha, "<N>")
            End If
            supImprimeLinha("            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL", "<N>")
            ' The quantity line is rebuilt from 132 blanks, and each formatted quantity is placed
            ' at a fixed column so it lines up under the header above. The trailing "Q" marks the
            ' line as quantities.
            locLinha = Space(132)
            supMontaLinha(locLinha, Format6(locqtde(0), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 17, "D", 10)
            supMontaLinha(locLinha, Format6(locqtde(1), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 24, "D", 38)
            supMontaLinha(locLinha, Format6(locqtde(2), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 24, "D", 71)
            supMontaLinha(locLinha, Format6(locqtde(3), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 24, "D", 106)
            supMontaLinha(locLinha, "Q", 1, "E", 131)
            supImprimeLinha(locLinha, "")
            locLinha = Space(132)
            ' Values use eight decimal places when chkexibir_total_08_casas_decimais is 1, and two
            ' otherwise. Index 0 through 3 map to previous balance, entries, exits and current
            ' balance.
            supMontaLinha(locLinha, Format6(locValor(0), If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 3)
            supMontaLinha(locLinha, Format6(locValor(1), If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 38)
            supMontaLinha(locLinha, Format6(locValor(2), If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 71)
            supMontaLinha(locLinha, Format6(locValor(3), If(chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00"), 0, 0), 24, "D", 106)
            locSaldoAcumulado = locValor(0) + locValor(1) - locValor(2) - locValor(3)
            supImprimeLinha(locLinha, "")
            supImprimeLinha("", "")

            ' Only a real classification break feeds the warehouse totals and the
            ' per-classification list. With "99999" the accumulators are just cleared.
            If locQuebraClasse <> "99999" Then
                ' Scans locSaldo from index 1, so slot 0 is never used as a warehouse entry. The
                ' first entry whose cdAlmoxarifado equals the current warehouse receives the sums.
                For locIndice = 1 To UBound6(locSaldo, 1)
                    If locSaldo(locIndice).cdAlmoxarifado = snpAlmoxarifado("cdAlmoxarifado").Value Then
                        ' Adds each of the four quantity/value pairs onto the warehouse's running
                        ' totals, so totals grow across every classification printed for that
                        ' warehouse.
                        locSaldo(locIndice).qtdeAnterior += locqtde(0)
                        locSaldo(locIndice).sldAnterior += locValor(0)
                        locSaldo(locIndice).qtdeEntrada += locqtde(1)
                        locSaldo(locIndice).sldEntrada += locValor(1)
                        locSaldo(locIndice).qtdeSaida += locqtde(2)
                        locSaldo(locIndice).sldSaida += locValor(2)
                        locSaldo(locIndice).qtdeAtual += locqtde(3)
                        locSaldo(locIndice).sldAtual += locValor(3)
                        ' Grows locTotalporClasse by one slot and copies this classification's raw
                        ' figures into the new last slot, tagged with its classification code.
                        ReDim Preserve locTotalporClasse(UBound6(locTotalporClasse, 1) + 1)                                           '20021202
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeAnterior = locqtde(0)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).sldAnterior = locValor(0)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeEntrada = locqtde(1)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).sldEntrada = locValor(1)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeSaida = locqtde(2)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).sldSaida = locValor(2)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeAtual = locqtde(3)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).sldAtual = locValor(3)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).cdClasse = locQuebraClasse
                        ' Jumps past the append branch, because the warehouse already had an
                        ' entry.
                        GoTo LimpaTotais
                    End If
                Next
                ' Reached only when no entry matched. The For loop then leaves locIndice at the
                ' old upper bound plus one, which is exactly the new slot after this ReDim. For
                ' example, with an upper bound of 3 the loop ends at 4, and slot 4 is created and
                ' filled.
                ReDim Preserve locSaldo(UBound6(locSaldo, 1) + 1)
                locSaldo(locIndice).cdAlmoxarifado = snpAlmoxarifado("cdAlmoxarifado").Value
                locSaldo(locIndice).qtdeAnterior = locqtde(0)
                locSaldo(locIndice).sldAnterior = locValor(0)
                locSaldo(locIndice).qtdeEntrada = locqtde(1)
                locSaldo(locIndice).sldEntrada = locValor(1)
                locSaldo(locIndice).qtdeSaida = locqtde(2)
                locSaldo(locIndice).sldSaida = locValor(2)
                locSaldo(locIndice).qtdeAtual = locqtde(3)
                locSaldo(locIndice).sldAtual = locValor(3)
                ' Appends the per-classification record the same way as in the matched branch, so
                ' each real break adds exactly one record.
                ReDim Preserve locTotalporClasse(UBound6(locTotalporClasse, 1) + 1)                                                  '20021202
                locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeAnterior = locqtde(0)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).sldAnterior = locValor(0)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeEntrada = locqtde(1)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).sldEntrada = locValor(1)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeSaida = locqtde(2)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).sldSaida = locValor(2)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeAtual = locqtde(3)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).sldAtual = locValor(3)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).cdClasse = locQuebraClasse
            End If
LimpaTotais:
            ' Zeroes the four accumulator slots so the next classification starts from zero. This
            ' runs on every path that completes without an exception, including the "99999" case.
            For locIndice = 0 To 3
                locqtde(locIndice) = 0
                locValor(locIndice) = 0
            Next

        Catch Ex As Exception
            ' Any exception is shown as a translated critical message instead of propagating. The
            ' accumulators are then left uncleared.
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Period variant of the class total, using seven accumulator slots: previous balance, entries,
    ''' extra entries, consumption, transfers, adjustments and current balance.
    ''' </summary>
    Private Sub subTotalClassePeriodo()
        Dim locObs As String
        locObs = ""
        Try
            supImprimeLinha("", "")
            ' Same page-break rule as subTotalClasse: a form feed is sent when fewer than 5 lines
            ' remain.
            If glbLinhasRestantes < 5 Then
                supImprimeLinha(CStr(Chr6(CShort(12))), "")
            End If
            ' After a page break, the report title, and in analytic mode the material line and the
            ' four-column header, are reprinted so the totals on the new page keep their context.
            ' Otherwise the seven-column header is reprinted.
            If glbSaltouPagina = True Then
                supImprimeLinha(locLinhaTitulo, "<N>")
                If optAnalitico.Value Then
                    supImprimeLinha(locLinhaMaterial, "<N>")
                    supImprimeLinha("            SALDO ANTERIOR                           ENTRADAS                           SAIDAS                              SALDO ATUAL", "<N>")
                Else
                    If chkListarValores.Value = 1 Then
                        supImprimeLinha("  SALDO ANTERIOR        ENTRADAS  ENTRADAS EXTRA         CONSUMO  TRANSFERENCIAS         ACERTOS                          SALDO ATUAL", "<N>")
                    Else
                        supImprimeLinha("  SALDO ANTERIOR        ENTRADAS  ENTRADAS EXTRA         CONSUMO  TRANSFERENCIAS         ACERTOS                          SALDO ATUAL", "<N>")
                    End If
                End If
            End If
            ' Unlike subTotalClasse, there is no generic heading. The masked classification and
            ' its description are printed only for a real break.
            If locQuebraClasse <> "99999" Then
                locLinha = "TOTAL DA CLASSIFICACAO: " & supEditaMascara(locQuebraClasse, glbMascClasse) & "-" & funProcuradsClassificacao(locQuebraClasse)
                supImprimeLinha(locLinha, "<N>")
            End If

            ' Quantity columns are placed at fixed positions in a 132-character line to match the
            ' seven-column header. Most are 16 wide, while the last is 24 wide at column 106.
            locLinha = Space(132)
            supMontaLinha(locLinha, Format6(locqtde(0), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 16, "D", 1)
            supMontaLinha(locLinha, Format6(locqtde(1), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 15, "D", 18)
            supMontaLinha(locLinha, Format6(locqtde(2), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 16, "D", 33)
            supMontaLinha(locLinha, Format6(locqtde(3), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 16, "D", 49)
            supMontaLinha(locLinha, Format6(locqtde(4), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 16, "D", 65)
            supMontaLinha(locLinha, Format6(locqtde(5), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 16, "D", 81)
            supMontaLinha(locLinha, Format6(locqtde(6), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0), 24, "D", 106)
            supMontaLinha(locLinha, "Q", 1, "E", 131)
            supImprimeLinha(locLinha, "")

            ' The value line is printed only when chkListarValores is 1, always with two decimal
            ' places. The quantity figures are still folded into the totals below either way.
            If chkListarValores.Value = 1 Then
                locLinha = Space(132)
                supMontaLinha(locLinha, Format6(locValor(0), "#,##0.00", 0, 0), 16, "D", 1)
                supMontaLinha(locLinha, Format6(locValor(1), "#,##0.00", 0, 0), 15, "D", 18)
                supMontaLinha(locLinha, Format6(locValor(2), "#,##0.00", 0, 0), 16, "D", 33)
                supMontaLinha(locLinha, Format6(locValor(3), "#,##0.00", 0, 0), 16, "D", 49)
                supMontaLinha(locLinha, Format6(locValor(4), "#,##0.00", 0, 0), 16, "D", 65)
                supMontaLinha(locLinha, Format6(locValor(5), "#,##0.00", 0, 0), 16, "D", 81)
                supMontaLinha(locLinha, Format6(locValor(6), "#,##0.00", 0, 0), 24, "D", 106)
                supMontaLinha(locLinha, locObs, 10, "D", 97)
                supImprimeLinha(locLinha, "")
                supImprimeLinha("", "")
            End If
            ' Same find-or-append scheme as subTotalClasse, but all seven pairs go into the
            ' warehouse entry.
            If locQuebraClasse <> "99999" Then
                For locIndice = 1 To UBound6(locSaldo, 1)
                    If locSaldo(locIndice).cdAlmoxarifado = snpAlmoxarifado("cdAlmoxarifado").Value Then
                        locSaldo(locIndice).qtdeAnterior += locqtde(0)
                        locSaldo(locIndice).sldAnterior += locValor(0)
                        locSaldo(locIndice).qtdeEntrada += locqtde(1)
                        locSaldo(locIndice).sldEntrada += locValor(1)
                        locSaldo(locIndice).qtdeEntradaExtra += locqtde(2)
                        locSaldo(locIndice).sldEntradaExtra += locValor(2)
                        locSaldo(locIndice).qtdeSaida += locqtde(3)
                        locSaldo(locIndice).sldSaida += locValor(3)
                        locSaldo(locIndice).qtdeSaidaTransferencia += locqtde(4)
                        locSaldo(locIndice).sldSaidaTransferencia += locValor(4)
                        locSaldo(locIndice).qtdeSaidaAcerto += locqtde(5)
                        locSaldo(locIndice).sldSaidaAcerto += locValor(5)
                        locSaldo(locIndice).qtdeAtual += locqtde(6)
                        locSaldo(locIndice).sldAtual += locValor(6)
                        ' Only four of the seven figures go into locTotalporClasse: slots 0, 1, 3
                        ' and 6 fill the previous balance, entry, exit and current-balance fields.
                        ' Extra entries, transfers and adjustments are carried only in locSaldo.
                        ReDim Preserve locTotalporClasse(UBound6(locTotalporClasse, 1) + 1)                                    '20021202
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeAnterior = locqtde(0)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).sldAnterior = locValor(0)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeEntrada = locqtde(1)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).sldEntrada = locValor(1)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeSaida = locqtde(3)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).sldSaida = locValor(3)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeAtual = locqtde(6)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).sldAtual = locValor(6)
                        locTotalporClasse(UBound6(locTotalporClasse, 1)).cdClasse = locQuebraClasse                                                               '20021202
                        GoTo LimpaTotais
                    End If
                Next
                ' As in subTotalClasse, locIndice holds the old upper bound plus one after the
                ' loop, so it indexes the slot this ReDim adds.
                ReDim Preserve locSaldo(UBound6(locSaldo, 1) + 1)
                locSaldo(locIndice).cdAlmoxarifado = snpAlmoxarifado("cdAlmoxarifado").Value
                locSaldo(locIndice).qtdeAnterior = locqtde(0)
                locSaldo(locIndice).sldAnterior = locValor(0)
                locSaldo(locIndice).qtdeEntrada = locqtde(1)
                locSaldo(locIndice).sldEntrada = locValor(1)
                locSaldo(locIndice).qtdeEntradaExtra = locqtde(2)
                locSaldo(locIndice).sldEntradaExtra = locValor(2)
                locSaldo(locIndice).qtdeSaida = locqtde(3)
                locSaldo(locIndice).sldSaida = locValor(3)
                locSaldo(locIndice).qtdeSaidaTransferencia = locqtde(4)
                locSaldo(locIndice).sldSaidaTransferencia = locValor(4)
                locSaldo(locIndice).qtdeSaidaAcerto = locqtde(5)
                locSaldo(locIndice).sldSaidaAcerto = locValor(5)
                locSaldo(locIndice).qtdeAtual = locqtde(6)
                locSaldo(locIndice).sldAtual = locValor(6)
                ' Appends the per-classification record with the same four-field mapping (slots 0,
                ' 1, 3, 6) as the matched branch.
                ReDim Preserve locTotalporClasse(UBound6(locTotalporClasse, 1) + 1)                                      '20021202
                locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeAnterior = locqtde(0)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).sldAnterior = locValor(0)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeEntrada = locqtde(1)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).sldEntrada = locValor(1)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeSaida = locqtde(3)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).sldSaida = locValor(3)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).qtdeAtual = locqtde(6)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).sldAtual = locValor(6)
                locTotalporClasse(UBound6(locTotalporClasse, 1)).cdClasse = locQuebraClasse                                                               '20021202
            End If
LimpaTotais:
            ' Clears all seven accumulator slots so the next period classification begins at zero.
            For locIndice = 0 To 6
                locqtde(locIndice) = 0
                locValor(locIndice) = 0
            Next
        Catch Ex As Exception
            ' Errors are reported as a translated critical message, and the accumulators are not
            ' cleared on this path.
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try
    End Sub

End Class
