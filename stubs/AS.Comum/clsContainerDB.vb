' Stands in for AS.Comum.clsContainerDB of the maker's shared library: a container of rows of one
' table (SULibrary.clsContainer) that it loads from and writes back to the database.
Namespace Global.AS.Comum

    Public Class clsContainerDB

    End Class

End Namespace
