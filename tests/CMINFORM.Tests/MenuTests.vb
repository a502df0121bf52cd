Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' Starts the main window and checks that it is visible, its title, and that the Consultas menu and
''' its Almoxarifado entry show up.
''' </summary>
Public Class MenuTests

    <Fact>
    Public Sub JanelaPrincipalAbreComSeuMenu()
        Dim locMenus As New List(Of String)
        Dim locVisivel As Boolean
        Dim locTitulo As String = ""
        Sessao.Tela(Sub()
                        Dim locMdi = Sessao.Inicia()
                        locVisivel = locMdi.Visible
                        locTitulo = locMdi.Text
                        For Each locItem As ToolStripItem In locMdi.MainMenuStrip.Items
                            ' The "&" characters that mark access keys are removed so the texts
                            ' can be compared as plain words.
                            If locItem.Visible Then locMenus.Add(locItem.Text.Replace("&", ""))
                        Next
                        locMdi.mnuConsultaS.ShowDropDown()
                        locMdi.mnuConsultasTabelas.ShowDropDown()
                        ' A disabled entry gets " (desabilitado)" appended, so the later check for
                        ' "Almoxarifado" fails unless the entry is enabled or a top-level item has
                        ' that exact text.
                        locMenus.Add(locMdi.mnuCAlmoxarifado.Text.Replace("&", "") & If(locMdi.mnuCAlmoxarifado.Enabled, "", " (desabilitado)"))
                        locMdi.mnuConsultaS.HideDropDown()
                    End Sub)

        Assert.True(locVisivel)
        Assert.StartsWith("CM - Informações", locTitulo)
        Assert.Contains("Consultas", locMenus)
        Assert.Contains("Almoxarifado", locMenus)
    End Sub

End Class
