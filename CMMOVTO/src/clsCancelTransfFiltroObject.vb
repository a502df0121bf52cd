''' <summary>
''' Bundles the criteria of a search: two Boolean switches, source and destination codes, a document
''' string, a date and an integer code. The constructor converts the destination code from text to
''' Short. Equals compares every criterion, so two filters built from identical inputs compare
''' equal.
''' </summary>
Public Class clsCancelTransfFiltroObject

    ''' <summary>
    ''' codigoAlmoxarifadoDestino arrives as text, unlike the Short origin code. It must not be
    ''' Nothing, because Equals is called on it.
    ''' </summary>
    Sub New(ByVal somenteValidos As Boolean, _
            ByVal somenteParciais As Boolean, _
            ByVal codigoAlmoxarifadoOrigem As Short, _
            ByVal codigoAlmoxarifadoDestino As String, _
            ByVal documentoTransferencia As String, _
            ByVal dataMovimento As Date, _
            ByVal codigoMaterial As Integer)


        Me.SomenteValidos = somenteValidos
        Me.SomenteParciais = somenteParciais
        Me.CodigoAlmoxarifadoOrigem = codigoAlmoxarifadoOrigem
        ' Empty text maps to 0; any other text goes through CType. So "12" becomes 12, "abc"
        ' raises InvalidCastException, and "40000" raises OverflowException because it is above
        ' Short's limit of 32767.
        Dim codigoDestino As Short = 0
        If Not codigoAlmoxarifadoDestino.Equals(String.Empty) Then
            codigoDestino = CType(codigoAlmoxarifadoDestino, Short)
        End If
        Me.CodigoAlmoxarifadoDestino = codigoDestino
        Me.DocumentoTransferencia = documentoTransferencia
        Me.DataMovimento = dataMovimento
        Me.CodigoMaterial = codigoMaterial

    End Sub

    Private _SomenteValidos As Boolean
    Public Property SomenteValidos() As Boolean
        Get
            Return _SomenteValidos
        End Get
        Set(ByVal value As Boolean)
            _SomenteValidos = value
        End Set
    End Property

    Private _SomenteParciais As Boolean
    Public Property SomenteParciais() As Boolean
        Get
            Return _SomenteParciais
        End Get
        Set(ByVal value As Boolean)
            _SomenteParciais = value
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

    Private _CodigoAlmoxarifadoDestino As Short
    Public Property CodigoAlmoxarifadoDestino() As Short
        Get
            Return _CodigoAlmoxarifadoDestino
        End Get
        Set(ByVal value As Short)
            _CodigoAlmoxarifadoDestino = value
        End Set
    End Property

    Private _DocumentoTransferencia As String
    Public Property DocumentoTransferencia() As String
        Get
            Return _DocumentoTransferencia
        End Get
        Set(ByVal value As String)
            _DocumentoTransferencia = value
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

    Private _CodigoMaterial As Integer
    Public Property CodigoMaterial() As Integer
        Get
            Return _CodigoMaterial
        End Get
        Set(ByVal value As Integer)
            _CodigoMaterial = value
        End Set
    End Property


    ''' <summary>
    ''' Returns False for Nothing or for any other type, since TryCast then yields Nothing;
    ''' otherwise all seven properties must match.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        Dim objTemp As clsCancelTransfFiltroObject = TryCast(obj, clsCancelTransfFiltroObject)
        ' The string properties are compared with VB's = operator, under which Nothing and an
        ' empty string are equal. DataMovimento is compared down to the tick, so the same day at
        ' two different times counts as unequal.
        Return objTemp IsNot Nothing AndAlso _
                Me.SomenteValidos = objTemp.SomenteValidos AndAlso _
                Me.SomenteParciais = objTemp.SomenteParciais AndAlso _
                Me.CodigoAlmoxarifadoOrigem = objTemp.CodigoAlmoxarifadoOrigem AndAlso _
                Me.CodigoAlmoxarifadoDestino = objTemp.CodigoAlmoxarifadoDestino AndAlso _
                Me.DocumentoTransferencia = objTemp.DocumentoTransferencia AndAlso _
                Me.DataMovimento = objTemp.DataMovimento AndAlso _
                Me.CodigoMaterial = objTemp.CodigoMaterial
    End Function

End Class
