Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Saldo por Almoxarifado (mnuRSAlmoxarifado): each warehouse of the management unit with its materials' balances and its total value.</summary>
Public Class RelatorioSaldoAlmoxarifadoTests

    <Fact>
    Public Sub ImprimeOsSaldosDeCadaAlmoxarifadoComSeuTotal()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' Saldos fills the four codes. Going by the expected lines, the pairs
                            ' land as central paper 7 worth 17.5, health paper 2 worth 5, and
                            ' central pen 4 worth 6.
                            Dim locCentral, locSaude, locPapel, locCaneta As Integer
                            locDados.Saldos(locCentral, locSaude, locPapel, locCaneta, {7, 17.5D}, {2, 5D}, {4, 6D})
                            ' Each material line ends with value divided by quantity: 17.50 / 7 =
                            ' 2,5000, 6.00 / 4 = 1,5000, 5.00 / 2 = 2,5000. Each warehouse total
                            ' sums its values, e.g. 17.50 + 6.00 = 23,50.
                            locEsperado = {"ALMOXARIFADO: " & locCentral & " - ALMOXARIFADO CENTRAL DE TESTE",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 7,0000 17,50 2,5000",
                                           locCaneta.ToString("000000") & " CANETA AZUL DE TESTE UT 4,0000 6,00 1,5000",
                                           "Total ALMOXARIFADO CENTRAL DE TESTE 23,50",
                                           "ALMOXARIFADO: " & locSaude & " - ALMOXARIFADO DA SAUDE DE TESTE",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 2,0000 5,00 2,5000",
                                           "Total ALMOXARIFADO DA SAUDE DE TESTE 5,00"}

                            ' Only the management unit is typed, and every warehouse of it with a
                            ' balance is printed.
                            locLinhas = Sessao.Imprime(Of frmRelatorioSaldoAlmoxarifado)(locMdi.mnuRSAlmoxarifado, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora), locForm.mskcdAlmoxarifado))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
