Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Demanda Reprimida (mnuRDemandaReprimida): the requisitions of the period by
''' requester and material, with what was requested, delivered and held back, and the totals.
''' </summary>
Public Class RelatorioDemandaReprimidaTests

    <Fact>
    Public Sub ImprimeODemandadoEOReprimidoPorRequisitante()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locDados.Parametro("dsMascaraLocalizacao", "99999")
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locRequisitante = locDados.Requisitante("ORGAO DE TESTE")
                            ' 5 requested, 3 delivered: 2 held back, worth 2 × 2,50 at the material's average cost.
                            Cadastros.Executa("UPDATE Produto SET vlCustoMedio = 2.5 WHERE cdMaterial = @p0", locPapel)
                            Dim locLancamento = locDados.Requisicao(locAlmoxarifado, locRequisitante, "601", Today, locPapel, 3, 2.5D)
                            Cadastros.Executa("UPDATE Movimento SET qtdeRequisitada = 5 WHERE nrLancamento = @p0", locLancamento)
                            locEsperado = {Cadastros.Codigo(locRequisitante) & " - ORGAO DE TESTE 5,00",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 5,00 3,00 2,00 0,00 5,00",
                                           "TOTAL GERAL 5,00"}

                            locLinhas = Sessao.Imprime(Of frmRelatorioDemandaReprimida)(locMdi.mnuRDemandaReprimida, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdMaterial, CStr(locPapel), locForm.mskcdLocalReduzido))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
