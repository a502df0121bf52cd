Imports Torravo.CM
Imports Xunit

''' <summary>
''' Relatórios > Saldo de Materiais (mnuRSMaterial): each material of a classification with its
''' quantity and value summed over the user's warehouses, its average cost, and the total value.
''' </summary>
Public Class RelatorioSaldoMaterialTests

    <Fact>
    Public Sub ImprimeOSaldoDeCadaMaterialEOValorTotal()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral, locSaude, locPapel, locCaneta As Integer
                            locDados.Saldos(locCentral, locSaude, locPapel, locCaneta, {7, 17.5D}, {2, 5D}, {4, 6D})

                            Cadastros.Executa("UPDATE Saldo SET vlUltimaCompra = 2.75 WHERE cdMaterial = @p0", locPapel)
                            locEsperado = {locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 9,0000 22,50 2,5000 2,75",
                                           locCaneta.ToString("000000") & " CANETA AZUL DE TESTE UT 4,0000 6,00 1,5000",
                                           "Valor Total: R$ 28,50"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioSaldoMaterial)(locMdi.mnuRSMaterial, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdClasseReduzido, CStr(locDados.Classe), locForm.mskcdMaterial))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
