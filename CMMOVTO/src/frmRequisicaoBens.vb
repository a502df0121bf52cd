' Each control event on the requisition form is passed straight to a clrRequisicaoBens controller,
' which holds the actual logic. Every handler reads the Controlador property, which builds the
' controller on first use and then keeps reusing it. At creation the form hands over itself and
' references to its input controls, grid, panels and button bar, so the controller works on these
' same objects. Load, paint and unload are forwarded the same way, and the form only adds the
' panel colour settings after the controller's load step.
Partial Class frmRequisicaoBens
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRequisicaoBens)

    'Cria e tem acesso ao controlador do formulário
    Private glfControlador As clrRequisicaoBens
    ''' <summary>
    ''' Lazily creates the controller the first time any handler or caller asks for it. The control
    ''' references are copied at that moment, so the controls must already be built before the first
    ''' access.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrRequisicaoBens Implements SULibrary.ISUFormControlado(Of clrRequisicaoBens).Controlador
        Get
            ' The Nothing check makes creation happen once, so state kept inside the controller
            ' survives from one event to the next.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRequisicaoBens Implements SULibrary.ISUFormControlado(Of clrRequisicaoBens).CriaAssociaControlador
        ' Each control is assigned by reference into the matching controller member. A control
        ' that is not listed here is unreachable from the controller, and any new control the
        ' controller needs must be added to this list.
        Return New clrRequisicaoBens(Me) With {.mskdtMovimento = Me.mskdtMovimento,
                                               .txtnrRequisicao = Me.txtnrRequisicao,
                                               .mskdtEmissao = Me.mskdtEmissao,
                                               .mskcdLocalReduzido = Me.mskcdLocalReduzido,
                                               .mskcdProduto = Me.mskcdProduto,
                                               .mskcdProjeto = Me.mskcdProjeto,
                                               .txtqtdePedida = Me.txtqtdePedida,
                                               .trgProduto = Me.trgProduto,
                                               .PicPrincipal = Me.PicPrincipal,
                                               .txtObservacao = Me.txtObservacao,
                                               .lbldaProduto = Me.lbldaProduto,
                                               .lblDsUnidade = Me.lblDsUnidade,
                                               .sbbButtonBar = Me.sbbButtonBar,
                                               .lbldsLocal = Me.lbldsLocal,
                                               .lbldsProjeto = Me.lbldsProjeto,
                                               .picResto = Me.picResto,
                                               .PicItem = Me.PicItem,
                                               .picObs = Me.picObs
                                           }
    End Function

    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub
    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub
    ''' <summary>
    ''' KeyAscii is forwarded as received. Whether the controller can change or cancel the key
    ''' depends on how its own method declares the parameter.
    ''' </summary>
    Private Sub mskcdProduto_KeyPress(ByRef KeyAscii As Short) Handles mskcdProduto.KeyPress
        Controlador.mskcdProduto_KeyPress(KeyAscii)
    End Sub
    Private Sub mskcdProjeto_ButtonClick() Handles mskcdProjeto.ButtonClick
        Controlador.mskcdProjeto_ButtonClick()
    End Sub
    ''' <summary>
    ''' PreviousTab is not forwarded, so the controller reacts to the click without knowing which
    ''' tab was active before.
    ''' </summary>
    Private Sub PicPrincipal_Click(ByRef PreviousTab As Short) Handles PicPrincipal.Click
        Controlador.PicPrincipal_Click()
    End Sub
    ''' <summary>
    ''' Row is the grid row index reported by the delete event, passed on unchanged.
    ''' </summary>
    Private Sub trgProduto_RowDelete(ByVal Row As Integer) Handles trgProduto.RowDelete
        Controlador.trgProduto_RowDelete(Row)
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

    Private Sub Form_Load()
        ' The controller's load logic runs before the colour settings below, so those settings
        ' override any colour it may set on these two panels.
        Controlador.Form_Load()
        ' Essa instrução foi utilizada para ter acesso as propriedades da PicItem, 
        ' pois no framework .net esse controle não é visualizado no evento Form_Paint.
        PicItem.BackColor = System.Drawing.SystemColors.Control
        ' Same reason as PicItem, applied to the observation panel.
        picObs.BackColor = System.Drawing.SystemColors.Control
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    ''' <summary>
    ''' Cancel is forwarded by reference, so a value written by the controller can flow back to the
    ''' caller of this method.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub
    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
    End Sub
    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub
    Private Sub mskcdProjeto_Leave() Handles mskcdProjeto.Leave
        Controlador.mskcdProjeto_Leave()
    End Sub
    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter
        Controlador.mskdtEmissao_Enter()
    End Sub
    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
        Controlador.mskdtEmissao_Leave()
    End Sub
    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub
    Private Sub trgProduto_DblClick() Handles trgProduto.DblClick
        Controlador.trgProduto_DblClick()
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are forwarded together so the controller sees the key and its modifier
    ''' state as one event.
    ''' </summary>
    Private Sub trgProduto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgProduto.KeyDown
        Controlador.trgProduto_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Controlador.txtnrRequisicao_Leave()
    End Sub
    Private Sub txtObservacao_KeyPress(ByRef KeyAscii As Short) Handles txtObservacao.KeyPress
        Controlador.txtObservacao_KeyPress(KeyAscii)
    End Sub

    Private Sub txtqtdePedida_Leave() Handles txtqtdePedida.Leave
        Controlador.txtqtdePedida_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub
End Class
