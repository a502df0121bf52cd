' Stands in for AS.Comum.clsInicializacao of the maker's shared library: the start-up object of a
' layer of the system. Each layer (Torravo.AS, CM.Comum, Torravo.CM) derives from it; the web API
' calls Inicializar(name) on each when it starts and InicializarUsuario() after the sign-in.
Namespace Global.AS.Comum

    Public Class clsInicializacao

        ''' <summary>Prepares this layer for the system named nomeSistema (e.g. "GartaTor").</summary>
        Public Overridable Function Inicializar(ByVal nomeSistema As String) As Boolean
            Return True
        End Function

        ''' <summary>Prepares this layer for the user who has just signed in.</summary>
        Public Overridable Function InicializarUsuario() As Boolean
            Return True
        End Function

    End Class

End Namespace
