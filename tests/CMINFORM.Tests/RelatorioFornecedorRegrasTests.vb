Imports Torravo.CM
Imports Xunit

''' <summary>Fornecedor: a backwards code range and a range without suppliers are refused with the screen's messages.</summary>
Public Class RelatorioFornecedorRegrasTests

    <Fact>
    Public Sub IntervaloAoContrarioESemFornecedores()
        Dim locMensagens As String() = Nothing
        Dim locRelatorio As List(Of String) = Nothing
        Sessao.ComDados(Sub(locMdi, locDados)
                            locRelatorio = Sessao.Imprime(Of frmRelatorioFornecedor)(locMdi.mnuRFornecedor, locMensagens,
                                Sub(locForm)
                                    ' An initial code of 99998 after a final code of 99997 is a
                                    ' backwards range.
                                    Sessao.Preenche(locForm, locForm.mskcdFornecedorInicial, "99998", locForm.mskcdFornecedorFinal, "99997", locForm.optFornecedorNumerico)
                                    ' Pressing Imprime with the range unchanged repeats the same
                                    ' refusal, which is why that message is asserted twice.
                                    Sessao.Aperta(locForm.sbbButtonBar, "Imprime")
                                    ' A final code of 99999 makes the range run forward, but no
                                    ' supplier code falls inside it, which draws the third
                                    ' message.
                                    Sessao.Digita(locForm, locForm.mskcdFornecedorFinal, "99999", locForm.optFornecedorNumerico)
                                End Sub)
                        End Sub)

        Assert.Equal({"O fornecedor final deve ser maior que o incial!",
                      "O fornecedor final deve ser maior que o incial!",
                      "Não existem Fornecedores para o intervalo!"}, locMensagens.ToArray())
        ' None of the refusals leaves a printed line.
        Assert.Empty(locRelatorio)
    End Sub

End Class
