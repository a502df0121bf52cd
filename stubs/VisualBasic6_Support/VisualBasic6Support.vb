' Stands in for VisualBasic6_Support.VisualBasic6Support: VB6 globals reached unqualified
' (App, Screen and Forms, the collection of the program's open forms), usable as values.
Namespace Global.VisualBasic6_Support

    Public Module VisualBasic6Support

        Public ReadOnly Property App6 As New VB6App()

        Public ReadOnly Property Screen6 As New VB6Screen()

        Public ReadOnly Property Forms6 As FormCollection
            Get
                Return Application.OpenForms
            End Get
        End Property

    End Module

End Namespace
