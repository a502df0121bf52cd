Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Pontos de Controle do Estoque (mnuREstoqueMaximo): a warehouse's materials at or below their minimum stock, with their control points.</summary>
Public Class RelatorioEstoqueMaximoTests

    <Fact>
    Public Sub ImprimeOsMateriaisNoPontoDeReposicao()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locPapel As Integer
                            Dim locAlmoxarifado = locDados.AbaixoDoMinimo(locPapel)
                            ' The pen's 40 are above its minimum: it does not show. The paper's reorder point is 10 + 20 %.
                            locEsperado = {"ALMOXARIFADO: " & locAlmoxarifado.ToString("0000") & " - ALMOXARIFADO DE TESTE",
                                           locPapel.ToString("000000") & " - PAPEL A4 DE TESTE UT 7,0000 10,0000 30,0000 50,0000 12,00 Abaixo Estoque Mínimo",
                                           "Quantidade Listada no ALMOXARIFADO DE TESTE: 1",
                                           "Quantidade Geral Listada: 1"}
                            locLinhas = Sessao.Imprime(Of frmRelatorioEstoqueMaximo)(locMdi.mnuREstoqueMaximo, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.mskcdAlmoxarifado, CStr(locAlmoxarifado), locForm.mskcdClasseReduzido))
                        End Sub)

        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
