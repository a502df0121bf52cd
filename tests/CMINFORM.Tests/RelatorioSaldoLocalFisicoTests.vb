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
                            Dim locInicial = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            Dim locLocal = locDados.LocalFisico("PRATELEIRA DE TESTE")
                            locDados.Saldo(locAlmoxarifado, locPapel, 7, 17.5D)
                            locDados.Saldo(locAlmoxarifado, locCaneta, 4, 6D)
                            Cadastros.Executa("INSERT INTO SaldoLocalFisico (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, sldQuantidade, sldValor) VALUES (@p0, @p1, @p2, 7, 17.5)", locAlmoxarifado, locPapel, locLocal)
                            Cadastros.Executa("INSERT INTO SaldoLocalFisico (cdAlmoxarifado, cdMaterial, cdLocalFisicoReduzido, sldQuantidade, sldValor) VALUES (@p0, @p1, @p2, 4, 6)", locAlmoxarifado, locCaneta, locLocal)
                            ' One line a place: the two materials' balances there summed.
                            locEsperado = {Cadastros.Codigo(locLocal) & " - PRATELEIRA DE TESTE 11,0000 23,50"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioSaldoLocalFisico)(locMdi.mnuRSaldoLocalFisico, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.txtcdLocalFisico))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
