Imports Torravo.CM
Imports Xunit

''' <summary>Consumo Mensal por Requisitante: a backwards period and one of more than 180 months are refused with the screen's messages; por Almoxarifado, a backwards period too.</summary>
Public Class RelatorioConsumoMensalRegrasTests

    <Fact>
    Public Sub PeriodoAoContrarioEExtensoDemais()
        ' This is a List because messages are added once, after both screens have run.
        Dim locMensagens As New List(Of String)
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' The message count is taken before any screen opens, so
                            ' MensagensDesde returns only what these two screens raised.
                            Dim locInicio = Sessao.Mensagens.Count
                            ' The screen is opened and driven by hand rather than through
                            ' Sessao.Imprime, because several print attempts are made on it.
                            Dim locForm = Sessao.Abre(Of frmRelatorioConsumoComparativoMensal)(locMdi.mnuRConsumoMensal)
                            ' A start in this month and an end in last month is inverted; the
                            ' expected list holds two messages for this first attempt.
                            Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("MM/yyyy"),
                                            locForm.mskdtFinal, Today.AddMonths(-1).ToString("MM/yyyy"), locForm.mskcdMaterial)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            ' Sixteen years back gives 192 months, more than 180, which is refused
                            ' as too long.
                            Sessao.Preenche(locForm, locForm.mskdtInicial, Today.AddYears(-16).ToString("MM/yyyy"),
                                            locForm.mskdtFinal, Today.ToString("MM/yyyy"), locForm.mskcdMaterial)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locForm.Close()
                            ' The per-warehouse screen gets the same inverted months and adds the
                            ' last two "Período Inicial maior" messages.
                            Dim locForm2 = Sessao.Abre(Of frmRelatorioConsumoComparativoMensal2)(locMdi.mnuRConsumoMensalAlmox)
                            Sessao.Preenche(locForm2, locForm2.mskdtInicial, Today.ToString("MM/yyyy"),
                                            locForm2.mskdtFinal, Today.AddMonths(-1).ToString("MM/yyyy"), locForm2.mskcdAlmoxarifado)
                            Sessao.Aperta(locForm2.sbbButtonBar, "Imprime")
                            locForm2.Close()
                            ' The report is read after both screens close, and it is empty because
                            ' every print was refused.
                            locRelatorio = Sessao.Relatorio()
                            locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                        End Sub)

        Assert.Equal({"Período Inicial maior que o Período Final.",
                      "Data Final menor que a inicial !",
                      "Período muito extenso, defina um menor.",
                      "Período Inicial maior que o Período Final.",
                      "Período Inicial maior que o Período Final."}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
