Imports Torravo.CM
Imports Xunit

''' <summary>Validade por Local Físico: without a management unit it looks into every one (none has lots: the screen's message), a backwards period and a period without lots are refused with the screen's messages.</summary>
Public Class RelatorioVencimentoPorLocalRegrasTests

    <Fact>
    Public Sub SemUnidadeGestoraPeriodoAoContrarioESemLotes()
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
                            Dim locForm = Sessao.Abre(Of frmRelVencimentoPorLocal)(locMdi.mnuRValLocal)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            Sessao.Digita(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora), locForm.mskcdAlmoxarifado)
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

        Assert.Equal({"Não há dados a serem impressos.",
                      "A data inicial não pode ser maior que a data final.",
                      "A data inicial não pode ser maior que a data final.",
                      "Não há dados a serem impressos."}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
