' Placeholder declarations written by a generator so that the build reaches member errors;
' each type's owner moves it to its real file and fills it from its callers.
Namespace Global.AS.Comum
    Public Class clsContainerDB
    End Class
    Public Class clsSistema
    End Class
    Public Class clsUnidadeMedida
    End Class
    Public Class frmBens
    End Class
    Public Class frmMaterial
    End Class
    Public Class frmObras
    End Class
End Namespace
