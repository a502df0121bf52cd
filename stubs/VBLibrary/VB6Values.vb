' Part of the VBLibrary stand-in: a value as VB6's functions see it. A recordset field passed
' without .Value (rs("x")) stands for its value, as a DAO Field's default property did in VB6.
Namespace Global.VBLibrary

    Friend Module VB6Values

        Friend Function Plain(ByVal value As Object) As Object
            Dim field As DAOField = TryCast(value, DAOField)
            Return If(field Is Nothing, value, field.Value)
        End Function

        ''' <summary>
        ''' A text read as a date as VB6 read it: in the locale's order and, when that makes no date,
        ''' with its first two numbers the other way round ("03/31/2024" is 31 March 2024 under
        ''' dd/mm/yyyy).
        ''' </summary>
        Friend Function TextDate(ByVal text As String, ByRef value As Date) As Boolean
            Dim m As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(If(text, ""), "^(\s*)(\d{1,2})([/.-])(\d{1,2})(\3\d.*)$")
            If Not IsDate(text) AndAlso m.Success Then text = m.Groups(1).Value & m.Groups(4).Value & m.Groups(3).Value & m.Groups(2).Value & m.Groups(5).Value
            If Not IsDate(text) Then Return False
            value = CDate(text)
            Return True
        End Function

    End Module

End Namespace
