' A query form that keeps almost no logic of its own: every control event it handles is forwarded
' to a controller of type clrConsultaNotaCompra. The controller is created lazily on first use and
' is handed references to the form's masks, text boxes, checkboxes, option buttons, grids, tab,
' labels and button bar, so it can read and change them directly. The only decision made here is
' enabling the context menu from the selected grid row.
Imports SULibrary

Friend Class frmConsultaNotaCompra
Inherits SUControls.SUForm
Implements ISUFormControlado(Of clrConsultaNotaCompra)

#Region " P r o p r i e d a d e s "

    ''' <summary>
    ''' Cached controller instance; it stays Nothing until the Controlador property is first read.
    ''' </summary>
    Private glfControlador As clrConsultaNotaCompra

#End Region

#Region " C o n t r o l a d o r   "

    ''' <summary>
    ''' Every handler goes through this property, so whichever event fires first creates the
    ''' controller, and no handler ever sees Nothing.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrConsultaNotaCompra Implements ISUFormControlado(Of clrConsultaNotaCompra).Controlador
        Get
            If glfControlador Is Nothing Then _
                glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaNotaCompra Implements ISUFormControlado(Of clrConsultaNotaCompra).CriaAssociaControlador
        ' The object initializer assigns these members after the constructor receives Me, so the
        ' constructor cannot use them yet. Any new control the controller must reach needs its own
        ' assignment here.
        Return New clrConsultaNotaCompra(Me) With { _
                    .chkTipoProduto0 = chkTipoProduto0, _
                    .chkTipoProduto1 = chkTipoProduto1, _
                    .chkTipoProduto2 = chkTipoProduto2, _
                    .mskcdAlmoxarifado = mskcdAlmoxarifado, _
                    .mskcdFornecedor = mskcdFornecedor, _
                    .txtnrEmpenho = txtnrEmpenho, _
                    .txtnrNota = txtnrNota, _
                    .mskdtInicio = mskdtInicio, _
                    .mskdtFim = mskdtFim, _
                    .txtnrSerie = txtnrSerie, _
                    .trgItemNota = trgItemNota, _
                    .trgNotaCompra = trgNotaCompra, _
                    .trgTotaisNota = trgTotaisNota, _
                    .trgDetalhesMaterial = trgDetalhesMaterial, _
                    .mskNrNFe = mskNrNFe, _
                    .mskNrNFSe = mskNrNFSe, _
                    .mskUnidadeGestora = mskUnidadeGestora, _
                    .sbbButtonBar = sbbButtonBar, _
                    .optdtEmissao = optdtEmissao, _
                    .optdtMovimento = optdtMovimento, _
                    .optinAplicacao = optinAplicacao, _
                    .tabNotaCompra = tabNotaCompra, _
                    .trgEmpenhosMaterial = trgEmpenhosMaterial, _
                    .lblNota = lblNota, _
                    .lblSerie = lblSerie, _
                    .lbldsMaterial = lbldsMaterial, _
                    .lblnrNotaEmpenho = lblnrNotaEmpenho, _
                    .lblnrSerieEmpenho = lblnrSerieEmpenho _
        }
    End Function

#End Region

#Region " C o n t r o l e s "

    ''' <summary>
    ''' Each of the three product-type checkboxes has its own controller method rather than a shared
    ''' one.
    ''' </summary>
    Private Sub chkTipoProduto0Click() Handles chkTipoProduto0.Click
        Controlador.chkTipoProduto0Click()
    End Sub

    Private Sub chkTipoProduto1Click() Handles chkTipoProduto1.Click
        Controlador.chkTipoProduto1Click()
    End Sub

    Private Sub chkTipoProduto2Click() Handles chkTipoProduto2.Click
        Controlador.chkTipoProduto2Click()
    End Sub

    Private Sub mskNrNFe_ClickButton() Handles mskNrNFe.ButtonClick
        Controlador.mskNrNFe_ButtonClick()
    End Sub

    Private Sub mskNrNFe_Leave() Handles mskNrNFe.Leave
        Controlador.mskNrNFe_Leave()
    End Sub

    Private Sub mskNrNFSe_ClickButton() Handles mskNrNFSe.ButtonClick
        Controlador.mskNrNFSe_ButtonClick()
    End Sub

    Private Sub mskNrNFSe_Leave() Handles mskNrNFSe.Leave
        Controlador.mskNrNFSe_Leave()
    End Sub

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    ''' <summary>
    ''' The previous tab index supplied by the event is dropped, so the controller is not told which
    ''' tab was left.
    ''' </summary>
    Private Sub tabNotaCompra_Click(ByRef PreviousTab As Short) Handles tabNotaCompra.Click
        Controlador.tabNotaCompra_Click()
    End Sub

    Private Sub txtnrEmpenho_ClickButton() Handles txtnrEmpenho.ButtonClick
        Controlador.txtnrEmpenho_ButtonClick()
    End Sub

    Private Sub mskcdFornecedor_ClickButton() Handles mskcdFornecedor.ButtonClick
        Controlador.mskcdFornecedor_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

#End Region

#Region " E v e n t o s "

    ''' <summary>
    ''' If FormLoad is the first event to reach this form, this call is also where the controller
    ''' gets created and wired to the controls.
    ''' </summary>
    Private Sub Form_Load() Handles Me.FormLoad
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
        Controlador.mskcdFornecedor_Leave()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub

    Private Sub trgItemNota_Click() Handles trgItemNota.Click
        Controlador.trgItemNota_Click()
    End Sub

    Private Sub trgItemNota_DblClick() Handles trgItemNota.DblClick
        Controlador.trgItemNota_DblClick()
    End Sub


    Private Sub trgNotaCompra_DblClick() Handles trgNotaCompra.DblClick
        Controlador.trgNotaCompra_DblClick()
    End Sub

    Private Sub txtnrEmpenho_Leave() Handles txtnrEmpenho.Leave
        Controlador.txtnrEmpenho_Leave()
    End Sub

    Private Sub txtnrNota_ClickButton() Handles txtnrNota.ButtonClick
        Controlador.txtnrNota_ButtonClick()
    End Sub

    ''' <summary>
    ''' KeyAscii is passed on as received. A change made by the controller reaches the text box only
    ''' if the controller's parameter is also ByRef.
    ''' </summary>
    Private Sub txtnrNota_KeyPress(ByRef KeyAscii As Short) Handles txtnrNota.KeyPress
        Controlador.txtnrNota_KeyPress(KeyAscii)
    End Sub

    Private Sub txtnrNota_Leave() Handles txtnrNota.Leave
        Controlador.txtnrNota_Leave()
    End Sub

    Private Sub txtnrSerie_ClickButton() Handles txtnrSerie.ButtonClick
        Controlador.txtnrSerie_ButtonClick()
    End Sub

    Private Sub txtnrSerie_Leave() Handles txtnrSerie.Leave
        Controlador.txtnrSerie_Leave()
    End Sub

    ''' <summary>
    ''' This is the only handler that passes sender and event arguments through to the controller.
    ''' </summary>
    Private Sub VisualizarAnexosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VisualizarAnexosToolStripMenuItem.Click
        Controlador.VisualizarAnexosToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' This runs locally rather than in the controller. It enables the context menu only when the
    ''' current row's TEMANEXO value, as text, equals "Sim". For example, a row holding "Sim"
    ''' enables the menu, while "Não" or an empty value disables it.
    ''' </summary>
    Private Sub trgNotaCompra_RowChange() Handles trgNotaCompra.RowChange
        ContextMenuStrip1.Enabled = trgNotaCompra.Recordset("TEMANEXO").Value.ToString = "Sim"
    End Sub

    ''' <summary>
    ''' Paint is raised on every repaint, not once, so the controller's Form_Paint runs each time
    ''' the form redraws.
    ''' </summary>
    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

#End Region

#Region " D e s i g n e r   C o d e "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

#End Region
End Class
