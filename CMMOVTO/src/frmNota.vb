' Hosts a stock-movement screen as a thin shell: each control event handler here forwards straight
' to a clrNota controller, and all the screen logic lives in that controller. The controller is
' built lazily on the first read of Controlador and then cached in glfControlador, so every
' handler works against the same instance and the same state. While building it, the form hands
' over itself and references to its controls. Those references are copied at that moment, so the
' controller must not be created before the designer code has built the controls.
Imports VBLibrary.Events
Imports VBLibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSQLServer
Imports SULibrary
Imports VBLibrary.Conversion
Imports System.Windows.Forms

Partial Friend Class frmNota
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrNota)

#Region "Controlador do Formulário"

    ''' <summary>
    ''' Cached controller instance. It is Nothing until Controlador is first read, and it is never
    ''' replaced after that.
    ''' </summary>
    Private glfControlador As clrNota

    ''' <summary>
    ''' Reading this property is the only path that stores a controller. Every event handler goes
    ''' through it, so whichever event fires first creates the instance.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrNota Implements SULibrary.ISUFormControlado(Of clrNota).Controlador
        Get
            ' Later reads skip creation and return the cached instance. As a result, values the
            ' controller keeps between events, such as locPrimeiraVez, survive from one event to
            ' the next.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a fresh controller and does not store it. Calling this directly, instead of
    ''' through Controlador, gives an instance separate from the one the handlers use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrNota Implements SULibrary.ISUFormControlado(Of clrNota).CriaAssociaControlador
        ' Passes the form itself plus one reference per control the controller works with. A
        ' control added to the designer but left out of this list stays Nothing inside the
        ' controller. A control renamed in the designer must also be renamed on both sides here.
        Return New clrNota(Me) With {.txtnrPedido = txtnrPedido,
                                     .trgProcesso = trgProcesso,
                                     .txtnrSerie = txtnrSerie,
                                     .txtnrPedidoAplicacao = txtnrPedidoAplicacao,
                                     .trgAplicacaoImediata = trgAplicacaoImediata,
                                     .txtnrRequisicao = txtnrRequisicao,
                                     .txtnrRecibo = txtnrRecibo,
                                     .mskcdLocalReduzido = mskcdLocalReduzido,
                                     .mskcdProjeto = mskcdProjeto,
                                     .mskcdAlmoxarifado = mskcdAlmoxarifado,
                                     .mskcdFornecedor = mskcdFornecedor,
                                     .msknrNota = msknrNota,
                                     .chkAplicacaoImediata = chkAplicacaoImediata,
                                     .mskdtMovimento = mskdtMovimento,
                                     .mskNrAutorizacao = mskNrAutorizacao,
                                     .trgPedido = trgPedido,
                                     .picDadosAplicacaoImediata = picDadosAplicacaoImediata,
                                     .txtvlTotalProduto = txtvlTotalProduto,
                                     .SSTabNota = SSTabNota,
                                     .sbbButtonBar = sbbButtonBar,
                                     .chkCarregaItens = chkCarregaItens,
                                     .mskAnoAutorizacao = mskAnoAutorizacao,
                                     .chkConferenciaNota = chkConferenciaNota,
                                     .chkinDesconto = chkinDesconto,
                                     .mskcdMaterial = mskcdMaterial,
                                     .trgMaterial = trgMaterial,
                                     .txtqtdeMaterial = txtqtdeMaterial,
                                     .txtvlPrecoUnitario = txtvlPrecoUnitario,
                                     .txtPerIPI = txtPerIPI,
                                     .txtnrEmpenho = txtnrEmpenho,
                                     .lbldaMaterial = lbldaMaterial,
                                     .txtsgUnidade = txtsgUnidade,
                                     .mskcdFabricante = mskcdFabricante,
                                     .mskdtEmissao = mskdtEmissao,
                                     .mskcdCFOP = mskcdCFOP,
                                     .mskNrNFe = mskNrNFe,
                                     .mskNrOrdem = mskNrOrdem,
                                     .txtvlDesconto = txtvlDesconto,
                                     .txtvlIPI = txtvlIPI,
                                     .txtvlFrete = txtvlFrete,
                                     .txtvlDespesa = txtvlDespesa,
                                     .txtvlTotalNota = txtvlTotalNota,
                                     .txtvlBaseDesconto = txtvlBaseDesconto,
                                     .txtvlBaseIPI = txtvlBaseIPI,
                                     .txtVlArredondamentoNota = txtVlArredondamentoNota,
                                     .mskVlTotalLiquidado = mskVlTotalLiquidado,
                                     .picAutorizacao = picAutorizacao,
                                     .picPagina1 = picPagina1,
                                     .picPagina2 = picPagina2,
                                     .picPagina3 = picPagina3,
                                     .picPagina4 = picPagina4,
                                     .picPagina5 = picPagina5,
                                     .lblTipoAcesso = lblTipoAcesso,
                                     .cmdCadFornecedor = cmdCadFornecedor
                                     }
    End Function

#Region "Métodos de evento dos objetos"

    ''' <summary>
    ''' All handlers below use the relaxed signature without sender and event arguments, because the
    ''' controller methods need no event data. Only events whose arguments carry information pass
    ''' them on.
    ''' </summary>
    Private Sub chkAplicacaoImediata_Leave() Handles chkAplicacaoImediata.Leave
        Controlador.chkAplicacaoImediata_Leave()
    End Sub

    ''' <summary>
    ''' Click and Leave are forwarded separately, so the controller can react both to the toggle
    ''' itself and to focus leaving the check box.
    ''' </summary>
    Private Sub chkCarregaItens_Click() Handles chkCarregaItens.Click
        Controlador.chkCarregaItens_Click()
    End Sub

    Private Sub chkCarregaItens_Leave() Handles chkCarregaItens.Leave
        Controlador.chkCarregaItens_Leave()
    End Sub

    Private Sub chkConferenciaNota_Click() Handles chkConferenciaNota.Click
        Controlador.chkConferenciaNota_Click()
    End Sub

    Private Sub chkConferenciaNota_Leave() Handles chkConferenciaNota.Leave
        Controlador.chkConferenciaNota_Leave()
    End Sub

    Private Sub chkinDesconto_Leave() Handles chkinDesconto.Leave
        Controlador.chkinDesconto_Leave()
    End Sub

    ''' <summary>
    ''' Enter and Leave pairs, like this one for the authorization year, let the controller act both
    ''' on entering and on leaving the field.
    ''' </summary>
    Private Sub mskAnoAutorizacao_Enter() Handles mskAnoAutorizacao.Enter
        Controlador.mskAnoAutorizacao_Enter()
    End Sub

    Private Sub mskAnoAutorizacao_Leave() Handles mskAnoAutorizacao.Leave
        Controlador.mskAnoAutorizacao_Leave()
    End Sub

    ''' <summary>
    ''' ButtonClick handlers forward the masked field's button press. The controller method name
    ''' differs slightly from the handler name, so search for the controller method, not this one.
    ''' </summary>
    Private Sub mskcdCFOP_ClickButton() Handles mskcdCFOP.ButtonClick
        Controlador.mskcdCFOP_ButtonClick()
    End Sub

    Private Sub mskcdCFOP_Leave() Handles mskcdCFOP.Leave
        Controlador.mskcdCFOP_Leave()
    End Sub

    Private Sub MskCdFabricante_ClickButton() Handles mskcdFabricante.ButtonClick
        Controlador.MskCdFabricante_ButtonClick()
    End Sub

    Private Sub MskCdFabricante_Leave() Handles mskcdFabricante.Leave
        Controlador.MskCdFabricante_Leave()
    End Sub

    Private Sub mskNrAutorizacao_ClickButton() Handles mskNrAutorizacao.ButtonClick
        Controlador.mskNrAutorizacao_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdFornecedor_ClickButton() Handles mskcdFornecedor.ButtonClick
        Controlador.mskcdFornecedor_ButtonClick()
    End Sub

    Private Sub mskcdLocalReduzido_ClickButton() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskNrAutorizacao_Enter() Handles mskNrAutorizacao.Enter
        Controlador.mskNrAutorizacao_Enter()
    End Sub

    Private Sub mskNrNFe_ClickButton() Handles mskNrNFe.ButtonClick
        Controlador.mskNrNFe_ButtonClick()
    End Sub

    Private Sub mskNrNFe_Leave() Handles mskNrNFe.Leave
        Controlador.mskNrNFe_Leave()
    End Sub

    Private Sub msknrNota_ClickButton() Handles msknrNota.ButtonClick
        Controlador.msknrNota_ButtonClick()
    End Sub

    Private Sub mskNrOrdem_ClickButton() Handles mskNrOrdem.ButtonClick
        Controlador.mskNrOrdem_ButtonClick()
    End Sub

    Private Sub mskNrOrdem_Leave() Handles mskNrOrdem.Leave
        Controlador.mskNrOrdem_Leave()
    End Sub

    ''' <summary>
    ''' Any button-bar event without its own handler arrives here with an identifying string. The
    ''' string is passed unchanged, so the controller decides what each value means.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    ''' <summary>
    ''' The previous tab index is dropped. The controller is not told which tab was active before
    ''' the switch, only that a click happened.
    ''' </summary>
    Private Sub SSTabNota_Click(ByRef PreviousTab As Short) Handles SSTabNota.Click
        Controlador.SSTabNota_Click()
    End Sub

    ''' <summary>
    ''' Forwards the index of the grid row being deleted, so the controller can update whatever it
    ''' keeps for that row.
    ''' </summary>
    Private Sub trgMaterial_RowDelete(Row As Integer) Handles trgMaterial.RowDelete
        Controlador.trgMaterial_RowDelete(Row)
    End Sub

    ''' <summary>
    ''' Value is ByRef, so the tooltip text the controller assigns is written back to the grid
    ''' through this handler.
    ''' </summary>
    Private Sub trgMaterial_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip
        Controlador.trgMaterial_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    ''' <summary>
    ''' Same tooltip pass-through as the material grid, for the order grid.
    ''' </summary>
    Private Sub trgPedido_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String) Handles trgPedido.FetchToolTip
        Controlador.trgPedido_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    Private Sub trgProcesso_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String) Handles trgProcesso.FetchToolTip
        Controlador.trgProcesso_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    Private Sub trgProcesso_Leave() Handles trgProcesso.Leave
        Controlador.trgProcesso_Leave()
    End Sub

    Private Sub txtnrEmpenho_ClickButton() Handles txtnrEmpenho.ButtonClick
        Controlador.txtnrEmpenho_ButtonClick()
    End Sub

    Private Sub txtnrEmpenho_Enter() Handles txtnrEmpenho.Enter
        Controlador.txtnrEmpenho_Enter()
    End Sub

    Private Sub txtnrPedido_ButtonClick() Handles txtnrPedido.ButtonClick
        Controlador.txtnrPedido_ButtonClick()
    End Sub

    Private Sub mskcdProjeto_ClickButton() Handles mskcdProjeto.ButtonClick
        Controlador.mskcdProjeto_ButtonClick()
    End Sub

    Private Sub txtnrPedidoAplicacao_ClickButton() Handles txtnrPedidoAplicacao.ButtonClick
        Controlador.txtnrPedidoAplicacao_ButtonClick()
    End Sub

    Private Sub txtnrRequisicao_ClickButton() Handles txtnrRequisicao.ButtonClick
        Controlador.txtnrRequisicao_ButtonClick()
    End Sub

    ''' <summary>
    ''' Save and clear on the button bar have dedicated events, separate from the generic
    ''' OutrosEventos route.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' The controller's load logic runs first. The frame is moved only after it, so during
    ''' Form_Load the controller sees the frame at its designer position.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()

        'Posiciona o Frame no F2
        picDadosAplicacaoImediata.Top = 470
        ' Fixed position, 470 from the top and 180 from the left, with no border. This lets the
        ' frame sit over the tab area as if it were one of its pages.
        picDadosAplicacaoImediata.Left = 180
        picDadosAplicacaoImediata.BorderStyle = VB6BorderStyleConstants.vbBSNone

    End Sub

    Private Sub Form_Paint()

        ' Only the first-time colour reset is guarded here. The controller's own paint call below
        ' is outside this Try.
        Try
            'Lógica sempre que a tela for exibida pela 1a vez, executa através da propriedade locPrimeiraVez
            If Controlador.locPrimeiraVez = True Then
                ' While locPrimeiraVez is True, every paint resets the five page panels and the
                ' authorization panel to the system control colour. It repeats until the
                ' controller clears the flag.
                picPagina1.BackColor = SystemColors.Control
                picPagina2.BackColor = SystemColors.Control
                picPagina3.BackColor = SystemColors.Control
                picPagina4.BackColor = SystemColors.Control
                picPagina5.BackColor = SystemColors.Control
                picAutorizacao.BackColor = SystemColors.Control
            End If
        Catch ex As Exception
            ' Shows the error text produced by the library helper in a critical message box. The
            ' following Exit Sub then skips Controlador.Form_Paint for this paint.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            Exit Sub
        End Try

        ' Runs on every paint unless the block above failed. Any exception raised inside it is not
        ' caught by this method.
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so a non-zero value set by the controller reaches whoever raised the unload
    ''' and can keep the form open.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
        Controlador.mskcdFornecedor_Leave()
    End Sub

    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
    End Sub

    ''' <summary>
    ''' Change fires on each edit of the material code, whereas Leave fires once when focus moves
    ''' away. The controller gets both.
    ''' </summary>
    Private Sub mskcdMaterial_Change() Handles mskcdMaterial.Change
        Controlador.mskcdMaterial_Change()
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef, so the controller can replace or suppress the typed character before the
    ''' field receives it.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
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

    Private Sub mskNrAutorizacao_Leave() Handles mskNrAutorizacao.Leave
        Controlador.mskNrAutorizacao_Leave()
    End Sub

    Private Sub msknrNota_Leave() Handles msknrNota.Leave
        Controlador.msknrNota_Leave()
    End Sub

    ''' <summary>
    ''' Double-click, Enter and RowDelete on the immediate-use grid are all routed here. The row
    ''' index is passed on deletion so the controller knows which line was removed.
    ''' </summary>
    Private Sub trgAplicacaoImediata_DblClick() Handles trgAplicacaoImediata.DblClick
        Controlador.trgAplicacaoImediata_DblClick()
    End Sub

    Private Sub trgAplicacaoImediata_Enter() Handles trgAplicacaoImediata.Enter
        Controlador.trgAplicacaoImediata_Enter()
    End Sub

    Private Sub trgAplicacaoImediata_RowDelete(Row As Integer) Handles trgAplicacaoImediata.RowDelete
        Controlador.trgAplicacaoImediata_RowDelete(Row)
    End Sub

    Private Sub trgMaterial_ClickButton() Handles trgMaterial.ButtonClick
        Controlador.trgMaterial_ButtonClick()
    End Sub

    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        Controlador.trgMaterial_DblClick()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are both ByRef, so the controller can change or cancel the key before the
    ''' grid handles it.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' CellChange on the order grid lets the controller react to each cell edit, not only when
    ''' focus leaves the grid.
    ''' </summary>
    Private Sub trgPedido_CellChange() Handles trgPedido.CellChange
        Controlador.trgPedido_CellChange()
    End Sub

    Private Sub trgPedido_RowDelete(Row As Integer) Handles trgPedido.RowDelete
        Controlador.trgPedido_RowDelete(Row)
    End Sub

    Private Sub txtnrEmpenho_Leave() Handles txtnrEmpenho.Leave
        Controlador.txtnrEmpenho_Leave()
    End Sub

    Private Sub txtnrPedido_Leave() Handles txtnrPedido.Leave
        Controlador.txtnrPedido_Leave()
    End Sub

    Private Sub txtnrPedidoAplicacao_Leave() Handles txtnrPedidoAplicacao.Leave
        Controlador.txtnrPedidoAplicacao_Leave()
    End Sub

    Private Sub txtnrRecibo_Leave() Handles txtnrRecibo.Leave
        Controlador.txtnrRecibo_Leave()
    End Sub

    Private Sub txtnrRequisicao_Enter() Handles txtnrRequisicao.Enter
        Controlador.txtnrRequisicao_Enter()
    End Sub

    ''' <summary>
    ''' As with the material code, the controller may rewrite or swallow the key typed in the
    ''' requisition field.
    ''' </summary>
    Private Sub txtnrRequisicao_KeyPress(ByRef KeyAscii As Short) Handles txtnrRequisicao.KeyPress
        Controlador.txtnrRequisicao_KeyPress(KeyAscii)
    End Sub

    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Controlador.txtnrRequisicao_Leave()
    End Sub

    Private Sub txtnrSerie_Leave() Handles txtnrSerie.Leave
        Controlador.txtnrSerie_Leave()
    End Sub

    ''' <summary>
    ''' The IPI percentage field forwards KeyDown, KeyPress and Leave. Key handling is therefore
    ''' split between the raw key event and the character event, both inside the controller.
    ''' </summary>
    Private Sub txtperIPI_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtPerIPI.KeyDown
        Controlador.txtperIPI_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtperIPI_KeyPress(ByRef KeyAscii As Short) Handles txtPerIPI.KeyPress
        Controlador.txtperIPI_KeyPress(KeyAscii)
    End Sub

    Private Sub txtperIPI_Leave() Handles txtPerIPI.Leave
        Controlador.txtperIPI_Leave()
    End Sub

    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave
        Controlador.txtqtdeMaterial_Leave()
    End Sub

    ''' <summary>
    ''' Each monetary field in the totals area forwards its Leave event separately. Any
    ''' recalculation of totals after an edit happens in the controller when focus leaves the field.
    ''' </summary>
    Private Sub txtvlBaseDesconto_Leave() Handles txtvlBaseDesconto.Leave
        Controlador.txtvlBaseDesconto_Leave()
    End Sub

    Private Sub txtvlBaseIPI_Leave() Handles txtvlBaseIPI.Leave
        Controlador.txtvlBaseIPI_Leave()
    End Sub

    Private Sub txtvlDesconto_Leave() Handles txtvlDesconto.Leave
        Controlador.txtvlDesconto_Leave()
    End Sub

    Private Sub txtvlDespesa_Leave() Handles txtvlDespesa.Leave
        Controlador.txtvlDespesa_Leave()
    End Sub

    Private Sub txtvlFrete_Leave() Handles txtvlFrete.Leave
        Controlador.txtvlFrete_Leave()
    End Sub

    Private Sub txtvlIPI_Leave() Handles txtvlIPI.Leave
        Controlador.txtvlIPI_Leave()
    End Sub

    ''' <summary>
    ''' Unit price uses the same three-event pattern as the IPI percentage, with ByRef key arguments
    ''' that the controller can alter.
    ''' </summary>
    Private Sub txtvlPrecoUnitario_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtvlPrecoUnitario.KeyDown
        Controlador.txtvlPrecoUnitario_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtvlPrecoUnitario_KeyPress(ByRef KeyAscii As Short) Handles txtvlPrecoUnitario.KeyPress
        Controlador.txtvlPrecoUnitario_KeyPress(KeyAscii)
    End Sub

    Private Sub txtvlPrecoUnitario_Leave() Handles txtvlPrecoUnitario.Leave
        Controlador.txtvlPrecoUnitario_Leave()
    End Sub

    ''' <summary>
    ''' Leaving the note total or the product total is forwarded like the other value fields. The
    ''' controller decides how edited totals are reconciled.
    ''' </summary>
    Private Sub txtvlTotalNota_Leave() Handles txtvlTotalNota.Leave
        Controlador.txtvlTotalNota_Leave()
    End Sub

    Private Sub txtvlTotalProduto_Leave() Handles txtvlTotalProduto.Leave
        Controlador.txtvlTotalProduto_Leave()
    End Sub

    ''' <summary>
    ''' The supplier-registration button has its own handler, separate from the supplier field's
    ''' lookup button.
    ''' </summary>
    Private Sub cmdCadFornecedor_Click() Handles cmdCadFornecedor.Click
        Controlador.cmdCadFornecedor_Click()
    End Sub

    ''' <summary>
    ''' The print request from the button bar goes to the controller like save and clear.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

#End Region

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
