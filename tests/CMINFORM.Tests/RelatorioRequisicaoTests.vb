Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Requisição (mnuRelRequisicao): a warehouse's requisitions of the period with their
''' requester, project and items delivered, the value delivered and the count of requisitions.
''' </summary>
Public Class RelatorioRequisicaoTests

    <Fact>
    Public Sub ImprimeAsRequisicoesDoPeriodoComValorEntregue()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Using locDados As New Cadastros()
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            locDados.Requisicao(locAlmoxarifado, locOrgao, "601", Today, locPapel, 3, 2.5D, locProjeto)
                            locDados.Requisicao(locAlmoxarifado, locOrgao, "601", Today, locCaneta, 2, 1.5D, locProjeto)
                            locDados.Requisicao(locAlmoxarifado, locOrgao, "602", Today, locPapel, 1, 2.5D, locProjeto)

                            Dim locData = Today.ToString("dd/MM/yyyy")
                            locEsperado = {locDados.UnidadeGestora.ToString("0000") & " ALMOXARIFADO DE TESTE 601 ORGAO DE TESTE " & locProjeto & " - PROJETO DE TESTE " & locData & " Consumo",
                                           locData & " Entregue " & locPapel & " - PAPEL A4 DE TESTE UT 3,0000 7,50 2,5000",
                                           locData & " Entregue " & locCaneta & " - CANETA AZUL DE TESTE UT 2,0000 3,00 1,5000",
                                           locDados.UnidadeGestora.ToString("0000") & " ALMOXARIFADO DE TESTE 602 ORGAO DE TESTE " & locProjeto & " - PROJETO DE TESTE " & locData & " Consumo",
                                           locData & " Entregue " & locPapel & " - PAPEL A4 DE TESTE UT 1,0000 2,50 2,5000",
                                           "Valor Total Entregue............... : 13,00",
                                           "Total de Requisições Listadas...... : 2"}
                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmRelRequisicao)(locMdi.mnuRelRequisicao)
                            Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdLocalReduzido)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locLinhas = Sessao.Relatorio()
                            locMensagens = Sessao.MensagensDesde(locInicio)
                            locForm.Close()
                        End Using
                    End Sub)

        Assert.Empty(locMensagens)
        Assert.Equal(locEsperado, locLinhas.Where(Function(l) locEsperado.Contains(l)).ToArray())
    End Sub

End Class
