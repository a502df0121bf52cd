Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Pedido por Produto (mnuRPedidoMaterial): a material's purchase orders of the period, ordered and received.</summary>
Public Class RelatorioPedidoMaterialTests

    ''' <summary>
    ''' Two orders of the same warehouse, each with one paper item, so the material's report lists
    ''' both and counts 2.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOsPedidosDoMaterialNoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' Orders 76 and 77 are dated today and carry process numbers 7 and 8.
                            ' Their items ask for 8 and 4 of paper and have received 3 and 0,
                            ' which the expected lines show as 8,0000 3,0000 and 4,0000 0,0000.
                            Cadastros.Executa("INSERT INTO Pedido (cdAlmoxarifado, nrPedido, dtPedido, dtEmissao, dtMovimento, inAplicacao, nrProcesso, dtAnoProcesso) VALUES (@p0, @p1, @p2, @p2, @p2, @p3, 7, @p4)", locAlmoxarifado, "76", Today, "C", Today.Year)
                            Cadastros.Executa("INSERT INTO Pedido (cdAlmoxarifado, nrPedido, dtPedido, dtEmissao, dtMovimento, inAplicacao, nrProcesso, dtAnoProcesso) VALUES (@p0, @p1, @p2, @p2, @p2, @p3, 8, @p4)", locAlmoxarifado, "77", Today, "C", Today.Year)
                            Cadastros.Executa("INSERT INTO ItemPedido (cdAlmoxarifado, nrPedido, cdMaterial, qtdePedida, qtdeRecebida) VALUES (@p0, @p1, @p2, 8, 3)", locAlmoxarifado, "76", locPapel)
                            Cadastros.Executa("INSERT INTO ItemPedido (cdAlmoxarifado, nrPedido, cdMaterial, qtdePedida, qtdeRecebida) VALUES (@p0, @p1, @p2, 4, 0)", locAlmoxarifado, "77", locPapel)
                            ' The process year goes into a column two characters wide.
                            locEsperado = {locAlmoxarifado & " - ALMOXARIFADO DE TESTE 76 " & Today.ToString("dd/MM/yyyy") & " 7 " & CStr(Today.Year).Substring(0, 2),
                                           locPapel & " - PAPEL A4 DE TESTE UT 8,0000 3,0000",
                                           locAlmoxarifado & " - ALMOXARIFADO DE TESTE 77 " & Today.ToString("dd/MM/yyyy") & " 8 " & CStr(Today.Year).Substring(0, 2),
                                           locPapel & " - PAPEL A4 DE TESTE UT 4,0000 0,0000",
                                           "Quantidade de Pedidos Listados: 2"}
                            ' Only the material code is typed, with focus moving on to the class
                            ' field. The period stays as the screen brings it, and today's two
                            ' orders fall inside it.
                            locLinhas = Sessao.Imprime(Of frmRelatorioPedidoMaterial)(locMdi.mnuRPedidoMaterial, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdProduto, CStr(locPapel), locForm.mskcdClasseReduzido))
                        End Sub)

        ' Checks the printed lines against locEsperado; the messages the screen raised are passed
        ' in with them.
        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
