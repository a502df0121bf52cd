' A query form for material orders that hands all of its behaviour to a controller object of type
' clrConsultaPedidoMaterial. The controller is created lazily on first access to Controlador and
' is given references to the form's masked fields, check boxes, grids, panels, labels and button
' bar. Each event handler forwards to the controller method of matching name. Form_Load is the one
' exception: it first places picConsulta and removes the borders of the two order panels, then
' hands off. Because the controller is cached, whichever handler fires first creates it, and every
' later handler shares that instance and its state.
Imports SULibrary

Partial Friend Class frmConsultaPedidoMaterial
    Implements ISUFormControlado(Of clrConsultaPedidoMaterial)

    ''' <summary>
    ''' Cached controller, Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrConsultaPedidoMaterial

    Public ReadOnly Property Controlador As clrConsultaPedidoMaterial Implements ISUFormControlado(Of clrConsultaPedidoMaterial).Controlador
        Get
            ' Building only on the first read keeps a single controller for the form's lifetime.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Calling this directly returns a fresh controller that is not stored in glfControlador; only
    ''' Controlador caches one.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaPedidoMaterial Implements ISUFormControlado(Of clrConsultaPedidoMaterial).CriaAssociaControlador
        ' The form and each control object are handed over, so the controller reads and changes
        ' the live controls rather than values copied from them.
        Return New clrConsultaPedidoMaterial(Me) With {
            .mskcdClasseReduzido = mskcdClasseReduzido,
            .mskcdProduto = mskcdProduto,
            .picConsulta = picConsulta,
            .picPedido = picPedido,
            .picItemPedido = picItemPedido,
            .trgPedido = trgPedido,
            .lblnrPedido = lblnrPedido,
            .trgItemPedido = trgItemPedido,
            .sbbButtonBar = sbbButtonBar,
            .mskdtInicio = mskdtInicio,
            .mskdtFim = mskdtFim,
            .lbldsClassificacao = lbldsClassificacao,
            .lbldaProduto = lbldaProduto,
            .chkTipoProduto0 = chkTipoProduto0,
            .chkTipoProduto1 = chkTipoProduto1,
            .chkTipoProduto2 = chkTipoProduto2,
            .chkTipoPedido0 = chkTipoPedido0,
            .chkTipoPedido1 = chkTipoPedido1
        }
    End Function

    Private Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        Controlador.chkTipoProduto0_Click()
    End Sub
    Private Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        Controlador.chkTipoProduto1_Click()
    End Sub
    Private Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        Controlador.chkTipoProduto2_Click()
    End Sub
    ''' <summary>
    ''' PreviousTab is received but not forwarded; the controller's handler takes no arguments.
    ''' </summary>
    Private Sub picConsulta_Click(ByRef PreviousTab As Short) Handles picConsulta.Click
        Controlador.picConsulta_Click()
    End Sub
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub
    Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub
    Private Sub mskcdProduto_ClickButton() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        ' The panel is positioned before the controller's Form_Load runs, so that code sees it
        ' already placed.
        picConsulta.Left = 60
        picConsulta.Top = 2140

        picPedido.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        picItemPedido.BorderStyle = VBLibrary.VB6BorderStyleConstants.None

        Controlador.Form_Load()
    End Sub
    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub
    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub
    Private Sub mskdtFim_Enter() Handles mskdtFim.Enter
        Controlador.mskdtFim_Enter()
    End Sub
    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub
    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub
    Private Sub trgItemPedido_DblClick() Handles trgItemPedido.DblClick
        Controlador.trgItemPedido_DblClick()
    End Sub
    ''' <summary>
    ''' Value arrives ByRef and is handed on as is; the tooltip text depends on what the controller
    ''' leaves in it.
    ''' </summary>
    Private Sub trgItemPedido_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgItemPedido.FetchToolTip
        Controlador.trgItemPedido_FetchToolTip(Row, col, ColumnText, Value)
    End Sub
    Private Sub trgPedido_Click() Handles trgPedido.Click
        Controlador.trgPedido_Click()
    End Sub
End Class
