Imports Torravo.CM
Imports Xunit

''' <summary>Histórico de Preços: a backwards period and a period without purchases are refused with the screen's messages.</summary>
Public Class RelatorioHistoricoPrecoRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemCompras()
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
                            Dim locForm = Sessao.Abre(Of frmRelatorioHistoricoPreco)(locMdi.mnuRHistoricoPreco)
                            Sessao.Digita(locForm, locForm.mskdtInicial, locInicial, locForm.mskdtInicial)
                            Sessao.Digita(locForm, locForm.mskdtInicial, locFinal, locForm.mskdtFinal)
                            Sessao.Digita(locForm, locForm.mskdtFinal, locAnterior, locForm.sbbButtonBar)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            ' Then a period without movements.
                            Sessao.Digita(locForm, locForm.mskdtInicial, locAnterior, locForm.mskdtFinal)
                            Sessao.Digita(locForm, locForm.mskdtFinal, locAnterior, locForm.sbbButtonBar)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locRelatorio = Sessao.Relatorio()
                            locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                            locForm.Close()
                        End Using
                    End Sub)

        Assert.Equal({"Data inicial maior que a final !",
                      "Data inicial maior que a final !",
                      "Data inicial maior que a final !",
                      "Não existem dados a imprimir !"}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
