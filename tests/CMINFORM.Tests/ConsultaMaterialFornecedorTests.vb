Imports Torravo.CM
Imports Xunit

''' <summary>
''' Consultas > Fornecedor por Produto (mnuConsultaFornecedorMaterial, frmConsultaMaterialFornecedor)
''' and Produto por Fornecedor (mnuConsultaMaterialFornecedor, frmConsultaFornecedorMaterial): who
''' supplies a material, what a supplier supplies, each with its last purchase.
''' </summary>
Public Class ConsultaMaterialFornecedorTests

    <Fact>
    Public Sub FornecedorPorProdutoMostraOsFornecedoresDoMaterialComAUltimaCompra()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locPapelaria = locDados.Fornecedor("PAPELARIA DE TESTE")
                            Dim locGrafica = locDados.Fornecedor("GRAFICA DE TESTE")
                            locDados.Fornece(locPapelaria, locPapel)
                            ' Both suppliers are linked to the paper, but only the stationer has
                            ' notes.
                            locDados.Fornece(locGrafica, locPapel)
                            locDados.Nota(locAlmox, locPapelaria, "101", Today.AddDays(-20), locPapel, 4, 3)
                            ' Of the two notes, the one from two days ago is the latest. It is
                            ' expected to appear: 10 units, 10 × 2.5 = 25,00, unit price 2,5000.
                            ' The note from 20 days ago (4 × 3) is not expected.
                            locDados.Nota(locAlmox, locPapelaria, "102", Today.AddDays(-2), locPapel, 10, 2.5D)
                            locEsperadas.Add("PAPEL A4 DE TESTE|PAPELARIA DE TESTE|" & Today.AddDays(-2).ToString("dd/MM/yyyy") & "|10,0000|25,00|2,5000")
                            ' With no purchase, the printing shop's row has an empty date and
                            ' zeros for quantity, value and price.
                            locEsperadas.Add("PAPEL A4 DE TESTE|GRAFICA DE TESTE||0,0000|0,00|0,0000")

                            Sessao.NaTela(Of frmConsultaMaterialFornecedor)(locMdi.mnuConsultaFornecedorMaterial, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.trgMaterialFornecedor)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Column 4 is skipped. Six values are read: material,
                                    ' supplier, date, quantity, value and unit price.
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgMaterialFornecedor, 3, 5, 6, 7, 8, 9))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' Both lists are sorted before comparing, so the grid's row order doesn't matter; only the
        ' rows themselves and their count do.
        Assert.Equal(locEsperadas.OrderBy(Function(l) l), locLinhas.OrderBy(Function(l) l))
    End Sub

    <Fact>
    Public Sub ProdutoPorFornecedorMostraOsMateriaisDoFornecedorComAUltimaCompra()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locPapelaria = locDados.Fornecedor("PAPELARIA DE TESTE")
                            ' One call links both materials to the stationer. Only the paper gets
                            ' a note.
                            locDados.Fornece(locPapelaria, locPapel, locCaneta)
                            locDados.Nota(locAlmox, locPapelaria, "102", Today.AddDays(-2), locPapel, 10, 2.5D)
                            locEsperadas.Add("PAPELARIA DE TESTE|PAPEL A4 DE TESTE|" & Today.AddDays(-2).ToString("dd/MM/yyyy") & "|10,0000|25,00|2,5000")
                            ' The pen, never bought, is expected with an empty date and zero
                            ' quantity, value and price.
                            locEsperadas.Add("PAPELARIA DE TESTE|CANETA AZUL DE TESTE||0,0000|0,00|0,0000")

                            Sessao.NaTela(Of frmConsultaFornecedorMaterial)(locMdi.mnuConsultaMaterialFornecedor, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdFornecedor, CStr(locPapelaria), locForm.trgFornecedorMaterial)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgFornecedorMaterial, 3, 5, 6, 7, 8, 9))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' As above, the sort makes the comparison independent of grid order.
        Assert.Equal(locEsperadas.OrderBy(Function(l) l), locLinhas.OrderBy(Function(l) l))
    End Sub

End Class
