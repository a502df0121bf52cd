Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Fabricante por Produto (mnuConsultaFabricanteProduto): the materials of a manufacturer; some filter is required.</summary>
Public Class ConsultaFabricanteProdutoTests

    <Fact>
    Public Sub ListaOsProdutosDoFabricanteEExigeUmFiltro()
        Dim locLinhas As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locOutro = locDados.Material("LAPIS DE TESTE")
                            ' This manufacturer gets the paper and the pen. The pencil goes to a
                            ' second manufacturer, so filtering by this code must leave the pencil
                            ' out.
                            Dim locFabricante = locDados.Fabricante("FABRICA DE PAPEIS DE TESTE", locPapel, locCaneta)
                            locDados.Fabricante("OUTRA FABRICA DE TESTE", locOutro)
                            locEsperadas.Add(locFabricante & "|FABRICA DE PAPEIS DE TESTE|" & locPapel & "|PAPEL A4 DE TESTE")
                            locEsperadas.Add(locFabricante & "|FABRICA DE PAPEIS DE TESTE|" & locCaneta & "|CANETA AZUL DE TESTE")

                            Sessao.NaTela(Of frmConsultaFabricanteProduto)(locMdi.mnuConsultaFabricanteProduto, locMensagens,
                                Sub(locForm)
                                    ' Consulta is pressed before any filter is typed. This first
                                    ' press produces the single message asserted at the end; the
                                    ' rows read later come from the second press.
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    Sessao.Digita(locForm, locForm.mskcdFabricante, CStr(locFabricante), locForm.mskcdMaterial)
                                    ' The assertion compares the lists in order. Under this
                                    ' ordering option the paper row must come before the pen row.
                                    locForm.optOrdem2.Checked = True
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    locLinhas.AddRange(Sessao.Linhas(locForm.trgFabricanteProduto, 1, 2, 3, 4))
                                End Sub)
                        End Sub)

        ' Exactly one message is expected, so the second, filtered press must raise none.
        Assert.Equal({"É necessário informar ao menos um filtro para efetuar a consulta."}, locMensagens)
        Assert.Equal(locEsperadas, locLinhas)
    End Sub

End Class
