Imports System.Windows.Forms
Imports Torravo.CM
Imports Xunit

''' <summary>Consultas > Fases do Processo (mnuCFases): without the integration with the purchasing system the screen says so and closes.</summary>
Public Class ConsultaFasesProcessoTests

    <Fact>
    Public Sub SemIntegracaoAvisaEFecha()
        Dim locMensagens() As String = Nothing
        Dim locAberta As Boolean
        ' No data is loaded, and this test relies on no purchasing integration being configured.
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        ' The message count before the click lets MensagensDesde return only the
                        ' messages raised by opening this screen.
                        Dim locInicio = Sessao.Mensagens.Count
                        locMdi.mnuCFases.PerformClick()
                        ' DoEvents lets the click and any closing of the form finish before
                        ' OpenForms is checked.
                        Application.DoEvents()
                        ' Only a visible instance counts as open.
                        locAberta = Application.OpenForms.OfType(Of frmConsultaFasesProcesso)().Any(Function(f) f.Visible)
                        locMensagens = Sessao.MensagensDesde(locInicio)
                    End Sub)

        Assert.Equal({"Não existe a integração com o sistema GARMETIX LC!"}, locMensagens)
        Assert.False(locAberta)
    End Sub

End Class
