''' <summary>
''' Carries a set of header values (source and destination codes, two document numbers, two dates
''' and two integer ids) as plain read-write properties, each backed by its own private field. The
''' constructor fills them all at once. After that, any caller can overwrite any property on its
''' own, and nothing checks the values or how they relate to each other, such as whether DataEmissao
''' comes before DataMovimento.
''' </summary>
Public Class clsCancelTransfCabecalhoObject

    ''' <summary>
    ''' Both ids are optional and default to 0, so a caller that omits them gets an object whose Id
    ''' and idTransfEnvio are 0. No other argument has a default, and the strings are stored as
    ''' given, Nothing included.
    ''' </summary>
    Sub New(ByVal codigoAlmoxarifadoOrigem As Short, _
            ByVal numeroDocumento As String, _
            ByVal dataMovimento As Date, _
            ByVal dataEmissao As Date, _
            ByVal codigoAlmoxarifadoDestino As Short, _
            ByVal numeroDocumentoTransferencia As String, _
            Optional ByVal id As Integer = 0, _
            Optional ByVal idTransfEnvio As Integer = 0)

        ' Assigning through the properties rather than the fields means any logic later added to a
        ' setter also runs during construction.
        Me.CodigoAlmoxarifadoOrigem = codigoAlmoxarifadoOrigem
        Me.NumeroDocumento = numeroDocumento
        Me.DataMovimento = dataMovimento
        Me.DataEmissao = dataEmissao
        Me.CodigoAlmoxarifadoDestino = codigoAlmoxarifadoDestino
        Me.NumeroDocumentoTransferencia = numeroDocumentoTransferencia
        Me.Id = id
        Me.idTransfEnvio = idTransfEnvio

    End Sub

    Private _Id As Integer
    Public Property Id As Integer
        Get
            Return _Id
        End Get
        Set(value As Integer)
            _Id = value
        End Set
    End Property


    Private _idTransfEnvio As Integer
    Public Property idTransfEnvio As Integer
        Get
            Return _idTransfEnvio
        End Get
        Set(value As Integer)
            _idTransfEnvio = value
        End Set
    End Property

    Private _CodigoAlmoxarifadoOrigem As Short
    Public Property CodigoAlmoxarifadoOrigem() As Short
        Get
            Return _CodigoAlmoxarifadoOrigem
        End Get
        Set(ByVal value As Short)
            _CodigoAlmoxarifadoOrigem = value
        End Set
    End Property

    Private _NumeroDocumento As String
    Public Property NumeroDocumento() As String
        Get
            Return _NumeroDocumento
        End Get
        Set(ByVal value As String)
            _NumeroDocumento = value
        End Set
    End Property

    Private _DataMovimento As Date
    Public Property DataMovimento() As Date
        Get
            Return _DataMovimento
        End Get
        Set(ByVal value As Date)
            _DataMovimento = value
        End Set
    End Property

    Private _DataEmissao As Date
    Public Property DataEmissao() As Date
        Get
            Return _DataEmissao
        End Get
        Set(ByVal value As Date)
            _DataEmissao = value
        End Set
    End Property

    Private _CodigoAlmoxarifadoDestino As Short
    Public Property CodigoAlmoxarifadoDestino() As Short
        Get
            Return _CodigoAlmoxarifadoDestino
        End Get
        Set(ByVal value As Short)
            _CodigoAlmoxarifadoDestino = value
        End Set
    End Property

    Private _NumeroDocumentoTransferencia As String
    Public Property NumeroDocumentoTransferencia() As String
        Get
            Return _NumeroDocumentoTransferencia
        End Get
        Set(ByVal value As String)
            _NumeroDocumentoTransferencia = value
        End Set
    End Property

End Class
