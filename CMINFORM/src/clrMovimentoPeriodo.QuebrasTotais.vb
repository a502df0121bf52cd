' Prints the subtotal and grand total blocks of a period movement report, plus the detail lines
' for requisitions, using report state shared on the class. subSomaOperacao folds each movement
' into locSaldo, one entry per warehouse and operation. subQuebraAlmoxarifado prints those entries
' and zeroes them when the warehouse changes. subQuebraData and subTotalGeral print from arrays
' indexed by operation code 0 to 15, which are filled elsewhere, and clear those arrays after
' printing. Every operation label is a 30-character slice of locLinhaOperacao. Operation 11 rows
' appear only when the lot balance adjustment checkbox is checked.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB

Partial Public Class clrMovimentoPeriodo
    Inherits SUControlador


    ''' <summary>
    ''' Prints the break block for locQuebraAlmoxarifado from the locSaldo entries built by
    ''' subSomaOperacao, then zeroes those entries so the next warehouse starts from nothing.
    ''' </summary>
    Private Sub subQuebraAlmoxarifado()

    On Error GoTo Erro_subQuebraAlmoxarifado

        Dim locTotalEntrada As Decimal
        Dim locTotalSaida As Decimal

        ' Starts a new page when fewer than 15 lines remain, so the heading and operation lines of
        ' the block begin on a fresh page rather than near the bottom.
        If glbLinhasRestantes < 15 Then
            supNovaPagina()
        End If

        supImprimeLinha("", "")
        ' The warehouse code is zero padded to four digits, so 7 prints as 0007, followed by its
        ' description.
        locLinha = "TOTAL DO ALMOXARIFADO " & VB6Methods.Format6(locQuebraAlmoxarifado, "0000", 0, 0)
        locLinha += " - " & funProcuraDsAlmoxarifado(locQuebraAlmoxarifado)
        supImprimeLinha(locLinha, "<N>")
        locLinha = "         *TOTAIS                          ------- QTDE IMPRESSO--------- QUANTIDADE ------------------ VALOR --------------------"
        supImprimeLinha(locLinha, "<N>")
        ' Starts at 1 because subSomaOperacao never searches or fills slot 0; entries of other
        ' warehouses stay in the array and are skipped by the code test.
        For locIndice = 1 To VB6ArrayMethods.UBound6(locSaldo, 1)
            If locSaldo(locIndice).cdAlmoxarifado = locQuebraAlmoxarifado Then
                ' Entries with nothing listed print no line, including those zeroed by an earlier
                ' break.
                If locSaldo(locIndice).sldQuantidadeListar > 0 Then

                    If locSaldo(locIndice).cdOperacao <> 11 Or (locSaldo(locIndice).cdOperacao = 11 And ChkExibir_Ajuste_Saldo_Lotes.Value = CheckState.Checked) Then
                        locLinha = Space(132)
                        ' The label slice starts at code × 30 + 1, so operation 3 uses characters
                        ' 91 to 120 of locLinhaOperacao.
                        supMontaLinha(locLinha, Mid(locLinhaOperacao, locSaldo(locIndice).cdOperacao * 30 + 1, 30), 30, "E", 19)
                        supMontaLinha(locLinha, VB6Methods.Format6(locSaldo(locIndice).sldQuantidadeListar, "#,##0.00", 0, 0), 10, "D", 54)
                        ' For operation 11 the quantity and value columns are blanks of the column
                        ' width, so only the listed count shows.
                        supMontaLinha(locLinha, If(locSaldo(locIndice).cdOperacao = 11, VB6Methods.String6(17, " "), VB6Methods.Format6(locSaldo(locIndice).sldQuantidade, glbMascaraQtdeMaterial.Mascara(1), 0, 0)), 17, "D", 67)
                        ' A checkbox Value of 1 switches the value format from two to eight
                        ' decimals; the same choice is repeated for every value in this file.
                        supMontaLinha(locLinha, If(locSaldo(locIndice).cdOperacao = 11, VB6Methods.String6(19, " "), VB6Methods.Format6(locSaldo(locIndice).sldValor, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)), 19, "D", 90)
                        supImprimeLinha(locLinha, "")
                        ' Values of codes 0, 3, 6, 7, 8 and 10 go to the entry total; every other
                        ' printed code, including 11 when shown, goes to the exit total.
                        Select Case locSaldo(locIndice).cdOperacao
                            Case 0, 3, 6, 7, 8, 10
                                locTotalEntrada += locSaldo(locIndice).sldValor
                            Case Else
                                locTotalSaida += locSaldo(locIndice).sldValor
                        End Select
                    End If
                End If
            End If
        Next locIndice

        supImprimeLinha("", "")
        locLinha = locLinhaTotalEntrada
        ' Pads so the formatted total ends 54 characters after the label; 1234.5 with two decimals
        ' formats as "1,234.50", 8 characters, giving 46 spaces.
        locLinha += VB6Methods.String6(54 - VB6Methods.Len6(VB6Methods.Format6(locTotalEntrada, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)), " ") & VB6Methods.Format6(locTotalEntrada, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)
        supImprimeLinha(locLinha, "<N>")
        locLinha = locLinhaTotalSaida
        locLinha += VB6Methods.String6(54 - VB6Methods.Len6(VB6Methods.Format6(locTotalSaida, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)), " ") & VB6Methods.Format6(locTotalSaida, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)
        supImprimeLinha(locLinha, "<N>")
        ' Clears every entry of all warehouses but keeps the array size, so subSomaOperacao later
        ' finds and reuses these slots instead of appending.
        For locIndice = VB6ArrayMethods.LBound6(locSaldo, 1) To VB6ArrayMethods.UBound6(locSaldo, 1)
            locSaldo(locIndice).sldQuantidadeListar = 0
            locSaldo(locIndice).sldQuantidade = 0
            locSaldo(locIndice).sldValor = 0
        Next locIndice
        locFezQuebra = 0


        Exit Sub

Erro_subQuebraAlmoxarifado:

        ' Any run-time error shows the translated message and leaves the method, so an error
        ' before the reset loop leaves the entries uncleared.
        supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Prints the per-date subtotal block from locQuantidade, locQtdeOperacao and locValoroperacao,
    ''' then clears them and locSaldoMaterial.
    ''' </summary>
    Private Sub subQuebraData()

    On Error GoTo Erro_subQuebraData

        Dim locSubTotalEntrada As Decimal
        Dim locSubTotalSaida As Decimal

        supImprimeLinha("", "")
        locLinha = "         *TOTAIS                          ------- QTDE IMPRESSO--------- QUANTIDADE ------------------ VALOR --------------------"
        supImprimeLinha(locLinha, "<N>")

        ' The index is the operation code, 0 to 15; a code prints only when its count is positive.
        For locIndice = 0 To 15
            If locQuantidade(locIndice) > 0 Then
                If locIndice <> 11 Or (locIndice = 11 And ChkExibir_Ajuste_Saldo_Lotes.Value = CheckState.Checked) Then
                    ' Builds the line by concatenation: 18 spaces, the 30-character label, 5
                    ' spaces, the count right-aligned in 10, 6 spaces, then quantity and value.
                    locLinha = VB6Methods.String6(18, " ")
                    locLinha += Mid(locLinhaOperacao, locIndice * 30 + 1, 30)
                    locLinha += VB6Methods.String6(5, " ")
                    locLinha += VB6Methods.String6(10 - VB6Methods.Len6(locQuantidade(locIndice)), " ") & locQuantidade(locIndice)
                    locLinha += VB6Methods.String6(6, " ")
                    ' A formatted quantity longer than 14 characters is appended unpadded, because
                    ' 14 minus its length would give a negative space count.
                    If VB6Methods.Len6(VB6Methods.Format6(locQtdeOperacao(locIndice), glbMascaraQtdeMaterial.Mascara(1), 0, 0)) > 14 Then
                        locLinha += If(locIndice = 11, VB6Methods.String6(14, " "), VB6Methods.Format6(locQtdeOperacao(locIndice), glbMascaraQtdeMaterial.Mascara(1), 0, 0))
                    Else
                        locLinha += If(locIndice = 11, VB6Methods.String6(14, " "), VB6Methods.String6(14 - VB6Methods.Len6(VB6Methods.Format6(locQtdeOperacao(locIndice), glbMascaraQtdeMaterial.Mascara(1), 0, 0)), " ") & VB6Methods.Format6(locQtdeOperacao(locIndice), glbMascaraQtdeMaterial.Mascara(1), 0, 0))
                    End If
                    ' The value is right-aligned in 25 characters and left blank for operation 11.
                    locLinha += If(locIndice = 11, VB6Methods.String6(25, " "), VB6Methods.String6(25 - VB6Methods.Len6(VB6Methods.Format6(locValoroperacao(locIndice), (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)), " ") & VB6Methods.Format6(locValoroperacao(locIndice), (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0))
                    supImprimeLinha(locLinha, "")
                End If
            End If
        Next locIndice

        supImprimeLinha("", "")
        ' The entry subtotal sums codes 0, 3, 6, 7, 8 and 10, the same set used by the warehouse
        ' break.
        locSubTotalEntrada = locValoroperacao(0) + _
                             locValoroperacao(3) + _
                             locValoroperacao(6) + _
                             locValoroperacao(7) + _
                             locValoroperacao(8) + _
                             locValoroperacao(10)

        locLinha = locLinhaTotalEntrada
        locLinha += VB6Methods.String6(54 - VB6Methods.Len6(VB6Methods.Format6(locSubTotalEntrada, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)), " ") & VB6Methods.Format6(locSubTotalEntrada, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)
        supImprimeLinha(locLinha, "<N>")

        ' The exit subtotal sums only codes 1, 2, 4, 5, 9 and 15; codes 11 to 14 can print above
        ' but enter neither subtotal.
        locSubTotalSaida = locValoroperacao(1) + _
                           locValoroperacao(2) + _
                           locValoroperacao(4) + _
                           locValoroperacao(5) + _
                           locValoroperacao(9) + _
                           locValoroperacao(15)

        locLinha = locLinhaTotalSaida
        locLinha += VB6Methods.String6(54 - VB6Methods.Len6(VB6Methods.Format6(locSubTotalSaida, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)), " ") & VB6Methods.Format6(locSubTotalSaida, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)
        supImprimeLinha(locLinha, "<N>")

        ' Zeroes all 16 slots so the next date accumulates from zero.
        For locIndice = 0 To 15
            locQuantidade(locIndice) = 0
            locValoroperacao(locIndice) = 0
            locQtdeOperacao(locIndice) = 0
        Next locIndice

        ' ReDim without Preserve leaves locSaldoMaterial with a single empty element at index 0.
        ReDim locSaldoMaterial(0)

        Exit Sub

Erro_subQuebraData:

        supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Prints one requisition item line from the current snpMovimento row, adding the section title
    ''' and the document header line when needed.
    ''' </summary>
    Private Sub subRequisicao()

        Try

            Dim locCdProjeto As Short

            ' With fewer than 3 lines left, a form feed character (code 12) is printed to move the
            ' output to a new page.
            If glbLinhasRestantes < 3 Then
                supImprimeLinha(VB6VariantMethods.Chr6(CShort(12)), "")
            End If

            ' The title repeats whenever the operation differs from the last titled one, or right
            ' after a page break.
            If locImprimeTitulo <> snpMovimento("Operacao").Value Or glbSaltouPagina Then
                supImprimeLinha("", "")
                locLinha = locLinhaData & "*(B) REQUISIÇÃO ................"
                locLinha += VB6Methods.String6(86, "-")
                locImprimeTitulo = snpMovimento("Operacao").Value
                supImprimeLinha(locLinha, "<N>")
                supImprimeLinha("            NRO ÓRGÃO                                           PROJETO                             DATA EMISSÃO      VL.TOTAL DA", "")
                supImprimeLinha("                    RECIBO     MATERIAL   DESCRIÇÃO             Q.PEDIDA     Q.FORNECIDA  UN         CUSTO MÉDIO      Q.FORNECIDA", "")
                ' Clearing the previous document number forces the document header below to print
                ' under each new title.
                locnrDocumentoAnt = ""
                If chkImprimeNrNFe.Value = CheckState.Checked Then
                    LocNrNFEAnt = ""
                End If
            End If
            ' The document header line holds the number right-aligned in 15 from column 1, then
            ' location, project and emission date. It prints only when the number differs from
            ' locnrDocumentoAnt.
            If locnrDocumentoAnt <> snpMovimento("nrDocumento").Value Then
                locLinha = Space(132)
                supMontaLinha(locLinha, snpMovimento("nrDocumento").Value, 15, "D", 1)
                ' Mid from position 2 drops the first character of the location text looked up for
                ' the órgão and the movement year.
                supMontaLinha(locLinha, Mid(funProcuraLocalizacao_CM(snpMovimento("cdOrgaoReduzido").Value, Year(snpMovimento("dtMovimento").Value), "TODOS"), 2), 60, "E", 17)
                locCdProjeto = funProcuracdProjetoRequisicao(snpMovimento("cdAlmoxarifado").Value, snpMovimento("nrDocumento").Value)
                ' The project shows as code, hyphen and description, cut to 40 characters.
                supMontaLinha(locLinha, Left(locCdProjeto & "-" & funProcuraDsProjeto(locCdProjeto), 40), 40, "E", 65)
                supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("dtEmissao").Value, "dd/mm/yyyy", 0, 0), 10, "E", 103)
                supImprimeLinha(locLinha, "")

            End If
            locLinha = Space(132)
            ' The receipt column stays blank when the field is null.
            If Not IsNull(snpMovimento("nrRecibo")) Then
                supMontaLinha(locLinha, snpMovimento("nrRecibo").Value, 15, "D", 12)
            End If
            supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("cdMaterial").Value, "000000", 0, 0), 6, "D", 34)
            supMontaLinha(locLinha, Left(funProcuraDaProduto(snpMovimento("cdMaterial").Value, 1, 0), 17), 17, "E", 43)
            supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("qtdeRequisitada").Value, glbMascaraQtdeMaterial.Mascara(2), 0, 0), 14, "D", 58)
            supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(2), 0, 0), 14, "D", 73)
            supMontaLinha(locLinha, funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value), 3, "E", 91)
            ' Average cost prints with eight decimals. The last column is cost times quantity
            ' supplied with two decimals, so 2.5 × 4 prints 10.00.
            supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("vlCustoMedio").Value, "0.00000000", 0, 0), 17, "D", 96)
            supMontaLinha(locLinha, VB6Methods.Format6(snpMovimento("vlCustoMedio").Value * snpMovimento("qtdeSaida").Value, "0.00", 0, 0), 17, "D", 113)
            supImprimeLinha(locLinha, "")

        Catch ex As System.Exception
            ' A failure at any step shows the translated message, and the partly built line is not
            ' printed.
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the current movement's listed quantity, quantity and value to the locSaldo entry for
    ''' its warehouse and operation, creating that entry if none exists.
    ''' </summary>
    Private Sub subSomaOperacao()

        Try

            ' Linear search from index 1; the first matching entry is updated and the method
            ' returns at once.
            For locIndice = 1 To VB6ArrayMethods.UBound6(locSaldo, 1)
                If locSaldo(locIndice).cdAlmoxarifado = snpMovimento("cdAlmoxarifado").Value AndAlso locSaldo(locIndice).cdOperacao = snpMovimento("Operacao").Value Then
                    locSaldo(locIndice).sldQuantidadeListar += locQuantidadeListada
                    locSaldo(locIndice).sldQuantidade += locQuantidadeMovimento
                    locSaldo(locIndice).sldValor += locValorMovimento
                    Exit Sub
                End If
            Next locIndice

            ' With no match, the array grows by one while keeping existing entries, and the new
            ' last slot is filled; slot 0 stays unused.
            ReDim Preserve locSaldo(VB6ArrayMethods.UBound6(locSaldo, 1) + 1)
            locSaldo(VB6ArrayMethods.UBound6(locSaldo, 1)).cdAlmoxarifado = snpMovimento("cdAlmoxarifado").Value
            locSaldo(VB6ArrayMethods.UBound6(locSaldo, 1)).cdOperacao = snpMovimento("Operacao").Value
            locSaldo(VB6ArrayMethods.UBound6(locSaldo, 1)).sldQuantidadeListar = locQuantidadeListada
            locSaldo(VB6ArrayMethods.UBound6(locSaldo, 1)).sldQuantidade = locQuantidadeMovimento
            locSaldo(VB6ArrayMethods.UBound6(locSaldo, 1)).sldValor = locValorMovimento

        Catch ex As System.Exception
            supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        End Try
    End Sub
    ''' <summary>
    ''' Prints the grand total block from locQuantidadeTotal, locQtdeOperacaoTotal and
    ''' locValorOperacaoTotal, then zeroes them.
    ''' </summary>
    Private Sub subTotalGeral()

    On Error GoTo Erro_subTotalGeral

        ' Unless a page was just started, closes the current page with a blank line and footer so
        ' the grand total starts on a new page.
        If Not glbSaltouPagina Then
            supImprimeLinha("", "")
            subAddRodape()
            supNovaPagina()
        End If
        locLinha = "TOTAL GERAL LISTADO   "
        supImprimeLinha(locLinha, "<N>")
        locLinha = "         *TOTAIS                          ------- QTDE IMPRESSO--------- QUANTIDADE ------------------ VALOR --------------------"
        supImprimeLinha(locLinha, "<N>")

        For locIndice = 0 To 15
            ' Same per-code rule as the date break: the count must be positive, and code 11 prints
            ' only when the checkbox is checked.
            If locQuantidadeTotal(locIndice) > 0 Then
                If locIndice <> 11 Or (locIndice = 11 And ChkExibir_Ajuste_Saldo_Lotes.Value = CheckState.Checked) Then
                    locLinha = Space(132)
                    supMontaLinha(locLinha, Mid(locLinhaOperacao, locIndice * 30 + 1, 30), 30, "E", 19)
                    ' Here the count is formatted with the first quantity mask rather than the
                    ' fixed "#,##0.00" used in the warehouse break.
                    supMontaLinha(locLinha, VB6Methods.Format6(locQuantidadeTotal(locIndice), glbMascaraQtdeMaterial.Mascara(1), 0, 0), 10, "D", 54)
                    supMontaLinha(locLinha, If(locIndice = 11, VB6Methods.String6(17, " "), VB6Methods.Format6(locQtdeOperacaoTotal(locIndice), glbMascaraQtdeMaterial.Mascara(1), 0, 0)), 17, "D", 67)
                    supMontaLinha(locLinha, If(locIndice = 11, VB6Methods.String6(19, " "), VB6Methods.Format6(locValorOperacaoTotal(locIndice), (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)), 19, "D", 90)
                    supImprimeLinha(locLinha, "")
                End If
            End If
        Next locIndice

        Dim locTotalEntrada As Decimal
        Dim locTotalSaida As Decimal
        Dim txtLinhaTot As String

        txtLinhaTot = ""
        supImprimeLinha(txtLinhaTot, "")

        ' Uses the same entry and exit code sets as subQuebraData, so codes 11 to 14 again enter
        ' neither sum.
        locTotalEntrada = locValorOperacaoTotal(0) + _
                          locValorOperacaoTotal(3) + _
                          locValorOperacaoTotal(6) + _
                          locValorOperacaoTotal(7) + _
                          locValorOperacaoTotal(8) + _
                          locValorOperacaoTotal(10)


        locLinha = locLinhaTotalEntrada
        locLinha += VB6Methods.String6(54 - VB6Methods.Len6(VB6Methods.Format6(locTotalEntrada, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)), " ") & VB6Methods.Format6(locTotalEntrada, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)
        supImprimeLinha(locLinha, "<N>")

        locTotalSaida = locValorOperacaoTotal(1) + _
                        locValorOperacaoTotal(2) + _
                        locValorOperacaoTotal(4) + _
                        locValorOperacaoTotal(5) + _
                        locValorOperacaoTotal(9) + _
                        locValorOperacaoTotal(15)

        locLinha = locLinhaTotalSaida
        locLinha += VB6Methods.String6(54 - VB6Methods.Len6(VB6Methods.Format6(locTotalSaida, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)), " ") & VB6Methods.Format6(locTotalSaida, (If(Me.chkexibir_total_08_casas_decimais.Value = 1, "#,##0.00000000", "#,##0.00")), 0, 0)
        supImprimeLinha(locLinha, "<N>")
        txtLinhaTot = ""
        supImprimeLinha(txtLinhaTot, "")

        ' Clears the grand totals so a later report run accumulates from zero.
        For locIndice = 0 To 15
            locQuantidadeTotal(locIndice) = 0
            locValorOperacaoTotal(locIndice) = 0
            locQtdeOperacaoTotal(locIndice) = 0
        Next locIndice

        Exit Sub

Erro_subTotalGeral:

        ' Errors show the translated message and exit, skipping the reset of the grand totals.
        supSMsgBox(supRetornaErroTraduzido([Err], True), vbCritical)
        Exit Sub
        Resume

    End Sub


End Class
