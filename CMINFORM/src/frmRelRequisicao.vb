Imports SulConsultas = SULibrary.F002_Consultas
Imports VBLibrary
Imports VBLibrary.Events

Partial Friend Class frmRelRequisicao

    ''' <summary>
    ''' Forwards every control event of a requisition report form to one controller, which is
    ''' created on first use and stored in this field. The controller gets references to the form's
    ''' filter inputs (warehouse, requisition number, local, unit, date range, status, product-type
    ''' and material-description choices), plus the button bar and a description label. So lookups,
    ''' per-field handling, printing and clearing all run in the controller. Each handler below is a
    ''' one-line relay to the controller method of the same name.
    ''' </summary>
    Private glfControlador As clrRelRequisicao

    Public ReadOnly Property Controlador() As clrRelRequisicao Implements SULibrary.ISUFormControlado(Of clrRelRequisicao).Controlador
        Get
            ' Built on first use and then kept, so every handler below works with the same
            ' controller. The first use must come after InitializeComponent, or the controller
            ' gets Nothing for each control.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' The controller gets the control references as they are at this call, so a control replaced
    ''' afterwards is not seen by it. Each call builds a new controller, and Controlador does not
    ''' store the result.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelRequisicao Implements SULibrary.ISUFormControlado(Of clrRelRequisicao).CriaAssociaControlador
        ' Sixteen controls are handed over. The option buttons and check boxes have no handlers in
        ' this form, so their state reaches the controller only through these references.
        Return New clrRelRequisicao(Me) With { _
            .mskcdAlmoxarifado = mskcdAlmoxarifado, _
            .txtnrRequisicao = txtnrRequisicao, _
            .optDescricaoMaterial0 = optDescricaoMaterial0, _
            .optDescricaoMaterial1 = optDescricaoMaterial1, _
            .mskcdLocalReduzido = mskcdLocalReduzido, _
            .mskdtInicial = mskdtInicial, _
            .mskdtFinal = mskdtFinal, _
            .chkAtendida = chkAtendida, _
            .chkPendente = chkPendente, _
            .chkTipoProduto0 = chkTipoProduto0, _
            .chkTipoProduto1 = chkTipoProduto1, _
            .chkTipoProduto2 = chkTipoProduto2, _
            .chkQuebraRequisitante = chkQuebraRequisitante, _
            .mskUnidadeGestora = mskUnidadeGestora, _
            .sbbButtonBar = sbbButtonBar, _
            .lbldsAlmoxarifado = lbldsAlmoxarifado}
    End Function

    ''' <summary>
    ''' The ButtonClick handlers relay to the controller. Because Controlador caches it, whichever
    ''' event reaches Controlador first creates the controller.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
        Controlador.txtnrRequisicao_ButtonClick()
    End Sub

    ''' <summary>
    ''' Imprime and Limpa are events raised by the button bar itself, not standard Click events, and
    ''' each maps to its own controller method.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, Form_Load has no Handles clause, so this declaration alone
    ''' attaches it to no event. It still goes through Controlador like the rest.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
    End Sub

    ''' <summary>
    ''' Each Leave handler relays when focus leaves its field. So whatever the controller does for a
    ''' date runs field by field, apart from the Imprime relay.
    ''' </summary>
    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Controlador.txtnrRequisicao_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
