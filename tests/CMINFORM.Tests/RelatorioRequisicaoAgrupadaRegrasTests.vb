Imports Torravo.CM
Imports Xunit

''' <summary>Requisições por Produto: the warehouse left empty, a material without requisitions, and printing without picking one, are refused with the screen's messages.</summary>
Public Class RelatorioRequisicaoAgrupadaRegrasTests

    ''' <summary>
    ''' Three refusals in one open screen, each raised by a different step, and nothing printed.
    ''' </summary>
    <Fact>
    Public Sub SemAlmoxarifadoSemRequisicoesENenhumaEscolhida()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locRelatorio = Sessao.Imprime(Of frmRelRequisicaoAgrupada)(locMdi.mnuRelRequisiAgrupada, locMensagens,
                                Sub(locForm)
                                    Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                                    Dim locData = Today.ToString("dd/MM/yyyy")
                                    ' The warehouse left empty.
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, "", locForm.mskcdMaterial)
                                    ' With the warehouse filled, the requisitions button is
                                    ' pressed before any requisition exists, which gives the
                                    ' second message.
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdMaterial, CStr(locPapel),
                                                    locForm.mskdtInicial, locData, locForm.mskdtFinal, locData, locForm.cmdRequisicoes)
                                    locForm.cmdRequisicoes.PerformClick()
                                    ' The requisition is created only after the first search and
                                    ' has its nrRequisicao blanked, so the second search lists it.
                                    Cadastros.Executa("UPDATE Movimento SET nrRequisicao = ' ' WHERE nrLancamento = @p0", locDados.Requisicao(locAlmoxarifado, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D))
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdMaterial, CStr(locPapel),
                                                    locForm.mskdtInicial, locData, locForm.mskdtFinal, locData, locForm.cmdRequisicoes)
                                    ' The list now holds the requisition but none is selected, so
                                    ' the print that follows is refused with the third message.
                                    locForm.cmdRequisicoes.PerformClick()
                                End Sub)
                        End Sub)

        ' Order matters: the messages must come in the sequence the steps above raised them.
        Assert.Equal({"O campo ""Almoxarifado:"" deve ser preenchido.",
                      "Não existem Requisições para a seleção!",
                      "Selecione ao menos uma requisição para impressão!"}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
