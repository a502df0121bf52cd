' Stands in for VBLibrary.DAODatabase: a connection to the database (PostgreSQL through Npgsql
' here) as the data layer SULibrary.modSUSQL opens it.
Namespace Global.VBLibrary

    Public Class DAODatabase
    End Class

End Namespace
