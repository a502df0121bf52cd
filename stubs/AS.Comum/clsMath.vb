' Stands in for AS.Comum.clsMath of the maker's shared library: comparisons of amounts.
Namespace Global.AS.Comum

    Public NotInheritable Class clsMath

        Private Sub New()
        End Sub

        Public Shared Function IsMaior(ByVal parValor As Decimal, ByVal parComparado As Decimal) As Boolean
            Return parValor > parComparado
        End Function

        Public Shared Function IsMaiorIgual(ByVal parValor As Decimal, ByVal parComparado As Decimal) As Boolean
            Return parValor >= parComparado
        End Function

    End Class

End Namespace
