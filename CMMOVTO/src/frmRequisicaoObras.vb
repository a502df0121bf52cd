' Glue between a requisition form and its controller object: every handled control event,
' button-bar action and form lifecycle call is forwarded to one clrRequisicaoObras instance. The
' controller is created lazily on first use of Controlador and is handed direct references to the
' form's inputs, labels, panels, grid and button bar. All screen logic therefore lives in the
' controller and acts on those shared control objects. The form adds only two background colours
' after the controller's load step.
Partial Class frmRequisicaoObras
    Implements SULibrary.ISUFormControlado(Of clrRequisicaoObras)
    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the single controller used by
    ''' every handler below.
    ''' </summary>
    Private glfControlador As clrRequisicaoObras
    Public ReadOnly Property Controlador As clrRequisicaoObras Implements SULibrary.ISUFormControlado(Of clrRequisicaoObras).Controlador
        Get
            ' The first handler to touch Controlador builds and caches the controller, so all
            ' later events share its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrRequisicaoObras Implements SULibrary.ISUFormControlado(Of clrRequisicaoObras).CriaAssociaControlador
        ' Control references are copied when this runs, so controls not yet created would reach
        ' the controller as Nothing. Each direct call returns a new, uncached controller; only the
        ' one stored by Controlador receives events.
        Return New clrRequisicaoObras(Me) With {.mskdtMovimento = Me.mskdtMovimento, .txtnrRequisicao = Me.txtnrRequisicao, .mskdtEmissao = Me.mskdtEmissao, .mskcdLocalReduzido = Me.mskcdLocalReduzido, .mskcdProjeto = Me.mskcdProjeto, .mskcdProduto = Me.mskcdProduto, .txtqtdePedida = Me.txtqtdePedida, .trgProduto = Me.trgProduto, .PicPrincipal = Me.PicPrincipal, .PicItem = Me.PicItem, .picObs = Me.picObs, .txtObservacao = Me.txtObservacao, .sbbButtonBar = Me.sbbButtonBar, .lbldsLocal = Me.lbldsLocal, .lbldsProjeto = Me.lbldsProjeto, .lbldaProduto = Me.lbldaProduto, .lblDsUnidade = Me.lblDsUnidade, .picResto = Me.picResto}
    End Function
    
    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
        Me.Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub
    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Me.Controlador.mskcdProduto_ButtonClick()
    End Sub
    Private Sub mskcdProjeto_ButtonClick() Handles mskcdProjeto.ButtonClick
        Me.Controlador.mskcdProjeto_ButtonClick()
    End Sub
    ''' <summary>
    ''' PreviousTab is not passed on; the controller's click handler takes no arguments.
    ''' </summary>
    Private Sub PicPrincipal_Click(ByRef PreviousTab As Short) Handles PicPrincipal.Click
        Me.Controlador.PicPrincipal_Click()
    End Sub
    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
        Me.Controlador.txtnrRequisicao_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Me.Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Me.Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Me.Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub Form_Load()
        Me.Controlador.Form_Load()

        ' These colours are set after the controller's Form_Load, so they override any background
        ' it gives these two panels.
        Me.PicItem.BackColor = System.Drawing.SystemColors.Control
        Me.picObs.BackColor = System.Drawing.SystemColors.Control
    End Sub

    Private Sub Form_Paint()
        Me.Controlador.Form_Paint()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        ' Cancel is ByRef, so a value the controller sets reaches the caller and can stop the
        ' unload.
        Me.Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Me.Controlador.mskcdLocalReduzido_Leave()
    End Sub


    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Me.Controlador.mskcdProduto_Leave()
    End Sub

    Private Sub mskcdProjeto_Leave() Handles mskcdProjeto.Leave
        Me.Controlador.mskcdProjeto_Leave()
    End Sub

    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter
        Me.Controlador.mskdtEmissao_Enter()
    End Sub

    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
        Me.Controlador.mskdtEmissao_Leave()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Me.Controlador.mskdtMovimento_Leave()
    End Sub

    Private Sub trgProduto_DblClick() Handles trgProduto.DblClick
        Me.Controlador.trgProduto_DblClick()
    End Sub

    Private Sub trgProduto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgProduto.KeyDown
        ' KeyCode and Shift go through ByRef, so controller changes to them reach the caller.
        Me.Controlador.trgProduto_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Me.Controlador.txtnrRequisicao_Leave()
    End Sub

    Private Sub txtObservacao_KeyPress(ByRef KeyAscii As Short) Handles txtObservacao.KeyPress
        ' KeyAscii is passed ByRef, so the controller can alter or clear the typed character.
        Me.Controlador.txtObservacao_KeyPress(KeyAscii)
    End Sub

    Private Sub txtqtdePedida_Leave() Handles txtqtdePedida.Leave
        Me.Controlador.txtqtdePedida_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
