Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Consumo Mensal: por Requisitante (mnuRConsumoMensal) a requester's consumption of
''' a material month by month with its total and monthly average; por Almoxarifado
''' (mnuRConsumoMensalAlmox) a warehouse's opening balance, entries and exits of each month, the
''' closing balance and the average exit.
''' </summary>
Public Class RelatorioConsumoMensalTests

    <Fact>
    Public Sub ImprimeOConsumoMesAMesComTotalEMedia()
        Dim locRequisitante As List(Of String) = Nothing
        Dim locAlmoxarifado As List(Of String) = Nothing
        Dim locEsperadoRequisitante As String() = Nothing
        Dim locEsperadoAlmoxarifado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' The location mask is set before any screen opens.
                            locDados.Parametro("dsMascaraLocalizacao", "99999")
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            ' The first day of last month makes a period of two calendar months.
                            Dim locMesPassado = New Date(Today.Year, Today.Month, 1).AddMonths(-1)
                            ' Last month: 10 bought, 2 delivered; this month 3 delivered (balance 5).
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 10 WHERE nrLancamento = @p0", locDados.Nota(locAlmox, locDados.Fornecedor("FORNECEDOR DE TESTE"), "501", locMesPassado, locPapel, 10, 2.5D))
                            ' Balances are set by hand after each movement: 10 bought, then 10 − 2
                            ' = 8, then 8 − 3 = 5.
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 8 WHERE nrLancamento = @p0", locDados.Requisicao(locAlmox, locOrgao, "601", locMesPassado.AddDays(1), locPapel, 2, 2.5D))
                            ' The second delivery falls in the current month, so it fills the
                            ' second month column.
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 5 WHERE nrLancamento = @p0", locDados.Requisicao(locAlmox, locOrgao, "602", Today, locPapel, 3, 2.5D))
                            ' For the requester, the months are 2 and 3, the total is 5,00 and the
                            ' monthly average is 5 / 2 = 2,50.
                            locEsperadoRequisitante = {"REQUISITANTE: " & Cadastros.Codigo(locOrgao) & "-ORGAO DE TESTE",
                                                       locPapel.ToString("00000000") & "-PAPEL A4 DE TESTE | UNIDADE | 2,0000 | 3,0000 | | 5,00 | 2,50 |"}
                            ' For the warehouse: opening 0; last month 10 in and 2 out; this month
                            ' 0 in and 3 out; closing 5; average exit (2 + 3) / 2 = 2,5000.
                            locEsperadoAlmoxarifado = {"ALMOXARIFADO: " & locAlmox & " - ALMOXARIFADO DE TESTE",
                                                       locPapel.ToString("000000") & "-PAPEL A4 DE TESTE |UT | 0,0000| 10,0000| 2,0000| 0,0000| 3,0000| 5,0000| 2,5000|"}
                            ' Both screens take the period as MM/yyyy.
                            Dim locInicial = locMesPassado.ToString("MM/yyyy")
                            Dim locFinal = Today.ToString("MM/yyyy")

                            ' Counting starts here so the messages of both screens can be compared
                            ' against an empty list.
                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmRelatorioConsumoComparativoMensal)(locMdi.mnuRConsumoMensal)
                            ' The material is filled and focus ends on the location field, which
                            ' is left empty.
                            Sessao.Preenche(locForm, locForm.mskdtInicial, locInicial, locForm.mskdtFinal, locFinal,
                                            locForm.mskcdMaterial, CStr(locPapel), locForm.mskcdLocalReduzido)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            ' The report is read right after each print, so each expectation is
                            ' checked against its own screen's lines.
                            locRequisitante = Sessao.Relatorio()
                            locForm.Close()

                            Dim locForm2 = Sessao.Abre(Of frmRelatorioConsumoComparativoMensal2)(locMdi.mnuRConsumoMensalAlmox)
                            Sessao.Preenche(locForm2, locForm2.mskdtInicial, locInicial, locForm2.mskdtFinal, locFinal,
                                            locForm2.mskcdAlmoxarifado, CStr(locAlmox), locForm2.mskcdMaterial)
                            Sessao.Aperta(locForm2.sbbButtonBar, "Imprime")
                            locAlmoxarifado = Sessao.Relatorio()
                            ' Messages from both screens are gathered together and used for both
                            ' checks.
                            locMensagens = Sessao.MensagensDesde(locInicio)
                            locForm2.Close()
                        End Sub)

        Sessao.ConfereImpressao(locEsperadoRequisitante, locRequisitante, locMensagens)
        ' Both reports are checked against the same message list.
        Sessao.ConfereImpressao(locEsperadoAlmoxarifado, locAlmoxarifado, locMensagens)
    End Sub

    ''' <summary>
    ''' Two requesters from one unit plus a delivery from another unit's warehouse, of which only
    ''' the unit's own deliveries count.
    ''' </summary>
    <Fact>
    Public Sub PorRequisitanteSoDaUnidadeGestoraComAClassificacaoDeCadaRequisitante()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Parametro("dsMascaraLocalizacao", "99999")
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            ' A second requester makes the report print two requester blocks, each
                            ' with its own classification heading.
                            Dim locOrgao2 = locDados.Requisitante("SEGUNDO ORGAO DE TESTE")
                            locDados.Requisicao(locAlmox, locOrgao, "601", Today, locPapel, 3, 2.5D)
                            locDados.Requisicao(locAlmox, locOrgao2, "602", Today, locPapel, 1, 2.5D)
                            ' The second Cadastros is kept alive through the Using block until the
                            ' report has been read.
                            Using locOutros As New Cadastros()
                                ' The same delivery from a warehouse of another management unit.
                                locDados.Requisicao(locOutros.Almoxarifado("ALMOXARIFADO DE OUTRA UNIDADE"), locOrgao, "603", Today, locPapel, 3, 2.5D)
                                ' The classification heading combines the class's code and its
                                ' name with the number.
                                Dim locClasse = Cadastros.Codigo(locDados.Classe) & "-CLASSE DE TESTE " & locDados.Classe
                                ' Each requester gets its classification heading; only the unit's warehouse counts.
                                locEsperado = {"REQUISITANTE: " & Cadastros.Codigo(locOrgao) & "-ORGAO DE TESTE",
                                               "Classificação: " & locClasse,
                                               locPapel.ToString("00000000") & "-PAPEL A4 DE TESTE | UNIDADE | 3,0000 | | 3,00 | 3,00 |",
                                               "REQUISITANTE: " & Cadastros.Codigo(locOrgao2) & "-SEGUNDO ORGAO DE TESTE",
                                               "Classificação: " & locClasse,
                                               locPapel.ToString("00000000") & "-PAPEL A4 DE TESTE | UNIDADE | 1,0000 | | 1,00 | 1,00 |"}

                                Dim locInicio = Sessao.Mensagens.Count
                                Dim locForm = Sessao.Abre(Of frmRelatorioConsumoComparativoMensal)(locMdi.mnuRConsumoMensal)
                                ' The management unit of the main data set is filled, which keeps
                                ' the other unit's warehouse out of the report.
                                Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("MM/yyyy"), locForm.mskdtFinal, Today.ToString("MM/yyyy"),
                                                locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora), locForm.mskcdMaterial, CStr(locPapel), locForm.mskcdLocalReduzido)
                                ' Each requester has a single month of 3 and 1 units, so the total
                                ' and the average are equal.
                                Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                locLinhas = Sessao.Relatorio()
                                locMensagens = Sessao.MensagensDesde(locInicio)
                                locForm.Close()
                            End Using
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>
    ''' With transfers out unchecked, the exits column counts only the delivery.
    ''' </summary>
    <Fact>
    Public Sub PorAlmoxarifadoContaSoAsSaidasMarcadas()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' This month: 3 delivered to a requester and 2 transferred out (balance 5).
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 7 WHERE nrLancamento = @p0", locDados.Requisicao(locAlmox, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D))
                            ' Two units leave by transfer to another warehouse on the same day.
                            locDados.Transferencia(locAlmox, locDados.Almoxarifado("ALMOXARIFADO DE DESTINO"), locPapel, Today, 2, 2.5D)
                            ' Balance 5, which is 7 − 2, is set on the rows of operation 5 in the
                            ' source warehouse.
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 5 WHERE cdAlmoxarifado = @p0 AND cdOperacao = 5", locAlmox)
                            ' Transfers out unchecked: only the delivery is an exit.
                            locEsperado = {"ALMOXARIFADO: " & locAlmox & " - ALMOXARIFADO DE TESTE",
                                           "| | INICIAL| ENTRADAS| SAÍDAS| | SALDO| MÉDIA|",
                                           locPapel.ToString("000000") & "-PAPEL A4 DE TESTE |UT | 0,0000| 0,0000| 3,0000| | 5,0000| 3,0000|"}

                            Dim locInicio = Sessao.Mensagens.Count
                            Dim locForm = Sessao.Abre(Of frmRelatorioConsumoComparativoMensal2)(locMdi.mnuRConsumoMensalAlmox)
                            ' The checkbox is cleared before the fields are filled and before
                            ' print.
                            locForm.chkTransferenciaSaida.Value = 0
                            Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("MM/yyyy"), locForm.mskdtFinal, Today.ToString("MM/yyyy"),
                                            locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.mskcdMaterial)
                            Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                            locLinhas = Sessao.Relatorio()
                            locMensagens = Sessao.MensagensDesde(locInicio)
                            locForm.Close()
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
