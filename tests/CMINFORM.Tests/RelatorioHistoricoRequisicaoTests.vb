Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Histórico de Requisição (mnuHistoricoRequisicao): the purchase requisitions of the
''' period and what followed them: the purchase orders with their materials, the notes that served
''' the first order, and the delivery receipts. It prints under the report settings of report 26
''' (ParametrosRelatorio, shipped in database/seed.sql), which it borrows and gives back.
''' </summary>
Public Class RelatorioHistoricoRequisicaoTests

    ''' <summary>Report 26's heading and file name as they stand (Nothing: no row).</summary>
    Private Shared Function Relatorio26() As Object
        Return Cadastros.Valor("SELECT dsCabecalho1 || '|' || dsNomeArquivo FROM ParametrosRelatorio WHERE cdRelatorio = 26")
    End Function

    ''' <summary>An immediate-application requisition ("I") is one of consumption material.</summary>
    <Fact>
    Public Sub ImprimeARequisicaoOPedidoANotaEORecibo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locPapel As Integer
        Dim locAntes, locDepois As Object
        Sessao.ComDados(Sub(locMdi, locDados)
                            locAntes = Relatorio26()
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locOrgao = locDados.Requisitante("ORGAO DE TESTE")
                            Cadastros.Executa("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, cdLocalReduzido, dtRequisicao, dtMovimento, inAplicacao) VALUES (@p0, '701', @p1, @p2, @p2, 'I')", locAlmox, locOrgao, Today)
                            Cadastros.Executa("INSERT INTO Pedido (cdAlmoxarifado, nrPedido, dtPedido, dtEmissao, inAplicacao, nrPesquisa, nrProcesso) VALUES (@p0, '801', @p1, @p1, 'C', 0, 0)", locAlmox, Today)
                            Cadastros.Executa("INSERT INTO ItemPedido (cdAlmoxarifado, nrPedido, cdMaterial, nrRequisicao, qtdePedida) VALUES (@p0, '801', @p1, '701', 5)", locAlmox, locPapel)
                            Cadastros.Executa("INSERT INTO NotaFiscalPedido (cdAlmoxarifado, nrNota, nrSerie, cdFornecedor, nrPedido) VALUES (@p0, '501', '1', @p1, '801')", locAlmox, locDados.Fornecedor("FORNECEDOR DE TESTE"))
                            Cadastros.Executa("INSERT INTO Recibo (cdAlmoxarifado, nrRecibo, nrRequisicao, cdLocalReduzido, dtRecibo) VALUES (@p0, '901', '701', @p1, @p2)", locAlmox, locOrgao, Today)

                            locLinhas = Sessao.Imprime(Of frmRelHistoricoRequisicao)(locMdi.mnuHistoricoRequisicao, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.txtnrRequisicao)
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, Today.AddDays(-1).ToString("ddMMyyyy"),
                                                    locForm.mskdtFinal, Today.ToString("ddMMyyyy"), locForm.chkTipoProduto0)
                                End Sub)
                            locDepois = Relatorio26()
                        End Sub)

        Dim locEsperado = {"Requisição Nº: 701 - Material de Consumo", "801 " & locPapel & " - PAPEL A4 DE TESTE", "501", "901"}
        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
        ' The settings it borrowed are given back as they were, for the next run.
        Assert.Equal(locAntes, locDepois)
    End Sub

    ''' <summary>
    ''' The screen's refusals: a period that ends before it begins, a period without requisitions,
    ''' and the report's settings missing (report 26 not in ParametrosRelatorio).
    ''' </summary>
    <Fact>
    Public Sub RecusaPeriodoInvertidoSemHistoricoESemORelatorio()
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmox = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Cadastros.Executa("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, cdLocalReduzido, dtRequisicao, dtMovimento, inAplicacao) VALUES (@p0, '701', @p1, @p2, @p2, 'E')", locAlmox, locDados.Requisitante("ORGAO DE TESTE"), Today)
                            ' The shipped report 26 is set aside (under code -26), then put back as it was.
                            Cadastros.Executa("UPDATE ParametrosRelatorio SET cdRelatorio = -26 WHERE cdRelatorio = 26")
                            Try
                                Sessao.NaTela(Of frmRelHistoricoRequisicao)(locMdi.mnuHistoricoRequisicao, locMensagens,
                                    Sub(locForm)
                                        Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.txtnrRequisicao)
                                        Sessao.Preenche(locForm, locForm.mskdtInicial, Today.AddDays(-3).ToString("ddMMyyyy"),
                                                        locForm.mskdtFinal, Today.AddDays(-4).ToString("ddMMyyyy"), locForm.chkTipoProduto0)
                                        Sessao.Digita(locForm, locForm.mskdtFinal, Today.AddDays(-2).ToString("ddMMyyyy"), locForm.chkTipoProduto0)
                                        Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                        Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmox), locForm.txtnrRequisicao)
                                        Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("ddMMyyyy"),
                                                        locForm.mskdtFinal, Today.ToString("ddMMyyyy"), locForm.chkTipoProduto0)
                                        Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    End Sub)
                            Finally
                                Cadastros.Executa("UPDATE ParametrosRelatorio SET cdRelatorio = 26 WHERE cdRelatorio = -26")
                            End Try
                        End Sub)

        Assert.Equal({"O período final deve ser maior que o inicial!", "Não existe histórico de requisição!", "Relatório não cadastrado !"}, locMensagens)
    End Sub

End Class
