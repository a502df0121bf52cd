' Stands in for SULibrary.clsContainer: an in-memory table of rows that the code fills and reads
' like a recordset.
Namespace Global.SULibrary

    Public Class clsContainer
    End Class

End Namespace
