Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Folha de Contagem (mnuRFolha): a warehouse's materials under each physical place,
''' with blanks to write the count in, and (Valor checked) the balance and value on record.
''' </summary>
Public Class RelatorioFolhaContagemTests

    ''' <summary>
    ''' The paper (7 worth 17,50) and the pens (4 worth 6,00) get the same balance in the warehouse
    ''' and at the one physical place, and the report lists them under that place.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOsMateriaisPorLocalFisicoComSaldo()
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
                            ' A warehouse without balances at a physical place is refused with
                            ' nothing printed, so these rows are needed for any material line to
                            ' appear.
                            locDados.SaldoLocal(locAlmoxarifado, locPapel, locLocal, 7, 17.5D)
                            locDados.SaldoLocal(locAlmoxarifado, locCaneta, locLocal, 4, 6D)
                            ' The warehouse code is padded to four digits and the material code to
                            ' six. Quantity prints with four decimals (7,0000) and value with two
                            ' (17,50), after the two blanks for the count.
                            locEsperado = {"ALMOXARIFADO: " & locAlmoxarifado.ToString("0000") & " - ALMOXARIFADO DE TESTE",
                                           "LOCAL FISICO: " & Cadastros.Codigo(locLocal) & " - PRATELEIRA DE TESTE",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT ______________ ______________ 7,0000 17,50",
                                           locCaneta.ToString("000000") & " CANETA AZUL DE TESTE UT ______________ ______________ 4,0000 6,00"}

                            locLinhas = Sessao.Imprime(Of frmFolhaContagem)(locMdi.mnuRFolha, locMensagens,
                                Sub(locForm)
                                    Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdLocalFisico)
                                    ' Setting chkValor to 1 is what adds the balance and value
                                    ' columns after the blanks.
                                    locForm.chkValor.Value = 1
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
