Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Requisições por Produto (mnuRelRequisiAgrupada, frmRelRequisicaoAgrupada): the
''' requisitions of a material are listed, the user picks some, and the report prints the picked
''' ones under their warehouse, with date, material, unit, quantity and requester.
''' </summary>
Public Class RelatorioRequisicaoAgrupadaTests

    ''' <summary>
    ''' Three requisitions of paper are listed and the first two are picked. Requisition 603,
    ''' quantity 7, must not be printed.
    ''' </summary>
    <Fact>
    Public Sub ImprimeAsRequisicoesEscolhidasDoMaterial()
        Dim locLinhas As List(Of String) = Nothing
        Dim locLista As New List(Of String)
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            Dim locOutroOrgao = locDados.Requisitante("OUTRO ORGAO DE TESTE")
                            ' Requisitions as the program writes them: a movement that delivers no earlier requisition has nrRequisicao " ".
                            For Each locLancamento In {locDados.Requisicao(locAlmoxarifado, locOrgao, "601", Today, locPapel, 3, 2.5D),
                                                       locDados.Requisicao(locAlmoxarifado, locOutroOrgao, "602", Today, locPapel, 5, 2.5D),
                                                       locDados.Requisicao(locAlmoxarifado, locOrgao, "603", Today, locPapel, 7, 2.5D)}
                                Cadastros.Executa("UPDATE Movimento SET nrRequisicao = ' ' WHERE nrLancamento = @p0", locLancamento)
                            Next
                            Dim locData = Today.ToString("dd/MM/yyyy")
                            ' Each requisition line holds number, date, material code padded to
                            ' six digits, name, unit, quantity and requester, ending with a blank
                            ' signature rule.
                            locEsperado = {"Almoxarifado: " & locAlmoxarifado & " - ALMOXARIFADO DE TESTE",
                                           "601 " & locData & " " & locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 3,0000 ORGAO DE TESTE ____________________",
                                           "602 " & locData & " " & locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 5,0000 OUTRO ORGAO DE TESTE ____________________"}

                            locLinhas = Sessao.Imprime(Of frmRelRequisicaoAgrupada)(locMdi.mnuRelRequisiAgrupada, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdMaterial, CStr(locPapel),
                                                    locForm.mskdtInicial, locData, locForm.mskdtFinal, locData, locForm.cmdRequisicoes)
                                    ' DoEvents lets pending window messages run after the search,
                                    ' before the list is read.
                                    locForm.cmdRequisicoes.PerformClick()
                                    Windows.Forms.Application.DoEvents()
                                    ' Each entry is trimmed and runs of two or more spaces
                                    ' collapsed to one, so column padding does not affect the
                                    ' comparison below.
                                    For locItem As Integer = 0 To locForm.lstRequisicoes.Items.Count - 1
                                        locLista.Add(Text.RegularExpressions.Regex.Replace(CStr(locForm.lstRequisicoes.Items(locItem)).Trim(), " {2,}", " "))
                                    Next
                                    ' The first two are picked.
                                    If locLista.Count > 1 Then
                                        ' Reached only with at least two entries. With fewer,
                                        ' SetSelected would be out of range, and the list
                                        ' assertion below reports what the search returned
                                        ' instead.
                                        locForm.lstRequisicoes.SetSelected(0, True)
                                        locForm.lstRequisicoes.SetSelected(1, True)
                                    End If
                                End Sub)
                        End Sub)

        ' Only the text after the first "| " of each entry is compared. All three requisitions,
        ' 603 included, must have been listed even though only two are printed.
        Assert.Equal({"601 | ORGAO DE TESTE", "602 | OUTRO ORGAO DE TESTE", "603 | ORGAO DE TESTE"}, locLista.Select(Function(l) l.Substring(l.IndexOf("| ") + 2)).ToArray())
        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>The period left as the screen brings it (the current month, never typed): the material's requisitions are listed.</summary>
    <Fact>
    Public Sub ListaAsRequisicoesNoPeriodoQueATelaTraz()
        Dim locLista As New List(Of String)
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' A single requisition, blanked the same way as in the test above, so
                            ' the search lists it.
                            Cadastros.Executa("UPDATE Movimento SET nrRequisicao = ' ' WHERE nrLancamento = @p0", locDados.Requisicao(locAlmoxarifado, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D))
                            ' NaTela opens the screen and runs the callback without printing; only
                            ' the list and the messages are checked.
                            Sessao.NaTela(Of frmRelRequisicaoAgrupada)(locMdi.mnuRelRequisiAgrupada, locMensagens,
                                Sub(locForm)
                                    ' Only warehouse and material are typed. The dates keep the
                                    ' current month the screen fills in, which contains today's
                                    ' requisition.
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdMaterial, CStr(locPapel), locForm.cmdRequisicoes)
                                    locForm.cmdRequisicoes.PerformClick()
                                    Windows.Forms.Application.DoEvents()
                                    For locItem As Integer = 0 To locForm.lstRequisicoes.Items.Count - 1
                                        locLista.Add(Text.RegularExpressions.Regex.Replace(CStr(locForm.lstRequisicoes.Items(locItem)).Trim(), " {2,}", " "))
                                    Next
                                End Sub)
                        End Sub)

        ' No message at all means the untouched period passed the screen's checks.
        Assert.Empty(locMensagens)
        Assert.Equal({"601 | ORGAO DE TESTE"}, locLista.Select(Function(l) l.Substring(l.IndexOf("| ") + 2)).ToArray())
    End Sub

End Class
