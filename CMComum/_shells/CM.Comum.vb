' Placeholder declarations written by a generator so that the build reaches member errors;
' each type's owner moves it to its real file and fills it from its callers.
Namespace Global.CM.Comum
    Public Class clsCadastroIntegrante
    End Class
    Public Class clsCargo
    End Class
    Public Class clsCentroCusto
    End Class
    Public Class clsCentroCustoMascara
    End Class
    Public Class clsFormGenerico
    End Class
    Public Class glbPosicao
    End Class
    Public Class glbPosicaoCampo
    End Class
End Namespace
