' Stands in for AS.Comum.clsUnidadeMedida of the maker's shared library: one unit of measure
' (table UnidadeMedida), loaded by its code, saved, deleted and looked up.
Namespace Global.AS.Comum

    Public Class clsUnidadeMedida

    End Class

End Namespace
