' Part of the VBLibrary stand-in: a value as VB6's functions see it. A recordset field passed
' without .Value (rs("x")) stands for its value, as a DAO Field's default property did in VB6.
Namespace Global.VBLibrary

    Friend Module VB6Values

        Friend Function Plain(ByVal value As Object) As Object
            Dim field As DAOField = TryCast(value, DAOField)
            Return If(field Is Nothing, value, field.Value)
        End Function

    End Module

End Namespace
