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
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            locDados.Saldo(locAlmox, locPapel, 3, 6)
                            locDados.Saldo(locAlmox, locCaneta, 20, 20)
                            ' Paper: minimum 5 plus 20% is 6, less 3 in stock: buy 3. The pen is above its minimum.
                            locDados.NiveisEstoque(locAlmox, locPapel, 5, 10, 30, 20)
                            locDados.NiveisEstoque(locAlmox, locCaneta, 5, 10, 30)
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO CENTRAL DE TESTE|" & locPapel & "|PAPEL A4 DE TESTE|UT|3|5|3")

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
