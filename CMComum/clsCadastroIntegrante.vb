' Part of CM.Comum, the product's shared library: clsCadastroIntegrante, written from its callers in the programs.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL

Namespace Global.CM.Comum

    Public Class clsCadastroIntegrante

    End Class

End Namespace
