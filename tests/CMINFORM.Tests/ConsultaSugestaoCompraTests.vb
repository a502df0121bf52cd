Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Sugestão de Compra (mnuCSugestao): the materials at or below their minimum, with the quantity to buy (minimum plus its reorder percentage, less the balance).</summary>
Public Class ConsultaSugestaoCompraTests

    <Fact>
    Public Sub SugereComprarOQueFaltaParaOMinimoMaisAReposicao()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locPapel As Integer
                            Dim locAlmox = locDados.AbaixoDoMinimo(locPapel)
                            ' Paper: minimum 10 plus 20% is 12, less 7 in stock: buy 5. The pen is above its minimum.
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO DE TESTE|" & locPapel & "|PAPEL A4 DE TESTE|UT|7|10|5")

                            Sessao.NaTela(Of frmConsultaSugestaoCompra)(locMdi.mnuCSugestao, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.chkBloqueado)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Quantities come in the scale of their columns: read as numbers.
                                    locLinhas.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgSugestaoCompra, 1, 3, 4, 5, 6, 7, 8, 9), -1, 5))
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
