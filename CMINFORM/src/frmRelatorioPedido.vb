' Wires this form's control events to a clrRelatorioPedido controller, which holds all the
' handling logic, while every handler here only forwards the call. The controller is built lazily
' on first use of Controlador, usually by Form_Load. It receives the form itself plus references
' to its input, filter, option and button-bar controls. Because those references are copied when
' the controller is created, it must not be created before InitializeComponent has built the
' controls, or it would hold Nothing for them.
Imports Torravo.Comum
Imports SULibrary

Partial Friend Class frmRelatorioPedido
    Implements ISUFormControlado(Of clrRelatorioPedido)
    ''' <summary>
    ''' Cached controller, which stays Nothing until Controlador is first read and is then reused
    ''' for the rest of the form's lifetime.
    ''' </summary>
    Private glfControlador As clrRelatorioPedido
#Region "Controlador"
    Public ReadOnly Property Controlador As clrRelatorioPedido Implements ISUFormControlado(Of clrRelatorioPedido).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Each call builds a new controller, and only Controlador stores it, so an instance from a
    ''' direct call is never seen by the event handlers below.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioPedido Implements ISUFormControlado(Of clrRelatorioPedido).CriaAssociaControlador
        Return New clrRelatorioPedido(Me) With {
            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
            .mskUnidadeGestora = Me.mskUnidadeGestora,
            .txtnrPedido = Me.txtnrPedido,
            .mskdtInicial = Me.mskdtInicial,
            .mskdtFinal = Me.mskdtFinal,
            .txtnrRequisicao = Me.txtnrRequisicao,
            .sbbButtonBar = Me.sbbButtonBar,
            .chkAtendida = Me.chkAtendida,
            .chkPendente = Me.chkPendente,
            .optAlmoxarifadoNumerico = Me.optAlmoxarifadoNumerico,
            .optAlmoxarifadoAlfabetico = Me.optAlmoxarifadoAlfabetico,
            .chkTipoProduto0 = Me.chkTipoProduto0,
            .chkTipoProduto1 = Me.chkTipoProduto1,
            .chkTipoProduto2 = Me.chkTipoProduto2
        }
    End Function

#End Region
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Enter() Handles mskUnidadeGestora.Enter
        Controlador.mskUnidadeGestora_Enter()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub txtnrPedido_ButtonClick() Handles txtnrPedido.ButtonClick
        Controlador.txtnrPedido_ButtonClick()
    End Sub

    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
        Controlador.txtnrRequisicao_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' This is normally the first event to read Controlador, so the controller is created here,
    ''' after InitializeComponent has built the controls it copies.
    ''' </summary>
    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    Private Sub txtnrPedido_Leave() Handles txtnrPedido.Leave
        Controlador.txtnrPedido_Leave()
    End Sub

    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Controlador.txtnrRequisicao_Leave()
    End Sub

    ''' <summary>
    ''' Paint fires on every repaint, so whatever the controller does here runs repeatedly, not
    ''' once.
    ''' </summary>
    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
