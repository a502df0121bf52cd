Imports System.Windows.Forms
Imports Xunit

Public Class MdiPrincipalTests

    <Fact>
    Public Sub MainWindowOpensWithItsMenu()
        ' Each test starts the session first and then runs its checks inside the delegate it
        ' passes to Programa.Executa.
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                             Assert.True(locMdi.Visible)
                             Assert.True(locMdi.IsMdiContainer)

                             Dim locMenu As MenuStrip = locMdi.MenuStrip1
                             ' The menu strip reached through the field must be the same object as
                             ' the first MenuStrip among the form's own controls, so the checks
                             ' below look at the menu that is actually on the form.
                             Assert.Same(locMenu, locMdi.Controls.OfType(Of MenuStrip)().First())
                             Dim locTopo = locMenu.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Name).ToList()
                             ' The top-level entries are compared by name and in order, so a
                             ' renamed, added or moved entry fails here.
                             Assert.Equal({"mnuTabelas", "mnuModulos", "mnuSuporte", "mnuAjuda"}, locTopo)

                             Dim locUnidade = Telas.Menu("mnuUnidadeMedida")
                             Assert.True(locUnidade.Enabled)
                             ' The unit-of-measure entry must hang directly under the Tabelas
                             ' menu, as its owner item.
                             Assert.Same(locMdi.mnuTabelas, locUnidade.OwnerItem)
                         End Sub)
    End Sub

End Class
