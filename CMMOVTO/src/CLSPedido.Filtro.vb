' The filter clrNota.mskNrAutorizacao_ButtonClick hands to locPedido.Exists, which the first
' commit's clsPedido lacks: an order line tied to a purchase authorization of some year.
Partial Public Class clsPedido

    Public Shared Function FilterByAno(ByVal parPedido As clsPedido) As Boolean
        Return parPedido IsNot Nothing AndAlso parPedido.dtAnoAutorizacao <> 0
    End Function

End Class
