''' <summary>
''' One pending transfer: origin almoxarifado code and name, transfer number and emission date.
''' </summary>
Friend Structure typTransferenciaPendente

    Dim cdAlmoxarifadoOrigem As Short
    Dim dsAlmoxarifadoOrigem As String
    Dim nrTransferencia As String
    Dim dtEmissao As String

End Structure
