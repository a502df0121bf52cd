Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Requisição (mnuConsultaRequisicao, frmConsultaRequisicao): the requisitions of a period with requester and project, and a requisition's items.</summary>
Public Class ConsultaRequisicaoTests

    ''' <summary>
    ''' Seeds one requisition with two items, queries it on the screen, then opens its items tab and
    ''' compares both grids line by line with the expected text.
    ''' </summary>
    <Fact>
    Public Sub ListaAsRequisicoesDoPeriodoEOsItens()
        Dim locRequisicoes As New List(Of String)
        Dim locItens As New List(Of String)
        Dim locEsperadas As New List(Of String)
        Dim locEsperadasItens As New List(Of String)
        Dim locMensagens() As String = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO CENTRAL DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("SECRETARIA DE TESTE")
                            Dim locProjeto = locDados.Projeto("PROJETO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            ' The requisition is dated the first of the current month, so it falls
                            ' between that start date and today, which is typed as the period's
                            ' end.
                            Dim locDia = New Date(Today.Year, Today.Month, 1)
                            ' Both calls share the number, warehouse, requester, date and project,
                            ' so the screen should show one requisition line with two items:
                            ' paper, 4 at 2.5, and pen, 2 at 1.5.
                            locDados.Requisicao(locAlmox, locRequisitante, "7/" & Today.Year, locDia, locPapel, 4, 2.5D, locProjeto)
                            locDados.Requisicao(locAlmox, locRequisitante, "7/" & Today.Year, locDia, locCaneta, 2, 1.5D, locProjeto)
                            ' The first field is the management unit padded to four digits, so 12
                            ' becomes 0012. The date is written as dd/MM/yyyy, as the grid shows
                            ' it.
                            locEsperadas.Add(locDados.UnidadeGestora.ToString("0000") & "|ALMOXARIFADO CENTRAL DE TESTE|7/" & Today.Year & "|" & locRequisitante & "|SECRETARIA DE TESTE|PROJETO DE TESTE|" & locDia.ToString("dd/MM/yyyy"))

                            ' Each item: material, unit, requested, delivered, quantity delivered, value delivered, average cost.
                            locEsperadasItens.Add(locPapel & "|PAPEL A4 DE TESTE|UT|4,0000|4,0000|4,0000|10,00|2,5000")
                            ' Value delivered is quantity times cost: 4 × 2.5 = 10,00 and 2 × 1.5
                            ' = 3,00. Numbers are written with a comma as the decimal separator.
                            locEsperadasItens.Add(locCaneta & "|CANETA AZUL DE TESTE|UT|2,0000|2,0000|2,0000|3,00|1,5000")

                            Sessao.NaTela(Of frmConsultaRequisicao)(locMdi.mnuConsultaRequisicao, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskdtInicio, locDia.ToString("ddMMyyyy"),
                                                    locForm.mskdtFim, Today.ToString("ddMMyyyy"), locForm.txtnrRequisicao)
                                    Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                                    ' Only seven of the grid's columns are read, one for each
                                    ' field of the expected requisition line.
                                    locRequisicoes.AddRange(Sessao.Formata(Sessao.Linhas(locForm.trgRequisicao, 1, 4, 5, 6, 7, 9, 10), 6))
                                    ' Clicking row 1 picks the requisition whose items are wanted.
                                    ' DoEvents then processes pending window messages, so the
                                    ' switch to tab 1 takes effect before the items grid is read.
                                    Sessao.Clica(locForm.trgRequisicao, 1)
                                    locForm.picConsulta.SelectedIndex = 1
                                    System.Windows.Forms.Application.DoEvents()
                                    locItens.AddRange(Sessao.Linhas(locForm.trgItemRequisicao, 4, 5, 6, 7, 8, 9, 12, 14))
                                End Sub)
                        End Sub)

        ' locMensagens, as left by Sessao.NaTela, must be empty: any message raised during the
        ' query fails the test.
        Assert.Empty(locMensagens)
        Assert.Equal(locEsperadas, locRequisicoes)
        Assert.Equal(locEsperadasItens, locItens)
    End Sub

End Class
