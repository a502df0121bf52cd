Imports Torravo.CM
Imports Xunit

''' <summary>Pedido: a backwards period and a period without orders are refused with the screen's messages.</summary>
Public Class RelatorioPedidoRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemPedidos()
        Assert.Equal({"O data final deve ser maior que a data inicial!",
                      "Não existem Pedidos para a seleção!",
                      "Não existem Pedidos para a seleção!"},
                     Sessao.RecusasDoPeriodo(Of frmRelatorioPedido)(Function(m) m.mnuRPedido, "mskdtInicial", "mskdtFinal", True))
    End Sub

End Class
