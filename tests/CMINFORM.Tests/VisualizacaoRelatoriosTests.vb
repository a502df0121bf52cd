Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Visualização de Relatórios (mnuVisualizacaoRelatorios): the last report printed is
''' shown again, from its file.
''' </summary>
Public Class VisualizacaoRelatoriosTests

    <Fact>
    Public Sub MostraDeNovoOUltimoRelatorio()
        Dim locImpresso As List(Of String) = Nothing
        Dim locVisto As List(Of String) = Nothing
        Dim locLinha As String = ""
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCategoria = locDados.Tabela("Categoria", "cdCategoria", "dsCategoria", "CATEGORIA DE TESTE")
                            ' The expected line is the value Tabela gives back for the new
                            ' category followed by its description, as the printed category table
                            ' is checked to show it.
                            locLinha = locCategoria & " CATEGORIA DE TESTE"
                            Dim locForm = Sessao.Abre(Of frmImprimeTabelas)(locMdi.mnuRCategoria)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            ' The report is captured before the form closes, so it is the one
                            ' produced by Imprime.
                            locImpresso = Sessao.Relatorio()
                            locForm.Close()

                            locMdi.mnuVisualizacaoRelatorios.PerformClick()
                            locVisto = Sessao.Relatorio()
                        End Sub)

        Assert.Contains(locLinha, locImpresso)
        ' Whole line lists are compared, so the viewer must show the same report, not just the
        ' category line.
        Assert.Equal(locImpresso, locVisto)
    End Sub

End Class
