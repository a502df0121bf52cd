Imports Torravo.CM
Imports Xunit

''' <summary>Produtos sem Movimentação: a backwards period and a warehouse without balances are refused with the screen's messages.</summary>
Public Class RelatorioProdutoSemMovimentoRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemProdutos()
        Dim locMensagens As New List(Of String)
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locInicial = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
                            Dim locAnterior = New Date(Today.Year, Today.Month, 1).AddMonths(-1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmRelatorioProdutoSemMovimento)(locMdi.mnuRProdutoSMovimento)
                            Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicio)
                            Sessao.Digita(locForm, locForm.mskdtInicio, locFinal, locForm.mskdtFim)
                            Sessao.Digita(locForm, locForm.mskdtFim, locAnterior, locForm.sbbButtonBar)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            ' Then a period without movements.
                            Sessao.Digita(locForm, locForm.mskdtInicio, locAnterior, locForm.mskdtFim)
                            Sessao.Digita(locForm, locForm.mskdtFim, locAnterior, locForm.sbbButtonBar)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locRelatorio = Sessao.Relatorio()
                            locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                            locForm.Close()
                        End Using
                    End Sub)

        Assert.Equal({"O período final deve ser maior que o inicial.",
                      "A data inicial não pode ser maior que a data final.",
                      "Não existem Produtos sem movimentação no período selecionado !"}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
