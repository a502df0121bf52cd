Imports [AS].Comum
Public Class clsInventarioRepository
    Public Shared Function InventarioPosteriorMovimento(ByVal pCodigoAlmixarifado As Short, ByVal pDataMovimento As Date) As Boolean
        Dim DataInventario As Date = clsSQL.LerValorAsDate("SELECT MAX(dtFim) FROM INVENTARIO WHERE cdAlmoxarifado = " & pCodigoAlmixarifado & " AND dtFim IS NOT NULL")
        ' A default Date result counts as no closed inventory, so the method returns False.
        If DataInventario = CDate(Nothing) Then Return False
        ' The comparison is strict, so an inventory ending at the same moment as the movement does
        ' not count as later.
        Return DataInventario > pDataMovimento
    End Function
End Class
