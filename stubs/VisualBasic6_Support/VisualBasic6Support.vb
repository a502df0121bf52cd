' Stands in for VisualBasic6_Support.VisualBasic6Support: VB6 globals reached unqualified
' (Forms, the collection of the program's open forms).
Namespace Global.VisualBasic6_Support

    Public Module VisualBasic6Support

        Public ReadOnly Property Forms6 As FormCollection
            Get
                Return Application.OpenForms
            End Get
        End Property

    End Module

End Namespace
