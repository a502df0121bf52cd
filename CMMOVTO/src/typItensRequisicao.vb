''' <summary>
''' One requisition item: material, description, unit, and requested, supplied, pending and previous
''' pending quantities.
''' </summary>
Friend Structure typItensRequisicao
    Dim cdMaterial As Integer
    Dim dsMaterial As String
    Dim NmUnidade As String
    Dim qtPedida As Decimal
    Dim qtFornecida As Decimal
    Dim qtPendente As Decimal
    Dim qtPendenteAnterior As Decimal
End Structure
