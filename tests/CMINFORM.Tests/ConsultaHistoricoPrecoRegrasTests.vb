Imports Torravo.CM
Imports Xunit

''' <summary>
''' Consultas > Histórico de Preços with a backwards period (clrConsultaHistoricoPreco over
''' funComparaData): leaving the final date says so, and Consulta stops there with the same message,
''' before any query.
''' </summary>
Public Class ConsultaHistoricoPrecoRegrasTests

    <Fact>
    Public Sub ABackwardsPeriodIsRefusedWithTheScreensMessage()
        Dim locMensagens() As String = Nothing
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Sessao.NaTela(Of frmConsultaHistoricoPreco)(locMdi.mnuConsultaHistoricoPreco, locMensagens,
                            Sub(locForm)
                                Sessao.Preenche(locForm, locForm.mskdtInicio, "31/03/2024", locForm.mskdtFim, "01/03/2024", locForm.sbbButtonBar)
                                Sessao.Aperta(locForm.sbbButtonBar, "Consulta")
                            End Sub)
                    End Sub)

        Assert.Equal({"A data inicial não pode ser maior que a data final.", "A data inicial não pode ser maior que a data final."}, locMensagens)
    End Sub

End Class
