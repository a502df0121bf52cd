Imports System.Windows.Forms
Imports Xunit

Public Class MdiPrincipalTests

    <Fact>
    Public Sub MainWindowOpensWithItsMenu()
        Programa.IniciaSessao()
        Programa.Executa(Sub()
                             Dim locMdi = Torravo.CM.My.MyProject.Forms.mdiPrincipal
                             Assert.True(locMdi.Visible)
                             Assert.True(locMdi.IsMdiContainer)

                             Dim locMenu As MenuStrip = locMdi.MenuStrip1
                             Assert.Same(locMenu, locMdi.Controls.OfType(Of MenuStrip)().First())
                             Dim locTopo = locMenu.Items.Cast(Of ToolStripItem)().Select(Function(i) i.Name).ToList()
                             Assert.Equal({"mnuTabelas", "mnuModulos", "mnuSuporte", "mnuAjuda"}, locTopo)

                             Dim locUnidade = Itens(locMenu.Items).Single(Function(i) i.Name = "mnuUnidadeMedida")
                             Assert.True(locUnidade.Enabled)
                             Assert.Same(locMdi.mnuTabelas, locUnidade.OwnerItem)
                         End Sub)
    End Sub

    ''' <summary>Every entry of the menu, at any depth.</summary>
    Private Shared Iterator Function Itens(parItens As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
        For Each locItem As ToolStripItem In parItens
            Yield locItem
            Dim locSubmenu = TryCast(locItem, ToolStripDropDownItem)
            If locSubmenu IsNot Nothing Then
                For Each locFilho In Itens(locSubmenu.DropDownItems)
                    Yield locFilho
                Next
            End If
        Next
    End Function

End Class
