Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Consumo Médio (mnuRSaldoMedio): a warehouse's materials with their consumption in the period and its monthly average against the stock.</summary>
Public Class RelatorioConsumoMedioTests

    <Fact>
    Public Sub ImprimeOConsumoMedioDoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locInicial = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            locDados.Saldo(locAlmoxarifado, locPapel, 7, 17.5D)
                            locDados.Requisicao(locAlmoxarifado, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D)
                            locDados.NiveisEstoque(locAlmoxarifado, locPapel, 10, 30, 50, 20)
                            ' 3 delivered in the one month of the period: average 3; 7 in stock.
                            locEsperado = {"Almoxarifado: " & locAlmoxarifado.ToString("00000") & " - ALMOXARIFADO DE TESTE Período de " & locInicial & " até " & locFinal,
                                           locPapel.ToString("00000") & " PAPEL A4 DE TESTE UT 0,0000",
                                           "10,0000 30,0000 50,0000 3,00 3,00 0,0000 0,0000 3,0000 7,0000"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumoMedio)(locMdi.mnuRSaldoMedio, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicio, locInicial,
                                                    locForm.mskdtFim, locFinal, locForm.mskcdProduto)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
