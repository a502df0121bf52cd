' Stands in for AS.Comum.modXLIB (continued): values typed or read as text taken as numbers.
Imports System.Globalization
Imports System.Runtime.CompilerServices

Namespace Global.AS.Comum

    Partial Public Module modXLIB

        ''' <summary>parValor as a Decimal (a number, or text written with the user's separators); parPadrao when it is not one.</summary>
        Public Function TryParseDecimal(ByVal parValor As Object, Optional ByVal parPadrao As Object = 0D) As Decimal
            Dim locPadrao As Decimal = If(parPadrao Is Nothing, 0D, CDec(parPadrao))
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return locPadrao
            If TypeOf parValor Is String Then
                Dim locTexto As String = Trim(CStr(parValor))
                Dim locNumero As Decimal
                If Decimal.TryParse(locTexto, NumberStyles.Number, CultureInfo.CurrentCulture, locNumero) Then Return locNumero
                Return locPadrao
            End If
            Try
                Return Convert.ToDecimal(parValor, CultureInfo.CurrentCulture)
            Catch
                Return locPadrao
            End Try
        End Function

        ''' <summary>parValor as an Integer (whole numbers only); parPadrao when it is not one.</summary>
        Public Function TryParseInteger(ByVal parValor As Object, Optional ByVal parPadrao As Object = 0) As Integer
            Dim locPadrao As Integer = If(parPadrao Is Nothing, 0, CInt(parPadrao))
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return locPadrao
            Dim locNumero As Integer
            If Integer.TryParse(Trim(CStr(parValor)), NumberStyles.Integer, CultureInfo.CurrentCulture, locNumero) Then Return locNumero
            Return locPadrao
        End Function

        ''' <summary>parValor as a Date (a date, or text dd/mm/yyyy); parPadrao (no date) when it is not one.</summary>
        Public Function TryParseDate(ByVal parValor As Object, Optional ByVal parPadrao As Date = Nothing) As Date
            If parValor Is Nothing OrElse TypeOf parValor Is DBNull Then Return parPadrao
            If TypeOf parValor Is Date Then Return CDate(parValor)
            Dim locData As Date
            Dim locTexto As String = Trim(CStr(parValor))
            If Date.TryParseExact(locTexto, {"dd/MM/yyyy", "d/M/yyyy", "dd/MM/yyyy HH:mm:ss"}, CultureInfo.InvariantCulture, DateTimeStyles.None, locData) Then Return locData
            If Date.TryParse(locTexto, CultureInfo.CurrentCulture, DateTimeStyles.None, locData) Then Return locData
            Return parPadrao
        End Function

        ''' <summary>The text as a Decimal; parPadrao when it is not a number (also called as text.TryParseDecimal(0)).</summary>
        <Extension()>
        Public Function TryParseDecimal(ByVal parTexto As String, Optional ByVal parPadrao As Object = 0D) As Decimal
            Return TryParseDecimal(CObj(parTexto), parPadrao)
        End Function

        ''' <summary>The text as an Integer; parPadrao when it is not one (also called as text.TryParseInteger(0)).</summary>
        <Extension()>
        Public Function TryParseInteger(ByVal parTexto As String, Optional ByVal parPadrao As Object = 0) As Integer
            Return TryParseInteger(CObj(parTexto), parPadrao)
        End Function

    End Module

End Namespace
