' Wires this form to a clrPedidoBens controller that holds the screen's logic, and forwards every
' control event handled here to it unchanged. The controller is built on first use through the
' Controlador property. Controlador calls CriaAssociaControlador, which passes the form and each
' input, grid, panel and button to the controller. The handlers keep no state of their own. The
' only shared state is the single cached controller in glfControlador, so every event reaches the
' same instance.
Imports SUControls

Partial Friend Class frmPedidoBens
    Implements SULibrary.ISUFormControlado(Of clrPedidoBens)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the one controller instance that
    ''' all handlers reuse.
    ''' </summary>
    Private glfControlador As clrPedidoBens
    Public Function CriaAssociaControlador() As clrPedidoBens Implements SULibrary.ISUFormControlado(Of clrPedidoBens).CriaAssociaControlador
        ' Passes Me to the constructor, then assigns the form's controls to the controller's
        ' same-named members, so the controller reads and changes these exact controls. Each call
        ' builds a new instance, and only Controlador caches the result, so calling this directly
        ' would give a controller detached from the handlers.
        Return New clrPedidoBens(Me) With { _
            .txtnrPedido = txtnrPedido, .mskdtEmissao = mskdtEmissao, .txtnrRequisicao = txtnrRequisicao, _
            .mskcdMaterial = mskcdMaterial, .txtqtdePedida = txtqtdePedida, .trgMaterial = trgMaterial, .cmdCancelar = cmdCancelar, _
            .SSPanel1 = SSPanel1, .cmdGrava = cmdGrava, .sbbButtonBar = sbbButtonBar, .mskcdOrgao = mskcdOrgao, _
            .mskcdLocalReduzido = mskcdLocalReduzido, .mskcdUnidadeGestora = mskcdUnidadeGestora, .lblDsUnidade = lblDsUnidade, _
            .txtDsPrazo = txtDsPrazo, .txtDsGarantia = txtDsGarantia, .picResto = picResto
        }
    End Function

    Public ReadOnly Property Controlador() As clrPedidoBens Implements SULibrary.ISUFormControlado(Of clrPedidoBens).Controlador
        Get
            ' Lazy creation means whichever handler fires first builds the controller. Later reads
            ' return the same object, so anything the controller stores persists across events for
            ' the form's lifetime.
            If glfControlador Is Nothing Then
                Me.glfControlador = Me.CriaAssociaControlador()
            End If
            Return Me.glfControlador
        End Get
    End Property
    'Eventos de Controle
    Private Sub cmdCancelar_Click() Handles cmdCancelar.Click
        Controlador.cmdCancelar_Click()
    End Sub
    Private Sub cmdGrava_Click() Handles cmdGrava.Click
        Controlador.cmdGrava_Click()
    End Sub
    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub
    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
    End Sub
    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub
    ''' <summary>
    ''' KeyAscii is passed on by reference, so a key the controller changes or clears can flow back
    ''' to the control, provided the controller's parameter is ByRef too.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub
    Private Sub mskcdOrgao_ButtonClick() Handles mskcdOrgao.ButtonClick
        Controlador.mskcdOrgao_ButtonClick()
    End Sub
    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        Controlador.mskcdOrgao_Leave()
    End Sub
    Private Sub mskcdUnidadeGestora_ButtonClick() Handles mskcdUnidadeGestora.ButtonClick
        Controlador.mskcdUnidadeGestora_ButtonClick()
    End Sub
    Private Sub mskcdUnidadeGestora_Leave() Handles mskcdUnidadeGestora.Leave
        Controlador.mskcdUnidadeGestora_Leave()
    End Sub
    ''' <summary>
    ''' Row identifies the grid row being deleted, and the controller decides what removing it means
    ''' for the order data.
    ''' </summary>
    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
        Controlador.trgMaterial_RowDelete(Row)
    End Sub
    ''' <summary>
    ''' Value is ByRef, so the controller can fill in the tooltip text for the hovered row and
    ''' column before the grid shows it.
    ''' </summary>
    Private Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip
        Controlador.trgMaterial_FetchToolTip(Row, col, ColumnText, Value)
    End Sub
    Private Sub txtnrPedido_ButtonClick() Handles txtnrPedido.ButtonClick
        Controlador.txtnrPedido_ButtonClick()
    End Sub
    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
        Controlador.txtnrRequisicao_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' Form_Load, Form_Paint and Form_Unload have no Handles clause in this file, so they forward
    ''' only when invoked by name.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    ''' <summary>
    ''' Cancel is ByRef, so the controller can set it to keep the form open.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub
    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter
        Controlador.mskdtEmissao_Enter()
    End Sub
    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
        Controlador.mskdtEmissao_Leave()
    End Sub
    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        Controlador.trgMaterial_DblClick()
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are passed on by reference, so the controller can alter or suppress the
    ''' keystroke the grid receives.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub txtnrPedido_Leave() Handles txtnrPedido.Leave
        Controlador.txtnrPedido_Leave()
    End Sub
    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Controlador.txtnrRequisicao_Leave()
    End Sub
    Private Sub txtqtdePedida_Enter() Handles txtqtdePedida.Enter
        Controlador.txtqtdePedida_Enter()
    End Sub
    Private Sub txtqtdePedida_Leave() Handles txtqtdePedida.Leave
        Controlador.txtqtdePedida_Leave()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        Me.InitializeComponent()
        ObjectIsInitializing = False
    End Sub
End Class
