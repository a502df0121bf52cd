' Stands in for SULibrary.clsDialogos: the common dialogs of the original; the programs use the
' folder picker (SelecionaPasta, titled Titulo).
Namespace Global.SULibrary

    Public Class clsDialogos

        Public Property Titulo As String = ""

        ''' <summary>Lets the user pick a folder; "" when cancelled. parDono is the window handle of the caller.</summary>
        Public Function SelecionaPasta(Optional parDono As Object = Nothing) As String
            Using locDialogo As New FolderBrowserDialog With {.Description = Titulo, .ShowNewFolderButton = True}
                If locDialogo.ShowDialog() = DialogResult.OK Then Return locDialogo.SelectedPath
            End Using
            Return ""
        End Function

    End Class

End Namespace
