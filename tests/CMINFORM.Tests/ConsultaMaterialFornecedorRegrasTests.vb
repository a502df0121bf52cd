Imports Torravo.CM
Imports Xunit

''' <summary>
''' Consultas > Fornecedor por Produto (frmConsultaMaterialFornecedor): the last purchase shows its
''' value, quantity times unit price, and its unit cost, the price the note gave (vlCustoItem).
''' </summary>
Public Class ConsultaMaterialFornecedorRegrasTests

    <Fact>
    Public Sub AUltimaCompraMostraOValorTotalEOCustoUnitario()
        Dim locLinhas As New List(Of String)
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locPapelaria = locDados.Fornecedor("PAPELARIA DE TESTE")
                            locDados.Fornece(locPapelaria, locPapel)
                            locDados.Nota(locAlmox, locPapelaria, "102", Today.AddDays(-2), locPapel, 10, 2.5D)

                            Dim locForm = Sessao.Abre(Of frmConsultaMaterialFornecedor)(locMdi.mnuConsultaFornecedorMaterial)
                            Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.trgMaterialFornecedor)
                            Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                            locLinhas.AddRange(Sessao.Linhas(locForm.trgMaterialFornecedor, 7, 8, 9))
                            locForm.Close()
                        End Sub)

        Assert.Equal({"10,0000|25,00|2,5000"}, locLinhas.ToArray())
    End Sub

End Class
