Imports Torravo.CM
Imports Xunit

''' <summary>Produtos sem Movimentação: a backwards period and a warehouse without balances are refused with the screen's messages.</summary>
Public Class RelatorioProdutoSemMovimentoRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemProdutos()
        Assert.Equal({"O período final deve ser maior que o inicial.",
                      "A data inicial não pode ser maior que a data final.",
                      "Não existem Produtos sem movimentação no período selecionado !"},
                     Sessao.RecusasDoPeriodo(Of frmRelatorioProdutoSemMovimento)(Function(m) m.mnuRProdutoSMovimento, "mskdtInicio", "mskdtFim"))
    End Sub

End Class
