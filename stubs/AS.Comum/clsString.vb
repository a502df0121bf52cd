' Stands in for AS.Comum.clsString of the maker's shared library: values written as text
' (dates dd/mm/yyyy, amounts with their decimals) and digits taken out of a text.
Imports System.Globalization

Namespace Global.AS.Comum

    Public NotInheritable Class clsString

        Private Sub New()
        End Sub

        ''' <summary>A date as dd/mm/yyyy ("" when it is not a date).</summary>
        Public Shared Function FmtData(ByVal parData As Object) As String
            If parData Is Nothing OrElse TypeOf parData Is DBNull OrElse Not IsDate(parData) Then Return ""
            Return CDate(parData).ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        End Function

        ''' <summary>An amount with parDecimais decimals and thousands grouped, in the user's separators.</summary>
        Public Shared Function FmtMoeda(ByVal parValor As Object, Optional ByVal parDecimais As Integer = 2) As String
            Dim locValor As Decimal = If(parValor Is Nothing OrElse TypeOf parValor Is DBNull, 0D, Convert.ToDecimal(parValor, CultureInfo.CurrentCulture))
            Return locValor.ToString("N" & Math.Max(0, parDecimais), CultureInfo.CurrentCulture)
        End Function

        ''' <summary>The digits of parTexto, in order.</summary>
        Public Shared Function GetOnlyNumbers(ByVal parTexto As String) As String
            If parTexto Is Nothing Then Return ""
            Return New String(parTexto.Where(Function(c) Char.IsDigit(c)).ToArray())
        End Function

    End Class

End Namespace
