' Stands in for AS.Comum.clsVersaoSistema of the maker's shared library: the version of the
' running system. Sistema is the number the programs compare with Parametros.nrVersao and with
' release numbers such as 5010300 and 5010401 (major, two-digit minor, release, build).
Namespace Global.AS.Comum

    Public NotInheritable Class clsVersaoSistema

        Private Const VersaoNumerica As Integer = 5010401

        Private Sub New()
        End Sub

        ''' <summary>Version as a number, e.g. 5010401.</summary>
        Public Shared ReadOnly Property Sistema As Integer
            Get
                Return VersaoNumerica
            End Get
        End Property

        ''' <summary>Version with its parts split by dots, e.g. "5.01.04.01".</summary>
        Public Shared ReadOnly Property Completa As String
            Get
                Dim v As Integer = VersaoNumerica
                Return String.Format("{0}.{1:00}.{2:00}.{3:00}", v \ 1000000, (v \ 10000) Mod 100, (v \ 100) Mod 100, v Mod 100)
            End Get
        End Property

        ''' <summary>Version as written in the log lines, e.g. "5.01.04.01".</summary>
        Public Shared ReadOnly Property CompletaFormatada As String
            Get
                Return Completa
            End Get
        End Property

    End Class

End Namespace
