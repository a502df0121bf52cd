' Placeholder declarations written by a generator so that the build reaches member errors;
' each type's owner moves it to its real file and fills it from its callers.
Namespace Global.VBLibrary
    Public Class DAORecordset
    End Class
End Namespace
