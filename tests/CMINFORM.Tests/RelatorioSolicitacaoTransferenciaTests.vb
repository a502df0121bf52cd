Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Solicitação de Transferência (mnuSolicitacaoTransf): the transfer requests of the
''' period (Movimento operation 14) from the requesting warehouse to the one asked, each with the
''' quantity asked and the quantity still pending after the transfers sent against it.
''' </summary>
Public Class RelatorioSolicitacaoTransferenciaTests

    ''' <summary>
    ''' Two warehouses; the first asks the second for 10 of a material (request 701, nothing sent)
    ''' and for 8 (request 702, a transfer of 5 sent against it). parPreenche fills the screen.
    ''' Returns the report's lines and the messages.
    ''' </summary>
    Private Shared Function Imprime(parPreenche As Action(Of frmRelSolicitaTransf, Integer), ByRef parMensagens As String(), ByRef parSolicitante As Integer, ByRef parSolicitado As Integer, ByRef parMaterial As Integer) As List(Of String)
        Dim locLinhas As List(Of String) = Nothing
        Dim locMensagens As String() = Nothing
        Dim locSolicitante, locSolicitado, locPapel As Integer
        Sessao.ComDados(Sub(locMdi, locDados)
                            locSolicitante = locDados.Almoxarifado("ALMOXARIFADO SOLICITANTE")
                            locSolicitado = locDados.Almoxarifado("ALMOXARIFADO SOLICITADO")
                            locDados.Lembra("cdAlmoxarifadoSolicitante", locSolicitante)
                            locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            For Each locPedido In {New With {.Numero = "701", .Quantidade = 10D}, New With {.Numero = "702", .Quantidade = 8D}}
                                locDados.Movimento(locSolicitante, locPapel, 14, Today, 0, 2.5D, "cdAlmoxarifadoDestino", locSolicitado, "nrDocumento", locPedido.Numero, "qtdeRequisitada", locPedido.Quantidade, "qtdeSaida", 0D)
                            Next
                            locDados.Movimento(locSolicitado, locPapel, 5, Today, 5, 2.5D, "cdAlmoxarifadoOrigem", locSolicitado, "cdAlmoxarifadoDestino", locSolicitante, "nrDocumento", "801", "qtdeTransferida", 5D)
                            Cadastros.Executa("INSERT INTO SolicitacaoTransferencia (cdAlmoxarifadoSolicitante, nrSolicitacao, cdAlmoxarifadoSolicitado, nrTransfEnvio) VALUES (@p0, '702', @p1, '801')", locSolicitante, locSolicitado)

                            locLinhas = Sessao.Imprime(Of frmRelSolicitaTransf)(locMdi.mnuSolicitacaoTransf, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskSolicitante, CStr(locSolicitante), locForm.mskSolicitado)
                                    Sessao.Preenche(locForm, locForm.mskdtInicial, Today.ToString("ddMMyyyy"), locForm.mskdtFinal, Today.ToString("ddMMyyyy"),
                                                    locForm.mskCdMaterial)
                                    parPreenche(locForm, locSolicitado)
                                End Sub)
                        End Sub)
        parMensagens = locMensagens
        parSolicitante = locSolicitante
        parSolicitado = locSolicitado
        parMaterial = locPapel
        Return locLinhas
    End Function

    <Fact>
    Public Sub ImprimeAsSolicitacoesComAQuantidadePendente()
        Dim locMensagens As String() = Nothing
        Dim locSolicitante, locSolicitado, locPapel As Integer
        Dim locLinhas = Imprime(Sub(f, s) f.Refresh(), locMensagens, locSolicitante, locSolicitado, locPapel)

        Assert.Empty(locMensagens)
        Dim locInicio = " " & locSolicitante & " " & locSolicitado & " "
        Dim locMaterial = " " & Today.ToString("dd/MM/yyyy") & " " & locPapel.ToString("000000") & "-PAPEL A4 DE TESTE UT "
        Dim locEsperado = {locInicio & "701" & locMaterial & "10,0000 10,0000", locInicio & "702" & locMaterial & "8,0000 3,0000"}
        ' The report sorts by warehouses and material only, so the two requests may come in either order.
        Assert.Equal(locEsperado, locLinhas.Select(Function(l) locEsperado.FirstOrDefault(Function(e) l.EndsWith(e))).Where(Function(e) e IsNot Nothing).OrderBy(Function(e) e).ToArray())
    End Sub

    ''' <summary>
    ''' The screen's refusals: the same warehouse asked as asking, a period that ends before it
    ''' begins, neither Atendidas nor Pendentes ticked, and only the attended ones asked of a
    ''' warehouse without them (nothing printed).
    ''' </summary>
    <Fact>
    Public Sub RecusaMesmoAlmoxarifadoPeriodoInvertidoSemSituacaoESemSolicitacoes()
        Dim locMensagens As String() = Nothing
        Dim locSolicitante, locSolicitado, locPapel As Integer
        Dim locLinhas = Imprime(Sub(f, s)
                                    Sessao.Digita(f, f.mskSolicitado, f.mskSolicitante.Text, f.mskNrSolicitacao)
                                    Sessao.Digita(f, f.mskSolicitado, CStr(s), f.mskNrSolicitacao)
                                    Sessao.Digita(f, f.mskdtFinal, Today.AddDays(-1).ToString("ddMMyyyy"), f.mskCdMaterial)
                                    Sessao.Digita(f, f.mskdtFinal, Today.ToString("ddMMyyyy"), f.mskCdMaterial)
                                    f.chkAtendidas.Value = 0
                                    f.chkPendente.Value = 0
                                    Sessao.Aperta(f.sbbButtonBar, "Imprime")
                                    f.chkAtendidas.Value = 1
                                    Sessao.Digita(f, f.mskNrSolicitacao, "701", f.mskSolicitante)
                                End Sub, locMensagens, locSolicitante, locSolicitado, locPapel)

        Assert.Equal({"O Almoxarifado Solicitado não pode ser igual ao Almoxarifado Solicitante!",
                      "Data final não pode ser menor que a data inicial!",
                      "Atenção! Ao menos uma das opções deve ser selecionada (Atendidas/Pendentes)!",
                      "Não existem Solicitações de Transferência para a seleção!"}, locMensagens)
        Assert.Empty(locLinhas)
    End Sub

End Class
