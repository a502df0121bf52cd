' Placeholder declarations written by a generator so that the build reaches member errors;
' each type's owner moves it to its real file and fills it from its callers.
Namespace Global.SULibrary
    Public Interface ISUFormControlado
    End Interface
    Public Interface ISUFormControlador
    End Interface
    Public Class SUControlador
    End Class
    Public Class clsContainer
    End Class
End Namespace
