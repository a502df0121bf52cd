''' <summary>
''' Shows an authorization lookup screen whose behaviour lives entirely in a clrConsultaAutorizacao
''' controller, while the form itself only forwards. The controller is built on first use and then
''' reused. Values pushed through the write-only properties before the form loads therefore land on
''' the same instance that later answers the Load, Paint, button-bar and grid events.
''' CriaAssociaControlador hands that controller references to the grids, labels and button bar,
''' which is how it reads and fills the screen. Callers set the input properties, show the form and
''' read glfRetorno for the result.
''' </summary>
Friend Class FrmConsultaAutorizacao
    Implements SULibrary.ISUFormControlado(Of clrConsultaAutorizacao)

    'Nao modifique o nome desta classe

    'Controlador
    Dim glfControlador As clrConsultaAutorizacao
    ReadOnly Property Controlador() As clrConsultaAutorizacao Implements SULibrary.ISUFormControlado(Of clrConsultaAutorizacao).Controlador
        Get
            ' The first member to touch Controlador, whether a property setter or an event
            ' handler, builds and wires the controller, and every later access gets the cached
            ' instance.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    WriteOnly Property glfUG() As Short
        Set(ByVal vNovoValor As Short)
            Controlador.glfUG = vNovoValor
        End Set
    End Property
    WriteOnly Property glfcdForncedor() As Integer
        Set(ByVal vNovoValor As Integer)
            Controlador.glfcdForncedor = vNovoValor
        End Set
    End Property
    ReadOnly Property glfRetorno() As Boolean
        Get
            ' Nothing is stored on the form, so this reflects whatever value the controller last
            ' set.
            glfRetorno = Controlador.glfRetorno
        End Get
    End Property
    WriteOnly Property glfTipo() As Short
        Set(ByVal vNovoValor As Short)
            Controlador.glfTipo = vNovoValor
        End Set
    End Property
    WriteOnly Property glfValor() As Decimal
        Set(ByVal vNovoValor As Decimal)
            Controlador.glfValor = vNovoValor
        End Set
    End Property
    WriteOnly Property glfNrNota() As String
        Set(ByVal vNovoValor As String)
            Controlador.glfNrNota = vNovoValor
        End Set
    End Property
    WriteOnly Property glfNrSerie() As String
        Set(ByVal vNovoValor As String)
            Controlador.glfNrSerie = vNovoValor
        End Set
    End Property
    WriteOnly Property glfAno() As Short
        Set(ByVal vNovoValor As Short)
            Controlador.glfAno = vNovoValor
        End Set
    End Property
    Function CriaAssociaControlador() As clrConsultaAutorizacao Implements SULibrary.ISUFormControlado(Of clrConsultaAutorizacao).CriaAssociaControlador
        ' The controller receives the form itself as well as the individual controls assigned
        ' below.
        Dim lclControlador As New clrConsultaAutorizacao(Me)
        With lclControlador
            ' The controls are assigned before the controller is returned, so these references are
            ' already set when the first forwarded event reaches it.
            .trgAutorizacao = Me.trgAutorizacao
            .trgItens = Me.trgItens

            .lblTotalAutorizacao = Me.lblTotalAutorizacao
            .Label1 = Me.Label1
            .lblnmFornecedor = Me.lblnmFornecedor
            .lblnrNota = Me.lblnrNota
            .lblnrSerie = Me.lblnrSerie

            .sbbButtonBar = Me.sbbButtonBar


        End With
        Return lclControlador
    End Function

    'Diretrizes:
    'Nas diretrizes apenas delega atravéz do PontoDeEntrada:
    'Strings. Evento do formulário ou controle
    'trgXXXXXX_XxxXxxx as String
    'sbbButtonBar_OutrosEventos parEvento as String
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
        ' Cancel is passed ByRef, so the controller decides whether the close goes ahead.
        Controlador.Form_Unload(Cancel)
    End Sub
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub
    Private Sub trgAutorizacao_Click() Handles trgAutorizacao.Click
        Controlador.trgAutorizacao_Click()
    End Sub
    Private Sub trgAutorizacao_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgAutorizacao.ClickOnPoint
        ' Cancel is ByRef, so a value the controller sets reaches the grid that raised the click.
        Controlador.trgAutorizacao_ClickOnPoint(Row, col, Botao, Cancel)
    End Sub
    Private Sub trgAutorizacao_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgAutorizacao.FetchToolTip
        ' Value is ByRef, so the tooltip shown is whatever text the controller writes into it.
        Controlador.trgAutorizacao_FetchToolTip(Row, col, ColumnText, Value)
    End Sub
    Private Sub trgItens_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgItens.FetchToolTip
        Controlador.trgItens_FetchToolTip(Row, col, ColumnText, Value)
    End Sub


    Public Sub sugConfiguraContainersESugereAutorizacaoOrdem()
        ' This public entry point forwards to the controller in the same way the event handlers
        ' do, with no logic on the form.
        Controlador.sugConfiguraContainersESugereAutorizacaoOrdem()
    End Sub

    'DiretrizOutros: apenas delega

    'Não remover: Area desrelacionada a implementação padrão!

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub
End Class
