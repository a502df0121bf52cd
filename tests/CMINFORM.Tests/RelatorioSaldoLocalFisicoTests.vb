Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Saldo por Local Físico (mnuRSaldoLocalFisico): the balances of the user's warehouses by physical place.</summary>
Public Class RelatorioSaldoLocalFisicoTests

    <Fact>
    Public Sub ImprimeOSaldoDeCadaLocalFisicoSobSeuAlmoxarifado()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' Two warehouses share one physical place. Each balance is written
                            ' both per warehouse and per place, with matching numbers.
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locSegundo = locDados.Almoxarifado("SEGUNDO ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locLocal = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            locDados.Saldo(locAlmoxarifado, locPapel, 7, 17.5D)
                            locDados.Saldo(locAlmoxarifado, locCaneta, 4, 6D)
                            locDados.Saldo(locSegundo, locPapel, 3, 7.5D)
                            locDados.SaldoLocal(locAlmoxarifado, locPapel, locLocal, 7, 17.5D)
                            locDados.SaldoLocal(locAlmoxarifado, locCaneta, locLocal, 4, 6D)
                            locDados.SaldoLocal(locSegundo, locPapel, locLocal, 3, 7.5D)
                            ' Each warehouse under its management unit, its places under it; one line a
                            ' place of a warehouse: the materials' balances there summed.
                            Dim locUnidade = "Unidade Gestora: " & locDados.UnidadeGestora & " - UNIDADE GESTORA DE TESTE " & locDados.UnidadeGestora
                            ' The first warehouse's place line sums paper and pen: 7 + 4 = 11 and
                            ' 17.50 + 6.00 = 23,50. The second holds only paper, 3 and 7,50. The
                            ' unit header repeats before each warehouse.
                            locEsperado = {locUnidade, "Almoxarifado: " & locAlmoxarifado & " - ALMOXARIFADO DE TESTE", Cadastros.Codigo(locLocal) & " - PRATELEIRA DE TESTE 11,0000 23,50",
                                           locUnidade, "Almoxarifado: " & locSegundo & " - SEGUNDO ALMOXARIFADO DE TESTE", Cadastros.Codigo(locLocal) & " - PRATELEIRA DE TESTE 3,0000 7,50"}
                            ' The callback does nothing, so the report prints with the screen
                            ' exactly as it opens.
                            locLinhas = Sessao.Imprime(Of frmRelatorioSaldoLocalFisico)(locMdi.mnuRSaldoLocalFisico, locMensagens, Sub(locForm) Return)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
