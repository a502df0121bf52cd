Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Documentos (frmRelatorioVariavel), reprint of requisições: the warehouse left
''' empty, a backwards period, a period without documents, and no print type in the general
''' parameters are refused with the screen's messages.
''' </summary>
Public Class RelatorioVariavelRegrasTests

    <Fact>
    Public Sub RecusasDaReimpressao()
        Dim locMensagens As New List(Of String)
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locHoje = Today.ToString("dd/MM/yyyy")
                            Dim locOntem = Today.AddDays(-1).ToString("dd/MM/yyyy")
                            ' The message count is taken before the steps, so MensagensDesde at
                            ' the end returns only this test's refusals.
                            Dim locInicio = Sessao.Mensagens.Count
                            ' No print type for requisitions among the general parameters.
                            locDados.Parametro("inImprimeRequisicao", "0")
                            Dim locForm = Sessao.Abre(Of FrmRelatorioVariavel)(locMdi.mnuRequisicaoR)
                            ' Pressing Imprime with the warehouse still empty gives the first
                            ' refusal.
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.cboTipoDocumento)
                            ' The first document kind in the list is set directly, since the combo
                            ' is not typed into.
                            locForm.cboTipoDocumento.SelectedIndex = 0
                            ' Today as the start and yesterday as the end gives the second
                            ' refusal, raised on leaving the final date.
                            Sessao.Preenche(locForm, locForm.mskPeriodo0, locHoje, locForm.mskPeriodo1, locOntem, locForm.sbbButtonBar)
                            Sessao.Digita(locForm, locForm.mskPeriodo1, locHoje, locForm.sbbButtonBar)
                            ' The period is now valid, but with the print type at 0 the third
                            ' refusal comes instead of a print.
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locForm.Close()

                            ' Type 2, the formatted document, lets the print go on. The warehouse
                            ' has no requisition today, so the run ends in the fourth refusal.
                            locDados.Parametro("inImprimeRequisicao", "2")
                            locForm = Sessao.Abre(Of FrmRelatorioVariavel)(locMdi.mnuRequisicaoR)
                            Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.cboTipoDocumento)
                            locForm.cboTipoDocumento.SelectedIndex = 0
                            Sessao.Preenche(locForm, locForm.mskPeriodo0, locHoje, locForm.mskPeriodo1, locHoje, locForm.sbbButtonBar)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            ' The output is collected even though nothing was printed, and
                            ' asserted empty below.
                            locRelatorio = Sessao.Relatorio()
                            locMensagens.AddRange(Sessao.MensagensDesde(locInicio))
                            locForm.Close()
                        End Sub)

        ' There is one message per refusal, in the order the steps raise them, and none repeats.
        Assert.Equal({"O campo ""Código do Almoxarifado:"" deve ser preenchido.",
                      "Data final não pode ser menor que a data inicial.",
                      "Para a reimpressão da Requisição é necessário que um tipo de impressão (Formulário ou Documento Formatado) seja definido nos Parâmetros Gerais do sistema.",
                      "Não há dados a serem impressos com esta seleção."}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
