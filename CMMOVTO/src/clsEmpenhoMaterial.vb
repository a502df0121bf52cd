''' <summary>
''' One row of the ItemNotaEmpenho data, used both by the per-material grid list and by the note's
''' matrix.
''' </summary>
Public Class clsEmpenhoMaterial
    Public Property cdMaterial As Integer
    Public Property dsMaterial As String
    Public Property qtdeEmpenho As Decimal
    Public Property nrEmpenho As String

End Class
