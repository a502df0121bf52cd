' The form holds no logic of its own and forwards every control and form event to a controller of
' type clrPedidoObras. The controller is created on first use of the Controlador property and
' receives the form itself plus references to its input boxes, grid, buttons, button bar, label
' and panels. Every handler goes through that property, so whichever event fires first creates the
' single controller, and later events reuse it. Control references are copied when the controller
' is built, so the controls must already exist by then.
Partial Class frmPedidoObras
    Implements SULibrary.ISUFormControlado(Of clrPedidoObras)

    ''' <summary>
    ''' Backing field for the lazily created controller; it stays Nothing until Controlador is first
    ''' read.
    ''' </summary>
    Private glfControlador As clrPedidoObras
    ''' <summary>
    ''' Lazy accessor required by the ISUFormControlado interface. Repeated reads return the same
    ''' instance, so controller state persists across events for as long as the form exists.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrPedidoObras Implements SULibrary.ISUFormControlado(Of clrPedidoObras).Controlador
        Get
            If glfControlador Is Nothing Then
                ' Runs only on the first read; after this the field is non-Nothing and creation is
                ' skipped.
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrPedidoObras Implements SULibrary.ISUFormControlado(Of clrPedidoObras).CriaAssociaControlador
        ' Builds a new controller on every call and does not store it, so calling this directly
        ' rather than through Controlador gives an instance separate from the one the event
        ' handlers use. The object initializer copies the current control references, so calling
        ' it before the controls are created would leave those controller members Nothing.
        Return New clrPedidoObras(Me) With {.txtnrPedido = txtnrPedido, _
                                            .mskdtEmissao = mskdtEmissao, _
                                            .txtnrRequisicao = txtnrRequisicao, _
                                            .mskcdMaterial = mskcdMaterial, _
                                            .txtqtdePedida = txtqtdePedida, _
                                            .trgMaterial = trgMaterial, _
                                            .cmdCancelar = cmdCancelar, _
                                            .SSPanel1 = SSPanel1, _
                                            .cmdGrava = cmdGrava, _
                                            .sbbButtonBar = sbbButtonBar, _
            .mskcdOrgao = mskcdOrgao, _
            .mskcdLocalReduzido = mskcdLocalReduzido, _
            .mskcdUnidadeGestora = mskcdUnidadeGestora, _
            .lblDsUnidade = lblDsUnidade, _
            .txtDsPrazo = txtDsPrazo, _
            .txtDsGarantia = txtDsGarantia, _
            .picResto = picResto}
    End Function


    ''' <summary>
    ''' Each handler below only forwards to the controller method of matching name. The form's
    ''' ClickButton handlers map to the controller's ButtonClick methods.
    ''' </summary>
    Private Sub cmdCancelar_Click() Handles cmdCancelar.Click
        Controlador.cmdCancelar_Click()
    End Sub

    Private Sub cmdGrava_Click() Handles cmdGrava.Click
        Controlador.cmdGrava_Click()
    End Sub

    Private Sub mskcdLocalReduzido_ClickButton() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub

    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick
        Controlador.mskcdOrgao_ButtonClick()
    End Sub

    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        Controlador.mskcdOrgao_Leave()
    End Sub

    Private Sub mskcdUnidadeGestora_ClickButton() Handles mskcdUnidadeGestora.ButtonClick
        Controlador.mskcdUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskcdUnidadeGestora_Leave() Handles mskcdUnidadeGestora.Leave
        Controlador.mskcdUnidadeGestora_Leave()
    End Sub

    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
        Controlador.trgMaterial_RowDelete(Row)
    End Sub

    ''' <summary>
    ''' Value is ByRef, so whatever tooltip text it holds after the controller call returns is what
    ''' the grid receives.
    ''' </summary>
    Private Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip
        Controlador.trgMaterial_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    Private Sub txtnrPedido_ClickButton() Handles txtnrPedido.ButtonClick
        Controlador.txtnrPedido_ButtonClick()
    End Sub

    Private Sub txtnrRequisicao_ClickButton() Handles txtnrRequisicao.ButtonClick
        Controlador.txtnrRequisicao_ButtonClick()
    End Sub

    ''' <summary>
    ''' The button bar's delete, save, print and clear actions are routed to the controller the same
    ''' way as the control events.
    ''' </summary>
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
    ''' If no other handler has run yet, reading Controlador here creates the controller.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so its value after the controller returns is what the Unload event's source
    ''' sees.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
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
    ''' KeyCode and Shift are ByRef; the values they hold after the controller call are what the
    ''' grid's key event gets back.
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

    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()

        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False

    End Sub

End Class
