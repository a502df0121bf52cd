Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Consumo Médio (mnuRSaldoMedio): a warehouse's materials with their consumption in the period and its monthly average against the stock.</summary>
Public Class RelatorioConsumoMedioTests

    ''' <summary>
    ''' One month with one delivery, so the average equals the month's consumption.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOConsumoMedioDoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            ' The period runs from the first day of the current month to today,
                            ' which makes it exactly one month.
                            Dim locInicial = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            ' A current balance of 7 worth 17,50 is 7 × 2,50, and it shows up as
                            ' the stock figure 7,0000.
                            locDados.Saldo(locAlmoxarifado, locPapel, 7, 17.5D)
                            locDados.Requisicao(locAlmoxarifado, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D)
                            ' The first three levels, 10, 30 and 50, are the first three figures
                            ' of the expected data line.
                            locDados.NiveisEstoque(locAlmoxarifado, locPapel, 10, 30, 50, 20)
                            ' 3 delivered in the one month of the period: average 3; 7 in stock.
                            locEsperado = {"Almoxarifado: " & locAlmoxarifado.ToString("00000") & " - ALMOXARIFADO DE TESTE Período de " & locInicial & " até " & locFinal,
                                           locPapel.ToString("00000") & " PAPEL A4 DE TESTE UT 0,0000",
                                           "10,0000 30,0000 50,0000 3,00 3,00 0,0000 0,0000 3,0000 7,0000"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumoMedio)(locMdi.mnuRSaldoMedio, locMensagens,
                                Sub(locForm)
                                    ' The warehouse and both dates are filled and the product is
                                    ' left empty, so every material of the warehouse is listed.
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicio, locInicial,
                                                    locForm.mskdtFim, locFinal, locForm.mskcdProduto)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

    ''' <summary>
    ''' Two materials with stock levels must each get exactly one header and one data line, and the
    ''' opening balance must come from before the period.
    ''' </summary>
    <Fact>
    Public Sub ImprimeCadaMaterialUmaVezComOSaldoDeAntesDoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            ' The first day of the month is kept as a Date because the prior-month
                            ' movement and the delivery are both dated from it.
                            Dim locPrimeiro = New Date(Today.Year, Today.Month, 1)
                            Dim locInicial = locPrimeiro.ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            locDados.Saldo(locAlmoxarifado, locPapel, 7, 17.5D)
                            ' The pen has a balance of 4 but no movement, so its line shows zero
                            ' consumption and 4,0000 in stock.
                            locDados.Saldo(locAlmoxarifado, locCaneta, 4, 6D)
                            ' A balance of 10 set up last month; 3 delivered on the period's first day (balance 7).
                            locDados.Movimento(locAlmoxarifado, locPapel, 0, locPrimeiro.AddMonths(-1), 10, 2.5D, "sldQuantidade", 10D)
                            ' The requisition on the first day of the period has its balance set
                            ' by hand to 7, which is 10 − 3, so the balances form a chain from
                            ' last month's 10.
                            Cadastros.Executa("UPDATE Movimento SET sldQuantidade = 7 WHERE nrLancamento = @p0", locDados.Requisicao(locAlmoxarifado, locDados.Requisitante("ORGAO DE TESTE"), "601", locPrimeiro, locPapel, 3, 2.5D))
                            ' Both materials have stock levels in the warehouse.
                            locDados.NiveisEstoque(locAlmoxarifado, locPapel, 10, 30, 50, 20)
                            ' The pen's levels 1, 2 and 3 are the first figures of its expected
                            ' data line.
                            locDados.NiveisEstoque(locAlmoxarifado, locCaneta, 1, 2, 3, 20)
                            ' Opening balance 10 (before the first day), 3 out, 7 in stock.
                            locEsperado = {locPapel.ToString("00000") & " PAPEL A4 DE TESTE UT 0,0000",
                                           "10,0000 30,0000 50,0000 3,00 3,00 10,0000 0,0000 3,0000 7,0000",
                                           locCaneta.ToString("00000") & " CANETA AZUL DE TESTE UT 0,0000",
                                           "1,0000 2,0000 3,0000 0,00 0,00 0,0000 0,0000 0,0000 4,0000"}
                            ' The expected list has one block per material with no repeat.
                            locLinhas = Sessao.Imprime(Of frmRelatorioConsumoMedio)(locMdi.mnuRSaldoMedio, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicio, locInicial,
                                                    locForm.mskdtFim, locFinal, locForm.mskcdProduto)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
