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
                             Dim locImplanta = Itens(locMenu.Items).Single(Function(i) i.Name = "mnuImplantaSaldo")
                             Assert.True(locImplanta.Enabled)
                             Assert.Contains(Itens(locMenu.Items), Function(i) i.Name = "mnuDigNota")
                         End Sub)
    End Sub

    ''' <summary>Every entry of the menu, at any depth.</summary>
    Friend Shared Iterator Function Itens(parItens As ToolStripItemCollection) As IEnumerable(Of ToolStripItem)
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
