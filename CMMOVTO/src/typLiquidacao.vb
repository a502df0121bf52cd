''' <summary>
''' One empenho/liquidação row; every field, amounts included, is held as a string.
''' </summary>
Friend Structure typLiquidacao

    Dim dtAnoEmpenho As String
    Dim nrEmpenho As String
    Dim cdFornecedor As String
    Dim nmFantasia As String
    Dim vlEmpenho As String
    Dim vlLiquidacao As String
    Dim cdUnidadeGestora As String

End Structure
