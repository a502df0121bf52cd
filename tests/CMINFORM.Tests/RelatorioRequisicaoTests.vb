Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Requisição (mnuRelRequisicao): the requisitions of the period, each with its
''' warehouse, requester and date and the materials delivered (quantity, value and average cost),
''' with the total value delivered and the count of requisitions listed.
''' </summary>
Public Class RelatorioRequisicaoTests

    ''' <summary>
    ''' Both materials are delivered under the same requisition number 601, so they print under one
    ''' header and the count is 1.
    ''' </summary>
    <Fact>
    Public Sub ImprimeARequisicaoComOsMateriaisEntreguesEOsTotais()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locEsperado As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            ' Paper 3 at 2.5 gives 7,50 and pen 4 at 1.5 gives 6,00, for a total
                            ' delivered of 13,50.
                            locDados.Requisicao(locAlmox, locOrgao, "601", Today, locPapel, 3, 2.5D)
                            locDados.Requisicao(locAlmox, locOrgao, "601", Today, locCaneta, 4, 1.5D)
                            Dim locData = Today.ToString("dd/MM/yyyy")
                            locEsperado = {"ALMOXARIFADO DE TESTE 601 ORGAO DE TESTE " & locData & " Consumo",
                                           locData & " Entregue " & locPapel & " - PAPEL A4 DE TESTE UT 3,0000 7,50 2,5000",
                                           locData & " Entregue " & locCaneta & " - CANETA AZUL DE TESTE UT 4,0000 6,00 1,5000",
                                           "Valor Total Entregue............... : 13,50",
                                           "Total de Requisições Listadas...... : 1"}

                            locLinhas = Sessao.Imprime(Of frmRelRequisicao)(locMdi.mnuRelRequisicao, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.txtnrRequisicao)
                                    ' The dates are typed as plain digits in ddMMyyyy form into
                                    ' the masked fields. Focus ends on the attended-situation box.
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("ddMMyyyy"), locForm.mskdtFinal, Today.ToString("ddMMyyyy"),
                                                    locForm.chkAtendida)
                                End Sub)
                        End Sub)

        Assert.Empty(locMensagens)
        ' For each printed line, the first expected entry it ends with is kept and lines matching
        ' none are dropped. The result must equal locEsperado in order, so extra lines and text
        ' before each match are ignored.
        Assert.Equal(locEsperado, locLinhas.Select(Function(l) locEsperado.FirstOrDefault(Function(e) l.EndsWith(e))).Where(Function(e) e IsNot Nothing).ToArray())
    End Sub

    ''' <summary>
    ''' The screen's refusals: a period that ends before it begins, no situation ticked, and a
    ''' period without requisitions (nothing printed).
    ''' </summary>
    <Fact>
    Public Sub RecusaPeriodoInvertidoSemSituacaoESemRequisicoes()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")

                            locRelatorio = Sessao.Imprime(Of frmRelRequisicao)(locMdi.mnuRelRequisicao, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.txtnrRequisicao)
                                    ' The final date is yesterday while the initial date is today,
                                    ' giving the first refusal.
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("ddMMyyyy"),
                                                    locForm.mskdtFinal, Today.AddDays(-1).ToString("ddMMyyyy"), locForm.chkAtendida)
                                    ' The final date is retyped as today so the period is valid
                                    ' again before the next check.
                                    Sessao.Digita(locForm, locForm.mskdtFinal, Today.ToString("ddMMyyyy"), locForm.chkAtendida)
                                    ' Both situations are cleared, so pressing print gives the
                                    ' second refusal.
                                    locForm.chkAtendida.Value = 0
                                    locForm.chkPendente.Value = 0
                                    Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    ' Attended is ticked back, so the print that follows passes
                                    ' the checks. It then finds no requisitions, giving the third
                                    ' message.
                                    locForm.chkAtendida.Value = 1
                                End Sub)
                        End Sub)

        Assert.Equal({"O período final deve ser maior que o inicial!", "Deve ser escolhido no mínimo uma Situação da Requisição para ser impresso!", "Não existem Requisições para a seleção!"}, locMensagens)
        Assert.Empty(locRelatorio)
    End Sub

End Class
