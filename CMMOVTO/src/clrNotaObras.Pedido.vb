' clrNotaObras.txtnrPedido_Leave (clrNotaObras.GradesPedido) asked, in a lambda, whether the order typed is
' already in locPedido; a lambda is not allowed in a procedure with On Error GoTo (BC36597), so
' the same test is this predicate.
Partial Public Class clrNotaObras

    Private Function funPedidoCarregado(ByVal parPedido As clsPedido) As Boolean
        Return parPedido.nrPedido.Equals(txtnrPedido.Text)
    End Function

End Class
