' Stands in for VBLibrary.VB6Support: conversions the converted code needs between VB6 values
' and .NET ones (OLE colour numbers, copies of arrays).
Namespace Global.VBLibrary

    Public Module VB6Support

        Public Function FromOleColor6(ByVal OleColor As Integer) As Color
            Return ColorTranslator.FromOle(OleColor)
        End Function

        Public Function ToOleColor6(ByVal Color As Color) As Integer
            Return ColorTranslator.ToOle(Color)
        End Function

        ''' <summary>A copy of the array (VB6 assigns arrays by value); Nothing stays Nothing.</summary>
        Public Function CloneArray6(Of T)(ByVal Source As T(), Optional ByVal Deep As Boolean = False) As T()
            If Source Is Nothing Then Return Nothing
            Return DirectCast(Source.Clone(), T())
        End Function

    End Module

End Namespace
