Imports Torravo.CM
Imports Xunit

''' <summary>Pedido: a backwards period and a period without orders are refused with the screen's messages.</summary>
Public Class RelatorioPedidoRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemPedidos()
        Dim locMensagens As New List(Of String)
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locAnterior = New Date(Today.Year, Today.Month, 1).AddMonths(-1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmRelatorioPedido)(locMdi.mnuRPedido)
                            Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicial)
                            Sessao.Digita(locForm, locForm.mskdtInicial, locFinal, locForm.mskdtFinal)
                            Sessao.Digita(locForm, locForm.mskdtFinal, locAnterior, locForm.sbbButtonBar)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            Sessao.Digita(locForm, locForm.mskdtInicial, locAnterior, locForm.mskdtFinal)
                            Sessao.Digita(locForm, locForm.mskdtFinal, locFinal, locForm.sbbButtonBar)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locRelatorio = Sessao.Relatorio()
                            locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                            locForm.Close()
                        End Using
                    End Sub)

        Assert.Equal({"O data final deve ser maior que a data inicial!",
                      "Não existem Pedidos para a seleção!",
                      "Não existem Pedidos para a seleção!"}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
