' Stands in for AS.Comum.typControleEstoqueEmMeses of the maker's shared library: a warehouse's
' stock control in months for a material (ParametroEstoqueMeses: months of maximum and minimum
' stock and months of the consumption average; warehouse 0 is the general control).
Namespace Global.AS.Comum

    Public Structure typControleEstoqueEmMeses
        Public cdAlmoxarifado As String
        Public numeroMesesEstoqueMaximo As Integer
        Public numeroMesesEstoqueMinimo As Integer
        Public numeroMesesCalculoMediaConsumo As Integer
    End Structure

End Namespace
