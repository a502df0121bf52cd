' Stands in for AS.Comum.clsFornecedor of the maker's shared library: the suppliers (table
' Fornecedor) as the entry screens look them up (ConsultaF2: the chosen code in glbItemSelect).
Namespace Global.AS.Comum

    Public Class clsFornecedor

        ''' <summary>The lookup of the suppliers over parForm; the chosen code comes back in glbItemSelect.</summary>
        Public Sub ConsultaF2(Optional ByVal parForm As Object = Nothing)
            modXLIB.ConsultaCatalogo(1, parForm)
        End Sub

    End Class

End Namespace
