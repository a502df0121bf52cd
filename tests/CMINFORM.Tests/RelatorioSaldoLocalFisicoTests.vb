Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Saldo por Local Físico (mnuRSaldoLocalFisico): a warehouse's balances by physical place.</summary>
Public Class RelatorioSaldoLocalFisicoTests

    <Fact>
    Public Sub ImprimeOSaldoDeCadaLocalFisico()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            Dim locLocal = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            locDados.Saldo(locAlmoxarifado, locPapel, 7, 17.5D)
                            locDados.Saldo(locAlmoxarifado, locCaneta, 4, 6D)
                            locDados.SaldoLocal(locAlmoxarifado, locPapel, locLocal, 7, 17.5D)
                            locDados.SaldoLocal(locAlmoxarifado, locCaneta, locLocal, 4, 6D)
                            ' One line a place: the two materials' balances there summed.
                            locEsperado = {Cadastros.Codigo(locLocal) & " - PRATELEIRA DE TESTE 11,0000 23,50"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioSaldoLocalFisico)(locMdi.mnuRSaldoLocalFisico, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.txtcdLocalFisico))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
