Imports Torravo.CM
Imports Xunit

''' <summary>Relatórios > Saldo Virtual (mnuRSVirtual): each material of a classification with its stock summed over the user's warehouses.</summary>
Public Class RelatorioSaldoVirtualTests

    ''' <summary>
    ''' The paper's row sums two warehouses, 7 + 2 = 9,0000. The pen's row holds its single balance
    ''' of 4.
    ''' </summary>
    <Fact>
    Public Sub ImprimeOSaldoSomadoDosAlmoxarifadosPorMaterial()
        Dim locLinhas As List(Of String) = Nothing
        Dim locEsperado As String() = Nothing
        Dim locMensagens As String() = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            Dim locCentral, locSaude, locPapel, locCaneta As Integer
                            ' Each pair after the four outputs is a quantity and a value. Only the
                            ' quantities appear in this report.
                            locDados.Saldos(locCentral, locSaude, locPapel, locCaneta, {7, 17.5D}, {2, 5D}, {4, 6D})
                            locEsperado = {"Material de Consumo " & locPapel.ToString("000000") & " PAPEL A4 DE TESTE UT 9,0000 0,0000",
                                           "Material de Consumo " & locCaneta.ToString("000000") & " CANETA AZUL DE TESTE UT 4,0000 0,0000"}

                            ' The classification is typed as Cadastros.Codigo of the class. Focus
                            ' then moves on to the product field.
                            locLinhas = Sessao.Imprime(Of frmRelatorioSaldoVirtual)(locMdi.mnuRSVirtual, locMensagens,
                                Sub(locForm) Sessao.Digita(locForm, locForm.txtcdClassificacao, Cadastros.Codigo(locDados.Classe), locForm.mskcdProduto))
                        End Sub)

        ' ConfereImpressao checks the expected lines against the printed lines and the messages
        ' raised.
        Sessao.ConfereImpressao(locEsperado, locLinhas, locMensagens)
    End Sub

End Class
