' Stands in for VisualBasic6_Support's App6: VB6's App object (VB6App; the one instance is
' VisualBasic6Support.App6) — the program's folder and its help file.
Namespace Global.VisualBasic6_Support

    Public NotInheritable Class VB6App

        Friend Sub New()
        End Sub

        ''' <summary>The folder of the running program, without a closing separator.</summary>
        Public ReadOnly Property Path As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(System.IO.Path.DirectorySeparatorChar)
            End Get
        End Property

        ''' <summary>VB6 App.HelpFile: no help file is named until the program sets one.</summary>
        Public Property HelpFile As String = ""

    End Class

End Namespace
