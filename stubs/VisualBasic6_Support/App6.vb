' Stands in for VisualBasic6_Support.App6: VB6's App object — the program's folder and its help file.
Namespace Global.VisualBasic6_Support

    Public NotInheritable Class App6

        ''' <summary>The folder of the running program, without a closing separator.</summary>
        Public Shared ReadOnly Property Path As String
            Get
                Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(System.IO.Path.DirectorySeparatorChar)
            End Get
        End Property

        ''' <summary>VB6 App.HelpFile: no help file is named until the program sets one.</summary>
        Public Shared Property HelpFile As String = ""

    End Class

End Namespace
