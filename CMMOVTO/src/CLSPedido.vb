' Holds the data of one order line: order, requisition and authorization numbers, the material
' description, the requested, received, saved-received, cancelled, delivered and authorized
' quantities, the unit value and allocation flags. The material code is not stored; it is read
' from the start of the material description each time it is asked for. Clone copies every
' writable property into a new instance.
Imports [AS].Comum

Public Class clsPedido
    Implements ICloneable

    Public Property nrPedido As String

    Public Property dtPedido As Date

    Public Property nrRequisicao As String

    Public ReadOnly Property cdMaterial As Integer
        Get
            If String.IsNullOrEmpty(nmMaterial) Then
                Return 0
            End If

            ' The code is the first seven characters of nmMaterial, passed to TryParseInteger with
            ' 0: "0012345 PARAFUSO" gives "0012345". A non-empty description shorter than seven
            ' characters makes Substring throw.
            Return TryParseInteger(nmMaterial.Substring(0, 7), 0)
        End Get
    End Property

    Public Property nmMaterial As String

    Public Property qtdePedida As Decimal

    Public Property qtdeRecebida As Decimal

    Public Property qtdeRecebidaGravada As Decimal

    Public Property qtdeCancelada As Decimal

    Public Property nrAutorizacao As Integer

    Public Property vlUnitario As Decimal

    Public Property qtdeEntregue As Decimal

    Public Property qtdeAutorizada As Decimal

    Public Property dtAnoAutorizacao As Int16

    Public Property nrEmpenhoCP As String

    Public Property inAutorizacaoCompraPorValor As Boolean

    Public Property inNecessitaRateio As Boolean

    Public Property LoteAC As Integer

    Public Property nrItemAC As Integer

    Public Property cdUnidadeGestora As Int16

    Public Function Clone() As Object Implements System.ICloneable.Clone
        ' cdMaterial is not assigned because it follows from the copied nmMaterial. Value fields
        ' are copied, and later changes to the clone leave the original unchanged.
        Return New clsPedido With {
            .nrPedido = Me.nrPedido,
            .dtPedido = Me.dtPedido,
            .nrRequisicao = Me.nrRequisicao,
            .nmMaterial = Me.nmMaterial,
            .qtdePedida = Me.qtdePedida,
            .qtdeRecebida = Me.qtdeRecebida,
            .qtdeRecebidaGravada = Me.qtdeRecebidaGravada,
            .qtdeCancelada = Me.qtdeCancelada,
            .nrAutorizacao = Me.nrAutorizacao,
            .vlUnitario = Me.vlUnitario,
            .qtdeEntregue = Me.qtdeEntregue,
            .qtdeAutorizada = Me.qtdeAutorizada,
            .dtAnoAutorizacao = Me.dtAnoAutorizacao,
            .nrEmpenhoCP = Me.nrEmpenhoCP,
            .inAutorizacaoCompraPorValor = Me.inAutorizacaoCompraPorValor,
            .inNecessitaRateio = Me.inNecessitaRateio,
            .LoteAC = Me.LoteAC,
            .nrItemAC = Me.nrItemAC,
            .cdUnidadeGestora = Me.cdUnidadeGestora
        }
    End Function
End Class
