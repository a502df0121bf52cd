' Stands in for AS.Comum.modPROCURA of the maker's shared library: look-ups of one value by its
' key in the shared tables (descriptions of classifications, locations, units, materials ...).
Namespace Global.AS.Comum

    Public Module modPROCURA

    End Module

End Namespace
