' Stands in for AS.Comum.modExtension of the maker's shared library: extension methods the
' programs call on their own objects (StringBuilder.AppendLine with a composite format, sums and
' removals over a List with a condition). The
' text-as-number extensions (TryParseInteger/TryParseDecimal) sit beside their modXLIB overloads.
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports System.Text

Namespace Global.AS.Comum

    Public Module modExtension

        ''' <summary>Appends parFormato with its {0}, {1} ... replaced by parValores (numbers with a point), then a line break.</summary>
        <Extension()>
        Public Function AppendLine(ByVal parTexto As StringBuilder, ByVal parFormato As String, ByVal ParamArray parValores() As Object) As StringBuilder
            Return parTexto.AppendLine(String.Format(CultureInfo.InvariantCulture, parFormato, parValores))
        End Function

        ''' <summary>The sum of parValor over the items of the list that meet parCondicao.</summary>
        <Extension()>
        Public Function SumWhere(Of T)(ByVal parLista As List(Of T), ByVal parCondicao As Func(Of T, Boolean), ByVal parValor As Func(Of T, Decimal)) As Decimal
            Return parLista.Where(parCondicao).Sum(parValor)
        End Function

        ''' <summary>Takes away the items of the list that meet parCondicao.</summary>
        <Extension()>
        Public Sub RemoveWhere(Of T)(ByVal parLista As List(Of T), ByVal parCondicao As Predicate(Of T))
            parLista.RemoveAll(parCondicao)
        End Sub

    End Module

End Namespace
