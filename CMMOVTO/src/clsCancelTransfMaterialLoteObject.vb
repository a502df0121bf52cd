''' <summary>
''' Holds, for one batch string and its two dates, the quantity sent and the quantity received, plus
''' QuantidadeDevolver derived from them at construction. It has the same quantity fields as the
''' per-location class, with the batch and date fields added.
''' </summary>
Public Class clsCancelTransfMaterialLoteObject

    ''' <summary>
    ''' The dates are stored as passed; nothing checks that DataFabricacao comes before
    ''' DataValidade.
    ''' </summary>
    Sub New(ByVal pLote As String, ByVal pDataValidade As Date, ByVal pDataFabricacao As Date, ByVal pQuantidadeoTransferencia As Decimal, ByVal pQuantidadeRecebida As Decimal)
        Lote = pLote
        DataValidade = pDataValidade
        DataFabricacao = pDataFabricacao
        QuantidadeoTransferencia = pQuantidadeoTransferencia
        QuantidadeRecebida = pQuantidadeRecebida
        ' The difference is taken once, from the stored properties: 7.5 sent and 2.5 received
        ' gives 5.0. Setting QuantidadeoTransferencia or QuantidadeRecebida afterwards leaves
        ' QuantidadeDevolver unchanged, and a received amount above the sent amount gives a
        ' negative value.
        QuantidadeDevolver = QuantidadeoTransferencia - QuantidadeRecebida
    End Sub

    Private _Lote As String
    Public Property Lote() As String
        Get
            Return _Lote
        End Get
        Set(ByVal value As String)
            _Lote = value
        End Set
    End Property

    Private _DataValidade As Date
    Public Property DataValidade() As Date
        Get
            Return _DataValidade
        End Get
        Set(ByVal value As Date)
            _DataValidade = value
        End Set
    End Property

    Private _DataFabricacao As Date
    Public Property DataFabricacao() As Date
        Get
            Return _DataFabricacao
        End Get
        Set(ByVal value As Date)
            _DataFabricacao = value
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
