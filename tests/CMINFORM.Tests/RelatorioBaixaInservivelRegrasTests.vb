Imports Torravo.CM
Imports Xunit

''' <summary>Baixa de Inservível: a backwards period and a period without write-offs are refused with the screen's messages.</summary>
Public Class RelatorioBaixaInservivelRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemBaixas()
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
                            Dim locForm = Sessao.Abre(Of frmRelBaixaInservivel)(locMdi.mnuRBaixaInservivel)
                            Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicial)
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

        Assert.Equal({"Data final não pode ser menor que a data inicial!",
                      "Data Inicial maior que a final !",
                      "Data final não pode ser menor que a data inicial!",
                      "Não existe movimento neste período."}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
