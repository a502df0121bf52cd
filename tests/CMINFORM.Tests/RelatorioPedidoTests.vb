Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Pedido (mnuRPedido): a warehouse's purchase orders of the period with their items, ordered and received.</summary>
Public Class RelatorioPedidoTests

    ''' <summary>
    ''' One order with two items. The last number on each item line is ordered minus received: paper
    ''' 8 − 3 = 5, and pen 5 − 5 = 0.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOsPedidosDoAlmoxarifadoNoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            ' Dated today and bound to the same warehouse as both item rows below,
                            ' which join to it through cdAlmoxarifado and nrPedido "76".
                            Cadastros.Executa("INSERT INTO Pedido (cdAlmoxarifado, nrPedido, dtPedido, dtEmissao, dtMovimento, inAplicacao, nrProcesso, dtAnoProcesso) VALUES (@p0, @p1, @p2, @p2, @p2, @p3, 7, @p4)", locAlmoxarifado, "76", Today, "C", Today.Year)
                            Cadastros.Executa("INSERT INTO ItemPedido (cdAlmoxarifado, nrPedido, cdMaterial, qtdePedida, qtdeRecebida) VALUES (@p0, @p1, @p2, 8, 3)", locAlmoxarifado, "76", locPapel)
                            Cadastros.Executa("INSERT INTO ItemPedido (cdAlmoxarifado, nrPedido, cdMaterial, qtdePedida, qtdeRecebida) VALUES (@p0, @p1, @p2, 5, 5)", locAlmoxarifado, "76", locCaneta)
                            ' The header starts with the management unit padded to four digits.
                            ' Unlike the material report, the process year is printed in full
                            ' here.
                            locEsperado = {locDados.UnidadeGestora.ToString("0000") & " " & locAlmoxarifado & " - ALMOXARIFADO DE TESTE 76 " & Today.ToString("dd/MM/yyyy") & " 7 " & Today.Year,
                                           locPapel & " - PAPEL A4 DE TESTE UT 8,0000 3,0000 5,0000",
                                           locCaneta & " - CANETA AZUL DE TESTE UT 5,0000 5,0000 0,0000",
                                           "Quantidade de Pedidos Listados: 1"}
                            ' Only the warehouse is typed, with focus moving to the initial date;
                            ' the period keeps the screen's own dates, which take in today's
                            ' order.
                            locLinhas = Sessao.Imprime(Of frmRelatorioPedido)(locMdi.mnuRPedido, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicial))
                        End Sub)

        ' The order's items are read without an ORDER BY, so they may come in either order.
        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens, 1, 2)
    End Sub

    ''' <summary>An order of permanent goods (warehouse 0, Bens, as the Pedido de Bens screen writes it), Bens ticked and warehouse 0 typed: the order is printed.</summary>
    <Fact>
    Public Sub ImprimeOPedidoDeBensDoAlmoxarifadoZero()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' The order number below is "B" followed by this material's code, so
                            ' the row the Finally deletes is the one this test wrote.
                            Dim locMesa = locDados.Material("MESA DE TESTE", 2)
                            Dim locNumero = "B" & locMesa
                            Try
                                ' Warehouse 0 and application 'B' are written by hand, in the
                                ' shape the summary gives for orders of permanent goods.
                                Cadastros.Executa("INSERT INTO Pedido (cdAlmoxarifado, nrPedido, dtPedido, dtEmissao, dtMovimento, inAplicacao, nrProcesso, dtAnoProcesso) VALUES (0, @p0, @p1, @p1, @p1, 'B', 7, @p2)", locNumero, Today, Today.Year)
                                Cadastros.Executa("INSERT INTO ItemPedido (cdAlmoxarifado, nrPedido, cdMaterial, qtdePedida, qtdeRecebida) VALUES (0, @p0, @p1, 2, 0)", locNumero, locMesa)
                                ' Only the item line is expected: 2 ordered, 0 received, 2 still
                                ' due.
                                locEsperado = {locMesa & " - MESA DE TESTE UT 2,0000 0,0000 2,0000"}
                                locLinhas = Sessao.Imprime(Of frmRelatorioPedido)(locMdi.mnuRPedido, locMensagens,
                                    Sub(locForm)
                                        ' The first product-type box is cleared and the second
                                        ' ticked, so the search asks for Bens rather than
                                        ' consumption.
                                        locForm.chkTipoProduto0.Value = 0
                                        locForm.chkTipoProduto1.Value = 1
                                        ' Warehouse 0 is typed as text. The order above is stored
                                        ' under that code.
                                        Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, "0", locForm.mskdtInicial)
                                    End Sub)
                            Finally
                                ' Runs whether or not the report throws, so the warehouse-0 order
                                ' does not outlive the test.
                                Cadastros.Executa("DELETE FROM Pedido WHERE cdAlmoxarifado = 0 AND nrPedido = @p0", locNumero)
                            End Try
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
