Imports Torravo.CM
Imports Xunit

''' <summary>Pedido por Produto: a material without orders in the period is refused with the screen's message.</summary>
Public Class RelatorioPedidoMaterialRegrasTests

    ''' <summary>
    ''' No order is inserted, so the paper material typed has none in the period from the first day
    ''' of last month to today, and the screen refuses it.
    ''' </summary>
    <Fact>
    Public Sub MaterialSemPedidos()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAnterior = New Date(Today.Year, Today.Month, 1).AddMonths(-1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            ' Imprime fills locMensagens with the messages the screen raised and
                            ' returns the printed lines. The refusal must leave those lines empty.
                            locRelatorio = Sessao.Imprime(Of frmRelatorioPedidoMaterial)(locMdi.mnuRPedidoMaterial, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskcdProduto, CStr(locDados.Material("PAPEL A4 DE TESTE")),
                                                    locForm.mskdtInicial, locAnterior, locForm.mskdtFinal, locFinal, locForm.sbbButtonBar)
                                End Sub)
                        End Sub)

        ' Exactly one refusal is expected. A second message would mean the screen also complained
        ' about the dates or the material.
        Assert.Equal({"Não existem Pedidos para a seleção!"}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
