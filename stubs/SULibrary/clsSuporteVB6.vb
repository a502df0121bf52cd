' Stands in for SULibrary.clsSuporteVB6: the base of the program's support object (clsRotinas),
' through which the library calls back into the program: the internal fields of its queries
' (FDCamposInternos), its menu entries (IncluiMenus), its end (VBEnd) and its SQL variable.
' The program overrides what it provides; the rest does what the library does by itself.
Namespace Global.SULibrary

    Public MustInherit Class clsSuporteVB6

        ''' <summary>Value of an internal field of a query; 0 = not provided by the program.</summary>
        Public Overridable Function FDCamposInternos(parNrIndice As Short, parNrQuery As Short, parNmCampo As String, ByRef parRetornoCampo As Object) As Short
            Return 0
        End Function

        ''' <summary>Adds the program's menu entries of an option; none without the program's.</summary>
        Public Overridable Sub IncluiMenus(parOpcao As String)
        End Sub

        ''' <summary>Ends the program.</summary>
        Public Overridable Sub VBEnd()
            supEncerraAplicacao()
        End Sub

        ''' <summary>The SQL variable shared with the library (glbSQL).</summary>
        Public Overridable Property VariavelSQL As String
            Get
                Return glbSQL
            End Get
            Set(value As String)
                glbSQL = value
            End Set
        End Property

    End Class

End Namespace
