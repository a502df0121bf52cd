Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Nota de Compra (mnuRNota): a warehouse's purchase notes of the period, each with its items, and the grand total.</summary>
Public Class RelatorioNotaCompraTests

    <Fact>
    Public Sub ImprimeAsNotasDoAlmoxarifadoComItensETotal()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            ' Two separate notes, 501 for 10 × 2,50 = 25,00 and 502 for 4 × 1,50 =
                            ' 6,00.
                            locDados.Nota(locAlmoxarifado, locFornecedor, "501", Today, locPapel, 10, 2.5D)
                            locDados.Nota(locAlmoxarifado, locFornecedor, "502", Today, locCaneta, 4, 1.5D)
                            Dim locData = Today.ToString("dd/MM/yyyy")
                            ' Each note heading repeats the warehouse and supplier, shows the note
                            ' number followed by /1, the date twice and the note's total; its item
                            ' line follows with the unit price at four decimals, and TOTAL GERAL
                            ' is 25,00 + 6,00 = 31,00.
                            locEsperado = {locAlmoxarifado & " " & locFornecedor & " - FORNECEDOR DE TESTE 501/1 " & locData & " " & locData & " 25,00",
                                           locPapel & " PAPEL A4 DE TESTE UT 10,0000 2,5000 25,00",
                                           locAlmoxarifado & " " & locFornecedor & " - FORNECEDOR DE TESTE 502/1 " & locData & " " & locData & " 6,00",
                                           locCaneta & " CANETA AZUL DE TESTE UT 4,0000 1,5000 6,00",
                                           "TOTAL GERAL 31,00"}

                            ' Only the warehouse code is typed before printing.
                            locLinhas = Sessao.Imprime(Of frmRelatorioNotaCompra)(locMdi.mnuRNota, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdCategoria))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
