Imports Torravo.CM
Imports Xunit

''' <summary>Nota de Compra: a backwards period and a period without notes are refused with the screen's messages.</summary>
Public Class RelatorioNotaCompraRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioESemNotas()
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
                            Dim locForm = Sessao.Abre(Of frmRelatorioNotaCompra)(locMdi.mnuRNota)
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

        Assert.Equal({"A data inicial não pode ser maior que a data final.",
                      "Data inicial maior que a final !",
                      "A data inicial não pode ser maior que a data final.",
                      "Não há notas de compra com esta seleção."}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
