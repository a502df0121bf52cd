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

    ''' <summary>
    ''' A warehouse whose own stock levels leave the minimum at zero takes warehouse 0's: the
    ''' suggestion and the minimum shown are that default's, also with only materials that have a
    ''' minimum asked for.
    ''' </summary>
    <Fact>
    Public Sub SemMinimoProprioUsaODoAlmoxarifadoZero()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            locDados.Saldo(locAlmox, locPapel, 7, 17.5D)
                            locDados.NiveisEstoque(locAlmox, locPapel, 0, 0, 0)
                            locDados.NiveisEstoque(0, locPapel, 10, 30, 50, 20)
                            ' Warehouse 0: minimum 10 plus 20% is 12, less 7 in stock: buy 5; listed again with the box ticked.
                            Dim locLinha = locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO DE TESTE|" & locPapel & "|PAPEL A4 DE TESTE|UT|7|10|5"
                            locEsperadas.AddRange({locLinha, locLinha})

                            Sessao.NaTela(Of frmConsultaSugestaoCompra)(locMdi.mnuCSugestao, locMensagens,
                                Sub(locForm)
                                    For Each locMinimo In {0, 1}
                                        Sessao.Aperta(locForm.sbbButtonBar, "Limpa")
                                        Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                        locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.chkBloqueado)
                                        locForm.chkinEstoqueMinimo.Value = locMinimo
                                        Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                        locLinhas.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgSugestaoCompra, 1, 3, 4, 5, 6, 7, 8, 9), -1, 5))
                                    Next
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
