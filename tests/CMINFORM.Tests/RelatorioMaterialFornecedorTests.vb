Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Produto por Fornecedor (mnuRMaterialF): each supplier of a code range with the
''' materials it supplied in the period.
''' </summary>
Public Class RelatorioMaterialFornecedorTests

    <Fact>
    Public Sub ImprimeOsMateriaisDeCadaFornecedor()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locPapelaria = locDados.Fornecedor("PAPELARIA DE TESTE")
                            ' Ties the stationery supplier to both materials before their notes
                            ' are recorded.
                            locDados.Fornece(locPapelaria, locPapel, locCaneta)
                            ' 10 units at 2,50 give a product total of 25,00.
                            locDados.Nota(locAlmoxarifado, locPapelaria, "501", Today, locPapel, 10, 2.5D)
                            ' 4 units at 1,50 give 6,00.
                            locDados.Nota(locAlmoxarifado, locPapelaria, "502", Today, locCaneta, 4, 1.5D)
                            Dim locDistribuidora = locDados.Fornecedor("DISTRIBUIDORA DE TESTE")
                            locDados.Fornece(locDistribuidora, locPapel)
                            ' The same paper from a second supplier, 2 units at 3,00, gives 6,00
                            ' and is listed under this supplier only.
                            locDados.Nota(locAlmoxarifado, locDistribuidora, "503", Today, locPapel, 2, 3D)
                            Dim locData = Today.ToString("dd/MM/yyyy")
                            ' The grand total of 37,00 is 25,00 + 6,00 + 6,00 across both
                            ' suppliers; material codes are padded to six digits, so 42 prints as
                            ' 000042, and prices show two decimals while quantities show four.
                            locEsperado = {"Fornecedor: " & locPapelaria & " - PAPELARIA DE TESTE",
                                           "Material de Consumo " & locPapel.ToString("000000") & " - PAPEL A4 DE TESTE 501 " & locData & " 10,0000 2,50 2,50",
                                           "Total por Produto: 25,00",
                                           "Material de Consumo " & locCaneta.ToString("000000") & " - CANETA AZUL DE TESTE 502 " & locData & " 4,0000 1,50 1,50",
                                           "Total por Produto: 6,00",
                                           "Fornecedor: " & locDistribuidora & " - DISTRIBUIDORA DE TESTE",
                                           "Material de Consumo " & locPapel.ToString("000000") & " - PAPEL A4 DE TESTE 503 " & locData & " 2,0000 3,00 3,00",
                                           "Total por Produto: 6,00",
                                           "Total por Fornecedor: 6,00",
                                           "Total Geral: 37,00",
                                           "Total de Fornecedores Listados: 2"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioMaterialFornecedor)(locMdi.mnuRMaterialF, locMensagens,
                                Sub(locForm)
                                    ' The supplier range runs from the first supplier's code to
                                    ' the second's; no period is typed.
                                    Sessao.Preenche(locForm, locForm.mskcdFornecedorInicial, CStr(locPapelaria),
                                                    locForm.mskcdFornecedorFinal, CStr(locDistribuidora), locForm.mskcdProduto)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    <Fact>
    Public Sub ImprimeOTotalDeCadaFornecedor()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locPapelaria = locDados.Fornecedor("PAPELARIA DE TESTE")
                            ' One material per supplier, so each supplier's total equals its
                            ' single note.
                            locDados.Fornece(locPapelaria, locPapel)
                            locDados.Nota(locAlmoxarifado, locPapelaria, "501", Today, locPapel, 10, 2.5D)
                            Dim locDistribuidora = locDados.Fornecedor("DISTRIBUIDORA DE TESTE")
                            locDados.Fornece(locDistribuidora, locPapel)
                            locDados.Nota(locAlmoxarifado, locDistribuidora, "503", Today, locPapel, 2, 3D)
                            ' 25,00 for the stationery supplier (10 × 2,50), 6,00 for the
                            ' distributor (2 × 3,00), and 31,00 overall; only supplier headings
                            ' and totals are expected here.
                            locEsperado = {"Fornecedor: " & locPapelaria & " - PAPELARIA DE TESTE",
                                           "Total por Fornecedor: 25,00",
                                           "Fornecedor: " & locDistribuidora & " - DISTRIBUIDORA DE TESTE",
                                           "Total por Fornecedor: 6,00",
                                           "Total Geral: 31,00"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioMaterialFornecedor)(locMdi.mnuRMaterialF, locMensagens,
                                Sub(locForm)
                                    ' Same supplier range as in the first test.
                                    Sessao.Preenche(locForm, locForm.mskcdFornecedorInicial, CStr(locPapelaria),
                                                    locForm.mskcdFornecedorFinal, CStr(locDistribuidora), locForm.mskcdProduto)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
