Imports System.Windows.Forms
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
        Dim locMensagens As New List(Of String)
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        Dim locInicio As Integer = Sessao.Mensagens.Count
                        locMdi.mnuConsultaHistoricoPreco.PerformClick()
                        Application.DoEvents()
                        Dim locForm As frmConsultaHistoricoPreco = Application.OpenForms.OfType(Of frmConsultaHistoricoPreco)().Last()
                        locForm.Refresh()
                        Application.DoEvents()

                        locForm.ActiveControl = locForm.mskdtInicio
                        locForm.mskdtInicio.Text = "31/03/2024"
                        locForm.ActiveControl = locForm.mskdtFim
                        Application.DoEvents()
                        locForm.mskdtFim.Text = "01/03/2024"
                        locForm.ActiveControl = locForm.sbbButtonBar
                        Application.DoEvents()
                        locForm.sbbButtonBar.Buttons("Consulta").PerformClick()
                        Application.DoEvents()
                        locMensagens.AddRange(Sessao.Mensagens.Skip(locInicio))
                        locForm.Close()
                    End Sub)

        Assert.Equal({"A data inicial não pode ser maior que a data final.", "A data inicial não pode ser maior que a data final."}, locMensagens.ToArray())
    End Sub

End Class
