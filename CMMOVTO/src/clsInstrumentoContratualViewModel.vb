''' <summary>
''' Key of an instrument: year, type, number and managing unit. The type is stored as a Short, not
''' as the enum.
''' </summary>
Public Class clsAutorizacaoCompraViewModel

    Public Property AnoInstrumentoContratual As Short
    Public Property TipoInstrumentoContratual As Short
    Public Property NumeroInstrumentoContratual As Integer
    Public Property CodigoUnidadeGestora As Short

    Public Sub New(ByVal anoInstrumentoContratual As Short,
                   ByVal tipoInstrumentoContratual As Short,
                   ByVal numeroInstrumentoContratual As Integer,
                   ByVal codigoUnidadeGestora As Short)
        Me.AnoInstrumentoContratual = anoInstrumentoContratual

        Me.TipoInstrumentoContratual = tipoInstrumentoContratual

        Me.NumeroInstrumentoContratual = numeroInstrumentoContratual

        Me.CodigoUnidadeGestora = codigoUnidadeGestora
    End Sub
End Class

''' <summary>
''' One item of a contractual instrument for display in a grid.
''' </summary>
Public Class clsInstrumentoContratualViewModel

    Public Property NumeroPedido As String
    Public Property CodigoMaterial As Integer
    Public Property ValorCotacaoProposta As Decimal
    Public Property QuantidadeItem As Decimal
    Public Property ValorItem As Decimal
    Public Property CodigoUnidadeGestora As Short
    Public Property NumeroLote As Integer
    Public Property NumeroItem As Integer
    Public Property DescricaoMaterial As String
    Public Property TipoMaterial As Short
    Public Property DataInstrumentoContratual As Date
    Public Property CodigoUnidadeGestoraDespesa As Short
    Public Property NumeroEmpenhoCP As String

    ''' <summary>
    ''' Leaves CodigoUnidadeGestoraDespesa at 0 and NumeroEmpenhoCP at Nothing. The other
    ''' constructors set them to -1 and an empty string.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Leaves CodigoUnidadeGestora, NumeroLote and NumeroItem at 0 and DescricaoMaterial at
    ''' Nothing.
    ''' </summary>
    Public Sub New(ByVal numeroPedido As String,
                   ByVal codigoMaterial As Integer,
                   ByVal valorCotacaoProposta As Decimal,
                   ByVal quantidadeItem As Decimal,
                   ByVal valorItem As Decimal,
                   ByVal dataInstrumentoContratual As Date)
        Me.NumeroPedido = numeroPedido
        Me.CodigoMaterial = codigoMaterial
        Me.ValorCotacaoProposta = valorCotacaoProposta
        Me.QuantidadeItem = quantidadeItem
        Me.ValorItem = valorItem
        Me.DataInstrumentoContratual = dataInstrumentoContratual
        ' Both parameterized constructors default these to -1 and an empty string; keep them the
        ' same if either one changes.
        Me.CodigoUnidadeGestoraDespesa = -1
        Me.NumeroEmpenhoCP = String.Empty
    End Sub

    Public Sub New(ByVal numeroPedido As String,
                   ByVal codigoMaterial As Integer,
                   ByVal valorCotacaoProposta As Decimal,
                   ByVal quantidadeItem As Decimal,
                   ByVal valorItem As Decimal,
                   ByVal codigoUnidadeGestora As Short,
                   ByVal numeroLote As Integer,
                   ByVal numeroItem As Integer,
                   ByVal descricaoMaterial As String,
                   ByVal tipoMaterial As Short,
                   ByVal dataInstrumentoContratual As Date)
        Me.NumeroPedido = numeroPedido
        Me.CodigoMaterial = codigoMaterial
        Me.ValorCotacaoProposta = valorCotacaoProposta
        Me.QuantidadeItem = quantidadeItem
        Me.ValorItem = valorItem
        Me.CodigoUnidadeGestora = codigoUnidadeGestora
        Me.NumeroLote = numeroLote
        Me.NumeroItem = numeroItem
        Me.DescricaoMaterial = descricaoMaterial
        Me.TipoMaterial = tipoMaterial
        Me.DataInstrumentoContratual = dataInstrumentoContratual
        Me.CodigoUnidadeGestoraDespesa = -1
        Me.NumeroEmpenhoCP = String.Empty
    End Sub

End Class

''' <summary>
''' Pairs an order number with its requisition number.
''' </summary>
Public Class clsPedidoViewModel
    Public Property NumeroPedido As String
    Public Property NumeroRequisicao As String

    Public Sub New(ByVal numeroPedido As String,
                   ByVal numeroRequisicao As String)
        Me.NumeroPedido = numeroPedido
        Me.NumeroRequisicao = numeroRequisicao
    End Sub

End Class
