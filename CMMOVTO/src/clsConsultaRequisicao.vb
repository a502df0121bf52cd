' Holds one requisition record as plain read/write properties, each backed by its own private
' field, with no validation or logic of its own. Every value is stored as text except the
' warehouse code (Integer) and the project code (Short).
Option Explicit On
Option Strict On
Public Class clsConsultaRequisicao
    ''' <summary>
    ''' Kept as text, so it may hold a formatted or zero-padded code rather than a number.
    ''' </summary>
    Private glfcdUnidadeGestora As String
    Public Property cdUnidadeGestora As String
        Get
            Return Me.glfcdUnidadeGestora
        End Get
        Set(ByVal value As String)
            Me.glfcdUnidadeGestora = value
        End Set
    End Property

    Private glfcdAlmoxarifado As Integer
    Public Property cdAlmoxarifado As Integer
        Get
            Return Me.glfcdAlmoxarifado
        End Get
        Set(ByVal value As Integer)
            Me.glfcdAlmoxarifado = value
        End Set
    End Property

    Private glfdsAlmoxarifado As String
    Public Property dsAlmoxarifado As String
        Get
            Return Me.glfdsAlmoxarifado
        End Get
        Set(ByVal value As String)
            Me.glfdsAlmoxarifado = value
        End Set
    End Property

    Private glfcdOrgao As String
    Public Property cdOrgao As String
        Get
            Return Me.glfcdOrgao
        End Get
        Set(ByVal value As String)
            Me.glfcdOrgao = value
        End Set
    End Property

    Private glfdsOrgao As String
    Public Property dsOrgao As String
        Get
            Return Me.glfdsOrgao
        End Get
        Set(ByVal value As String)
            Me.glfdsOrgao = value
        End Set
    End Property

    Private glfnrRequisicao As String
    Public Property nrRequisicao As String
        Get
            Return Me.glfnrRequisicao
        End Get
        Set(ByVal value As String)
            Me.glfnrRequisicao = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as text, so callers must parse or format the date themselves; the class does no date
    ''' checking.
    ''' </summary>
    Private glfdtMovimento As String
    Public Property dtMovimento As String
        Get
            Return Me.glfdtMovimento
        End Get
        Set(ByVal value As String)
            Me.glfdtMovimento = value
        End Set
    End Property

    Private glfdsRequisitante As String
    Public Property dsRequisitante As String
        Get
            Return Me.glfdsRequisitante
        End Get
        Set(ByVal value As String)
            Me.glfdsRequisitante = value
        End Set
    End Property

    Private glfdsObservacao As String
    Public Property dsObservacao As String
        Get
            Return Me.glfdsObservacao
        End Get
        Set(ByVal value As String)
            Me.glfdsObservacao = value
        End Set
    End Property

    ''' <summary>
    ''' Short range limits project codes to at most 32767.
    ''' </summary>
    Private glfcdProjeto As Short
    Public Property cdProjeto As Short
        Get
            Return Me.glfcdProjeto
        End Get
        Set(ByVal value As Short)
            Me.glfcdProjeto = value
        End Set
    End Property

    Private glfdsProjeto As String
    Public Property dsProjeto As String
        Get
            Return Me.glfdsProjeto
        End Get
        Set(ByVal value As String)
            Me.glfdsProjeto = value
        End Set
    End Property

    ''' <summary>
    ''' Both quantities are strings, so any arithmetic or comparison between requested and delivered
    ''' amounts needs a conversion by the caller.
    ''' </summary>
    Private glfqtdeRequisitada As String
    Public Property qtdeRequisitada As String
        Get
            Return Me.glfqtdeRequisitada
        End Get
        Set(ByVal value As String)
            Me.glfqtdeRequisitada = value
        End Set
    End Property

    Private glfqtdeEntregue As String
    Public Property qtdeEntregue As String
        Get
            Return Me.glfqtdeEntregue
        End Get
        Set(ByVal value As String)
            Me.glfqtdeEntregue = value
        End Set
    End Property
End Class
