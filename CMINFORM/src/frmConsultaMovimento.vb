''' <summary>
''' Presents a filter-and-grid query screen whose logic lives entirely in a clrConsultaMovimento
''' controller, keeping only event wiring here. Each handled event forwards straight to a same-named
''' controller method. These events cover form load and paint, field leave, lookup button clicks,
''' button bar actions and grid tooltips. The controller is built lazily through the Controlador
''' property, which passes it this form plus references to the checkboxes, masked fields, grid and
''' button bar, so the controller reads and writes those controls directly.
''' </summary>
Friend Class frmConsultaMovimento
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrConsultaMovimento)

    ''' <summary>
    ''' Cached controller; it stays Nothing until Controlador is first read, and nothing in this
    ''' class resets it afterwards.
    ''' </summary>
    Private glfControlador As clrConsultaMovimento

    Public ReadOnly Property Controlador As clrConsultaMovimento Implements SULibrary.ISUFormControlado(Of clrConsultaMovimento).Controlador
        Get
            ' The first event to fire builds the controller, and later reads reuse the same
            ' instance, so any state the controller keeps persists across events.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaMovimento Implements SULibrary.ISUFormControlado(Of clrConsultaMovimento).CriaAssociaControlador
        ' Returns a new controller on every call without storing it, and only Controlador caches
        ' one. Calling this directly therefore yields an instance separate from the one the events
        ' use. The initializer copies the designer-created control references, so it must run
        ' after InitializeComponent has created them, or those members would receive Nothing.
        Return New clrConsultaMovimento(Me) With {.chkEntradas = chkEntradas,
                                                 .chkImplantacaoSaldo = chkImplantacaoSaldo, _
                                                 .chkNota = chkNota,
                                                 .chkDevRequisicao = chkDevRequisicao, _
                                                 .chkTransferenciaEntrada = chkTransferenciaEntrada, _
                                                 .chkAcertoEntrada = chkAcertoEntrada, _
                                                 .chkSaidas = chkSaidas, _
                                                 .chkBaixaInserviveis = chkBaixaInserviveis,
                                                 .chkAplicacaoImediata = chkAplicacaoImediata, _
                                                 .chkDevNota = chkDevNota, _
                                                 .chkRequisicao = chkRequisicao, _
                                                 .chkTransferenciaSaida = chkTransferenciaSaida, _
                                                 .chkAcertoSaida = chkAcertoSaida, _
                                                 .mskNrLancamento = mskNrLancamento, _
                                                 .trgMovimentos = trgMovimentos, _
                                                 .mskUnidadeGestora = mskUnidadeGestora, _
                                                 .mskCdAlmoxarifado = mskCdAlmoxarifado, _
                                                 .mskcdProduto = mskcdProduto, _
                                                 .mskcdClasseReduzido = mskcdClasseReduzido, _
                                                 .mskPeriodoInicial = mskPeriodoInicial, _
                                                 .mskPeriodoFinal = mskPeriodoFinal, _
                                                 .sbbButtonBar = sbbButtonBar, _
                                                 .chkOriginais = chkOriginais, _
                                                 .chkEstornados = chkEstornados}

    End Function

    ''' <summary>
    ''' Load is normally the first forwarded event, so this call is usually what triggers creation
    ''' of the controller.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Each Leave handler fires when focus exits its field and lets the controller act on the value
    ''' entered there.
    ''' </summary>
    Private Sub mskNrLancamento_Leave() Handles mskNrLancamento.Leave
        Controlador.mskNrLancamento_Leave()
    End Sub

    ''' <summary>
    ''' ButtonClick handlers forward the masked fields' embedded button presses, separately from the
    ''' Leave handling of the same fields.
    ''' </summary>
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskCdAlmoxarifado.ButtonClick
        Controlador.mskCdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskCdAlmoxarifado.Leave
        Controlador.mskCdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskPeriodoInicial_Leave() Handles mskPeriodoInicial.Leave
        Controlador.mskPeriodoInicial_Leave()
    End Sub

    Private Sub mskPeriodoFinal_Leave() Handles mskPeriodoFinal.Leave
        Controlador.mskPeriodoFinal_Leave()
    End Sub

    ''' <summary>
    ''' The button bar's Consulta, Imprime and Limpa events map one-to-one onto controller methods,
    ''' with no checks added by the form before forwarding.
    ''' </summary>
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Value is ByRef, so the controller supplies the tooltip text by assigning to it, and that
    ''' assignment reaches the grid's event; Row, col and ColumnText pass through unchanged.
    ''' </summary>
    Private Sub trgMovimentos_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String) Handles trgMovimentos.FetchToolTip
        Controlador.trgMovimentos_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
