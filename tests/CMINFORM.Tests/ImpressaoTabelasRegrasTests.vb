Imports Torravo.CM
Imports Xunit

''' <summary>Impressão de Tabelas: a table without rows (Agência) is refused with the screen's message.</summary>
Public Class ImpressaoTabelasRegrasTests

    <Fact>
    Public Sub TabelaVaziaERecusadaComSuaMensagem()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            ' The fill action is empty because the refusal is expected as soon as
                            ' the Agência entry opens, before anything is typed.
                            locRelatorio = Sessao.Imprime(Of frmImprimeTabelas)(locMdi.mnuRelatorioAgencia, locMensagens,
                                Sub(locForm)
                                End Sub)
                        End Sub)

        ' Exactly this one message must appear, and the report must stay empty.
        Assert.Equal({"Não há Agências cadastradas."}, locMensagens.ToArray())
        Assert.Empty(locRelatorio)
    End Sub

End Class
