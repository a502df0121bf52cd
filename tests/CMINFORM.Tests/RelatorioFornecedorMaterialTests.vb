Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Fornecedor por Produto (mnuRForMaterial): each supplier of a material, with its
''' last purchase (date, quantity, value and unit cost).
''' </summary>
Public Class RelatorioFornecedorMaterialTests

    ''' <summary>
    ''' Two suppliers linked to the paper each deliver one note today: 10 at 2,50 and 4 at 3,00.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOsFornecedoresDoMaterialComAUltimaCompra()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The code each Fornecedor call returns begins that supplier's printed
                            ' line.
                            Dim locPapelaria = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locDistribuidora = locDados.Fornecedor("DISTRIBUIDORA DE TESTE")
                            locDados.Fornece(locPapelaria, locPapel)
                            locDados.Fornece(locDistribuidora, locPapel)
                            locDados.Nota(locAlmoxarifado, locPapelaria, "501", Today, locPapel, 10, 2.5D)
                            locDados.Nota(locAlmoxarifado, locDistribuidora, "502", Today, locPapel, 4, 3D)
                            Dim locData = Today.ToString("dd/MM/yyyy")
                            ' Each supplier's line holds its note number, date, quantity, value
                            ' and unit cost: 10 × 2,50 = 25,00 and 4 × 3,00 = 12,00. Quantity and
                            ' unit cost print with four decimals and value with two.
                            locEsperado = {"Material de Consumo " & locPapel & " - PAPEL A4 DE TESTE",
                                           locPapelaria & " - PAPELARIA DE TESTE 501 " & locData & " 10,0000 25,00 2,5000",
                                           locDistribuidora & " - DISTRIBUIDORA DE TESTE 502 " & locData & " 4,0000 12,00 3,0000",
                                           "Total de produtos listados: 1"}

                            ' Only the material code is typed. The closing count is 1 because a
                            ' single material heads both supplier lines.
                            locLinhas = Sessao.Imprime(Of frmRelFornecedorMaterial)(locMdi.mnuRForMaterial, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdProduto, CStr(locPapel), locForm.mskcdClasseReduzido))
                        End Sub)

        ' The report sorts by material only, so the material's two suppliers may come in either order.
        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens, 1, 2)
    End Sub

End Class
