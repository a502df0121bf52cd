' Stands in for VBLibrary.DAORecordset: the recordset the data layer (SULibrary.modSUSQL) returns,
' read from PostgreSQL through Npgsql.
Namespace Global.VBLibrary

    Public Class DAORecordset
    End Class

End Namespace
