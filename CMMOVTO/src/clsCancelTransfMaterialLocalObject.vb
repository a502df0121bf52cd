''' <summary>
''' Holds, for one location code, the quantity sent and the quantity received, plus
''' QuantidadeDevolver, which is derived from those two at construction.
''' </summary>
Public Class clsCancelTransfMaterialLocalObject

    Sub New(ByVal pCodigoLocalFisico As String, ByVal pQuantidadeoTransferencia As Decimal, ByVal pQuantidadeRecebida As Decimal)
        CodigoLocalFisico = pCodigoLocalFisico
        QuantidadeoTransferencia = pQuantidadeoTransferencia
        QuantidadeRecebida = pQuantidadeRecebida
        ' QuantidadeDevolver is computed only once: 10 sent and 4 received gives 6, and 3 sent and
        ' 5 received gives -2, since nothing clamps the result. Later changes to either quantity
        ' do not recompute it.
        QuantidadeDevolver = QuantidadeoTransferencia - QuantidadeRecebida
    End Sub

    Private _CodigoLocalFisico As String
    Public Property CodigoLocalFisico() As String
        Get
            Return _CodigoLocalFisico
        End Get
        Set(ByVal value As String)
            _CodigoLocalFisico = value
        End Set
    End Property


    Private _QuantidadeoTransferencia As Decimal
    Public Property QuantidadeoTransferencia() As Decimal
        Get
            Return _QuantidadeoTransferencia
        End Get
        Set(ByVal value As Decimal)
            _QuantidadeoTransferencia = value
        End Set
    End Property

    Private _QuantidadeRecebida As Decimal
    Public Property QuantidadeRecebida() As Decimal
        Get
            Return _QuantidadeRecebida
        End Get
        Set(ByVal value As Decimal)
            _QuantidadeRecebida = value
        End Set
    End Property

    Private _QuantidadeDevolver As Decimal
    Public Property QuantidadeDevolver() As Decimal
        Get
            Return _QuantidadeDevolver
        End Get
        Set(ByVal value As Decimal)
            _QuantidadeDevolver = value
        End Set
    End Property

End Class
