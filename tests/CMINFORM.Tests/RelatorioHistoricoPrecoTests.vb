Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Histórico de Preços (mnuRHistoricoPreco): a material's purchases of the period, one line each, with quantity, unit price and value.</summary>
Public Class RelatorioHistoricoPrecoTests

    ''' <summary>
    ''' Two notes from one supplier for the paper, both dated today (10 at 2,50 and 4 at 3,00),
    ''' print as two lines under one material heading. The total counts that one material.
    ''' </summary>
    <Fact>
    Public Sub ImprimeAsComprasDoMaterialNoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            locDados.Nota(locAlmoxarifado, locFornecedor, "501", Today, locPapel, 10, 2.5D)
                            locDados.Nota(locAlmoxarifado, locFornecedor, "502", Today, locPapel, 4, 3D)
                            ' The material code is padded to six digits. Quantity, unit price and
                            ' value all print with four decimals: 10 × 2,5000 = 25,0000 and 4 ×
                            ' 3,0000 = 12,0000.
                            locEsperado = {"Material de Consumo " & locPapel.ToString("000000") & " - PAPEL A4 DE TESTE Unidade de Medida: UT",
                                           Today.ToString("dd/MM/yyyy") & " FORNECEDOR DE TESTE 501 1 10,0000 2,5000 25,0000",
                                           Today.ToString("dd/MM/yyyy") & " FORNECEDOR DE TESTE 502 1 4,0000 3,0000 12,0000",
                                           "Total de produtos listados: 1"}

                            ' Only the material code is typed; the supplier and the dates are left
                            ' as the screen has them.
                            locLinhas = Sessao.Imprime(Of frmRelatorioHistoricoPreco)(locMdi.mnuRHistoricoPreco, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.mskcdFornecedor))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>
    ''' Each material gets one note from the same supplier. A material code of 0 with that supplier
    ''' typed prints both materials, each under its own heading, and a total of 2.
    ''' </summary>
    <Fact>
    Public Sub MaterialZeroImprimeTodosOsMateriais()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locFornecedor = locDados.Fornecedor("FORNECEDOR DE TESTE")
                            ' Paper: 10 × 2,50 = 25,0000. Pens: 4 × 3,00 = 12,0000.
                            locDados.Nota(locAlmoxarifado, locFornecedor, "501", Today, locPapel, 10, 2.5D)
                            locDados.Nota(locAlmoxarifado, locFornecedor, "502", Today, locCaneta, 4, 3D)
                            locEsperado = {"Material de Consumo " & locPapel.ToString("000000") & " - PAPEL A4 DE TESTE Unidade de Medida: UT",
                                           Today.ToString("dd/MM/yyyy") & " FORNECEDOR DE TESTE 501 1 10,0000 2,5000 25,0000",
                                           "Material de Consumo " & locCaneta.ToString("000000") & " - CANETA AZUL DE TESTE Unidade de Medida: UT",
                                           Today.ToString("dd/MM/yyyy") & " FORNECEDOR DE TESTE 502 1 4,0000 3,0000 12,0000",
                                           "Total de produtos listados: 2"}

                            ' The material field takes 0 in place of a code, and the supplier code
                            ' is typed as well.
                            locLinhas = Sessao.Imprime(Of frmRelatorioHistoricoPreco)(locMdi.mnuRHistoricoPreco, locMensagens,
                                Sub(locForm) Sessao.Preenche(locForm, locForm.mskcdMaterial, "0", locForm.mskcdFornecedor, CStr(locFornecedor), locForm.mskdtInicial))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
