' Part of CM.Comum, the product's shared library: clsCentroCustoMascara, written from its callers in the programs.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Namespace Global.CM.Comum

    Public Class clsCentroCustoMascara

    End Class

End Namespace
