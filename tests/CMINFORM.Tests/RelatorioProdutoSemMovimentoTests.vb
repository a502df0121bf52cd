Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Produtos sem Movimentação (mnuRProdutoSMovimento): a warehouse's materials with a balance and no movement in the period.</summary>
Public Class RelatorioProdutoSemMovimentoTests

    ''' <summary>
    ''' Both materials hold a balance, but only the paper has a requisition inside the period. The
    ''' pen is therefore the single material listed.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOsMateriaisSemMovimentoNoPeriodo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locAlmoxarifado = locDados.Almoxarifado("ALMOXARIFADO DE TESTE")
                            Dim locPapel = locDados.Material("PAPEL A4 DE TESTE")
                            Dim locCaneta = locDados.Material("CANETA AZUL DE TESTE")
                            ' The period runs from the first day of the current month to today, so
                            ' today's paper requisition counts as movement.
                            Dim locInicial = New Date(Today.Year, Today.Month, 1).ToString("dd/MM/yyyy")
                            Dim locFinal = Today.ToString("dd/MM/yyyy")
                            locDados.Saldo(locAlmoxarifado, locPapel, 7, 17.5D)
                            locDados.Saldo(locAlmoxarifado, locCaneta, 4, 6D)
                            locDados.Requisicao(locAlmoxarifado, locDados.Requisitante("ORGAO DE TESTE"), "601", Today, locPapel, 3, 2.5D)
                            ' With these prices, the pen's line reads last purchase 1,40, quantity
                            ' 4, average cost 1,50 and value 6,00. The footer gives one material
                            ' worth 6,00.
                            Cadastros.Executa("UPDATE Produto SET vlCustoMedio = 1.5, vlUltimaCompra = 1.4 WHERE cdMaterial = @p0", locCaneta)
                            ' The paper moved in the period; the pen did not.
                            locEsperado = {locAlmoxarifado.ToString("00000") & " - ALMOXARIFADO DE TESTE PERÍODO DE " & locInicial & " até " & locFinal,
                                           locCaneta.ToString("00000") & " - CANETA AZUL DE TESTE 1,40 4,0000 UT 1,50 6,00",
                                           "Quantidade Listada: 1 Valor Total: 6,00"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioProdutoSemMovimento)(locMdi.mnuRProdutoSMovimento, locMensagens,
                                Sub(locForm)
                                    ' Warehouse and both dates are typed, ending with focus on the
                                    ' class field.
                                    Sessao.Preenche(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskdtInicio, locInicial,
                                                    locForm.mskdtFim, locFinal, locForm.mskcdClasseReduzido)
                                End Sub)
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
