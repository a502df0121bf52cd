Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Sugestão de Compra (mnuRSugestao): a warehouse's materials below their minimum stock with the quantity to buy (minimum plus the reorder percentage, less the balance).</summary>
Public Class RelatorioSugestaoCompraTests

    <Fact>
    Public Sub ImprimeASugestaoDosMateriaisAbaixoDoMinimo()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locPapel As Integer
                            Dim locAlmoxarifado = locDados.AbaixoDoMinimo(locPapel)
                            ' The paper: 10 + 20 % - 7 = 5 to buy; the pen's 40 are above its minimum.
                            locEsperado = {"ALMOXARIFADO: " & locAlmoxarifado.ToString("0000") & " - ALMOXARIFADO DE TESTE",
                                           locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 7,0000 10,0000 5,0000",
                                           "Quantidade Listada no ALMOXARIFADO DE TESTE: 1",
                                           "Quantidade Geral Listada: 1"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioSugestaoCompra)(locMdi.mnuRSugestao, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
