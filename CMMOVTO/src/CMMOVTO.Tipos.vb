' Records and the quota switch that CMMOVTO's screens use and the first commit lacks; only this
' program uses them, so they are written here from their callers.
Imports SULibrary
Imports VBLibrary

''' <summary>
''' One line of the Baixa de Material Inservível grid (clrBaixaInservivel); element 0 is unused.
''' </summary>
Friend Structure typMaterialInservivel
    Dim cdMaterial As Integer
    Dim dsMaterial As String
    Dim tpUnidadeMedida As String
    Dim sldMaterial As Decimal
    Dim qtdMaterial As Decimal
    Dim vlLiquido As Decimal
    Dim vlCustoMedio As Decimal
    Dim dsJustificativa As String
    Dim nrLancamento As Integer
    Dim InControlaLocalFisico As Boolean
End Structure

''' <summary>
''' One line of the inventory grid (clrInventario). Local físico, operation and quantities are
''' kept as text, as the grid shows them ("" = none); the code reads them through Val/CDec.
''' </summary>
Friend Structure typInventarioMaterial
    Dim cdAlmoxarifado As Short
    Dim cdMaterial As Integer
    Dim daMaterial As String
    Dim cdLocalFisico As String
    Dim sldOriginal As String
    Dim qtdeMaterial As String
    Dim vlCustoMedio As String
    Dim cdOperacao As String
    Dim qtdeOperacao As String
    Dim cdAlmoxarifadoNovo As Short
    Dim cdLocalFisicoNovo As String
    Dim inControleVencimento As Boolean
End Structure

''' <summary>
''' One line of Manutenção do Valor de Compra (clrManuValorCompra); DtUltCompra "" = no date.
''' </summary>
Friend Structure typValorMaterial
    Dim Codigo As Integer
    Dim Desc As String
    Dim DtUltCompra As String
    Dim VlUltCompra As Decimal
End Structure

''' <summary>
''' One material of a transfer request (clrSolicitaTransferencia); the quantity is kept as typed.
''' </summary>
Friend Structure typSolicitaTranferencia
    Dim cdMaterial As Integer
    Dim dsMaterial As String
    Dim Unidade As String
    Dim QdteTransf As String
End Structure

''' <summary>
''' A purchase order recorded with the note (clrNota.locPedidosGravados).
''' </summary>
Friend Structure typPedido
    Dim nrPedido As Integer
End Structure

''' <summary>
''' Consumption quotas (Cotas de Consumo, kept by GARTATOR in CotasConsumo per year and local).
''' Requisitions and deliveries check and move a quota only when the entity uses quotas, that is
''' when some quota is recorded.
''' </summary>
Public Class clsCotasConsumo

    Public ReadOnly Property UTILIZA_COTASCONSUMO As Boolean
        Get
            Dim locRs As DAORecordset = Nothing
            If Not modSUSQL.supCreateRecordsetParametros("SELECT COUNT(*) AS qtde FROM CotasConsumo", locRs) Then Return False
            Return CInt(locRs("qtde").Value) > 0
        End Get
    End Property

End Class
