' Stands in for Torravo.AS.clsInicializacao of the maker's shared library: the start-up object of
' the AS layer (entity data, running system, masks), derived from AS.Comum.clsInicializacao.
Namespace Global.Torravo.AS

    Public Class clsInicializacao
        Inherits Global.AS.Comum.clsInicializacao

    End Class

End Namespace
