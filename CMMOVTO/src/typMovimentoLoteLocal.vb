''' <summary>
''' Identifies a lot/local movement by almoxarifado, material, launch, date and operation, together
''' with an inAlteracao flag.
''' </summary>
Friend Structure typMovimentoLoteLocal

    Public inAlteracao As Short
    Public cdAlmoxarifado As Integer
    Public cdMaterial As Integer
    Public nrLancamento As Integer
    Public dtMovimento As String
    Public cdOperacao As Short

End Structure
