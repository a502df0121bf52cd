Imports Xunit

Public Class MdiPrincipalTests

    <Fact>
    Public Sub MainWindowOpensWithItsMenu()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                             Assert.True(locMdi.Visible)
                             Assert.True(locMdi.IsMdiContainer)
                             Assert.True(Telas.Menu("mnuImplantaSaldo").Enabled)
                             Assert.NotNull(Telas.Menu("mnuDigNota"))
                         End Sub)
    End Sub

End Class
