' Stands in for VBLibrary's DBEngine (VB6Methods.DBEngine6), DAO's engine object: OpenDatabase
' hands on to the data layer's DAODatabase.OpenDatabase.
Namespace Global.VBLibrary

    Public NotInheritable Class VB6DBEngine

        Friend Sub New()
        End Sub

        Public Function OpenDatabase(ByVal Name As String, Optional ByVal Exclusive As Object = Nothing,
                                     Optional ByVal [ReadOnly] As Object = Nothing, Optional ByVal Connect As Object = Nothing) As DAODatabase
            Return DAODatabase.OpenDatabase(Name, Exclusive, [ReadOnly], Connect)
        End Function

    End Class

End Namespace
