Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Validade de Produtos (mnuRMaterialVenc): a warehouse's lots whose expiry falls in the period, with their balances.</summary>
Public Class RelatorioVencimentoMaterialTests

    <Fact>
    Public Sub ImprimeOsLotesQueVencemNoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locInicial = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.AddDays(20).ToString("dd/MM/yyyy")
                            locDados.Saldo(locAlmoxarifado, locPapel, 7, 17.5D)
                            locDados.Lote(locAlmoxarifado, locPapel, "L1", Today.AddDays(10), 4)
                            locDados.Lote(locAlmoxarifado, locPapel, "L2", Today.AddDays(40), 3)
                            ' L2 expires after the period.
                            locEsperado = {locDados.UnidadeGestora & " - UNIDADE GESTORA DE TEST " & locAlmoxarifado & " - ALMOXARIFADO DE TESTE " & locPapel & " - PAPEL A4 DE TESTE UT L1 " & Today.AddDays(10).ToString("dd/MM/yyyy") & " 4,0000"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioVencimentoMaterial)(locMdi.mnuRMaterialVenc, locMensagens,
                                Sub(locForm)
                                    Sessao.Preenche(locForm, locForm.mskUnidadeGestora, CStr(locDados.UnidadeGestora),
                                                    locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicial, locInicial,
                                                    locForm.mskdtFinal, locFinal, locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
