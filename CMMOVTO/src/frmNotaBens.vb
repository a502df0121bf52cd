' Windows form for entering a goods invoice ("nota") that holds no logic of its own: every screen
' event is passed to a clrNotaBens controller object. The Controlador property creates that
' controller on first read and caches it. Creating it hands the controller a reference to the form
' and to each input, grid, tab and button-bar control, so the controller reads and writes the
' screen directly. Each event handler below then calls the controller method with the same name,
' passing along any event arguments. Because every handler goes through the property, whichever
' event fires first creates the controller.
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports Torravo.AS.Comum

Partial Friend Class frmNotaBens
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrNotaBens)

    ''' <summary>
    ''' Cached controller instance. It stays Nothing until Controlador is first read, and from then
    ''' on every handler shares it, so any state the controller keeps lasts across events for the
    ''' life of the form.
    ''' </summary>
    Private glfControlador As clrNotaBens

    ''' <summary>
    ''' Lazily created controller required by ISUFormControlado. Every handler in this form reaches
    ''' the controller through this property, never through the field.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrNotaBens Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrNotaBens).Controlador
        Get
            ' Creation happens only while the field is Nothing, so later reads return the same
            ' object rather than rebuilding it and rebinding the controls.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Controlador = glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Builds a controller bound to this form and copies each designer control into the controller
    ''' member of the same name. A direct call returns a new controller without storing it in
    ''' glfControlador; only the Controlador property caches the result.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrNotaBens Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrNotaBens).CriaAssociaControlador
        ' The form itself goes to the constructor, so the controller can reach form-level members
        ' besides the controls assigned below.
        Dim objControlador As New clrNotaBens(Me)
        objControlador.mskcdCFOP = mskcdCFOP
        objControlador.mskcdFornecedor = mskcdFornecedor
        objControlador.mskdtMovimento = mskdtMovimento
        objControlador.msknrNota = msknrNota
        objControlador.txtnrSerie = txtnrSerie
        objControlador.mskdtEmissao = mskdtEmissao
        objControlador.chkCarregaItens = chkCarregaItens
        objControlador.txtnrPedido = txtnrPedido
        objControlador.mskcdMaterial = mskcdMaterial
        objControlador.txtnrEmpenho = txtnrEmpenho
        objControlador.txtqtdeMaterial = txtqtdeMaterial
        objControlador.txtvlPrecoUnitario = txtvlPrecoUnitario
        objControlador.chkinDesconto = chkinDesconto
        objControlador.txtvlTotalProduto = txtvlTotalProduto
        objControlador.txtvlDesconto = txtvlDesconto
        objControlador.txtvlIPI = txtvlIPI
        objControlador.txtvlFrete = txtvlFrete
        objControlador.txtvlDespesa = txtvlDespesa
        objControlador.txtvlTotalNota = txtvlTotalNota
        objControlador.txtvlBaseDesconto = txtvlBaseDesconto
        objControlador.txtvlBaseIPI = txtvlBaseIPI
        objControlador.trgPedido = trgPedido
        objControlador.txtPerIPI = txtPerIPI
        objControlador.txtVlArredondamentoNota = txtVlArredondamentoNota
        objControlador.txtsgUnidade = txtsgUnidade
        objControlador.trgMaterial = trgMaterial
        objControlador.sbbButtonBar = sbbButtonBar
        objControlador.tabAbas = tabAbas
        objControlador.mskAnoAutorizacao = mskAnoAutorizacao
        objControlador.mskNrAutorizacao = mskNrAutorizacao
        objControlador.mskcdUnidadeGestora = mskcdUnidadeGestora
        objControlador.mskNrNFe = mskNrNFe
        objControlador.cmdCadFornecedor = cmdCadFornecedor
        ' The result is returned by assigning to the function name; Controlador then keeps it in
        ' glfControlador.
        CriaAssociaControlador = objControlador
    End Function

    ''' <summary>
    ''' Each handler from here on only forwards to the controller method of the matching name, so
    ''' behaviour changes belong in clrNotaBens rather than in this form.
    ''' </summary>
    Private Sub chkinDesconto_Leave() Handles chkinDesconto.Leave
        Controlador.chkinDesconto_Leave()
    End Sub

    Private Sub mskcdCFOP_ButtonClick() Handles mskcdCFOP.ButtonClick
        Controlador.mskcdCFOP_ButtonClick()
    End Sub

    Private Sub mskcdCFOP_Leave() Handles mskcdCFOP.Leave
        Controlador.mskcdCFOP_Leave()
    End Sub

    Private Sub mskcdFornecedor_ButtonClick() Handles mskcdFornecedor.ButtonClick
        Controlador.mskcdFornecedor_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    ''' <summary>
    ''' KeyAscii is a ByRef event argument and is handed on unchanged, so the controller receives
    ''' the key code the material field raised.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    Private Sub mskcdUnidadeGestora_Leave() Handles mskcdUnidadeGestora.Leave
        Controlador.mskcdUnidadeGestora_Leave()
    End Sub

    Private Sub mskdtMovimento_Enter() Handles mskdtMovimento.Enter
        Controlador.mskdtMovimento_Enter()
    End Sub

    Private Sub mskNrAutorizacao_ButtonClick() Handles mskNrAutorizacao.ButtonClick
        Controlador.mskNrAutorizacao_ButtonClick()
    End Sub

    Private Sub mskNrAutorizacao_Leave() Handles mskNrAutorizacao.Leave
        Controlador.mskNrAutorizacao_Leave()
    End Sub

    Private Sub mskNrNFe_ButtonClick() Handles mskNrNFe.ButtonClick
        Controlador.mskNrNFe_ButtonClick()
    End Sub

    Private Sub mskNrNFe_Leave() Handles mskNrNFe.Leave
        Controlador.mskNrNFe_Leave()
    End Sub

    Private Sub msknrNota_ButtonClick() Handles msknrNota.ButtonClick
        Controlador.msknrNota_ButtonClick()
    End Sub

    ''' <summary>
    ''' Same keystroke forwarding as for the material code, here for the invoice number field.
    ''' </summary>
    Private Sub msknrNota_KeyPress(ByRef KeyAscii As Short) Handles msknrNota.KeyPress
        Controlador.msknrNota_KeyPress(KeyAscii)
    End Sub

    Private Sub mskcdUnidadeGestora_ButtonClick() Handles mskcdUnidadeGestora.ButtonClick
        Controlador.mskcdUnidadeGestora_ButtonClick()
    End Sub

    ''' <summary>
    ''' PreviousTab is not passed on; the controller's tab handler takes no arguments and must work
    ''' out the current tab from tabAbas itself.
    ''' </summary>
    Private Sub tabAbas_Click(ByRef PreviousTab As Short) Handles tabAbas.Click
        Controlador.tabAbas_Click()
    End Sub

    ''' <summary>
    ''' Row, column and column text identify the hovered cell. Value is ByRef and is passed through,
    ''' so the tooltip text is whatever the controller's handler leaves in it.
    ''' </summary>
    Private Sub trgPedido_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgPedido.FetchToolTip
        Controlador.trgPedido_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    Private Sub txtnrPedido_ButtonClick() Handles txtnrPedido.ButtonClick
        Controlador.txtnrPedido_ButtonClick()
    End Sub

    ''' <summary>
    ''' Button-bar actions that have no dedicated event arrive here identified only by the parEvento
    ''' string, which the controller interprets. Delete, save, clear and print come through their
    ''' own handlers below.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Me.Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Me.Controlador.sbbButtonBar_Exclui()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Me.Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' The controller's load logic runs first, and the material field's rejected-character set is
    ''' assigned afterwards. Any value the controller put on that property during load is therefore
    ''' replaced.
    ''' </summary>
    Private Sub Form_Load()
        Call Controlador.Form_Load()
        'Para excluir caracteres especiais da materia
        mskcdMaterial.RejectedCharacters = [AS].Comum.modXLIB.funExcluiCaracterEspeciciasDigitacao(True)
    End Sub

    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
        Me.Controlador.mskcdFornecedor_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Me.Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter
        Me.Controlador.mskdtEmissao_Enter()
    End Sub

    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
        Me.Controlador.mskdtEmissao_Leave()
    End Sub

    ''' <summary>
    ''' Leave handlers such as this one give the controller a point after each field is edited to
    ''' check or recalculate values.
    ''' </summary>
    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Me.Controlador.mskdtMovimento_Leave()
    End Sub

    Private Sub msknrNota_Leave() Handles msknrNota.Leave
        Me.Controlador.msknrNota_Leave()
    End Sub

    Private Sub trgMaterial_ButtonClick() Handles trgMaterial.ButtonClick
        Me.Controlador.trgMaterial_ButtonClick()
    End Sub

    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        Me.Controlador.trgMaterial_DblClick()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are both ByRef and forwarded unchanged to the material grid's key handling
    ''' in the controller.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Me.Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub trgPedido_CellChange() Handles trgPedido.CellChange
        Me.Controlador.trgPedido_CellChange()
    End Sub

    Private Sub trgPedido_Click() Handles trgPedido.Click
        Me.Controlador.trgPedido_Click()
    End Sub

    Private Sub trgPedido_Enter() Handles trgPedido.Enter
        Me.Controlador.trgPedido_Enter()
    End Sub

    ''' <summary>
    ''' The index of the order-grid row being deleted is passed on.
    ''' </summary>
    Private Sub trgPedido_RowDelete(ByVal Row As Integer) Handles trgPedido.RowDelete
        Me.Controlador.trgPedido_RowDelete(Row)
    End Sub

    Private Sub txtnrEmpenho_Leave() Handles txtnrEmpenho.Leave
        Me.Controlador.txtnrEmpenho_Leave()
    End Sub

    Private Sub txtnrPedido_Leave() Handles txtnrPedido.Leave
        Me.Controlador.txtnrPedido_Leave()
    End Sub

    Private Sub txtnrSerie_Leave() Handles txtnrSerie.Leave
        Me.Controlador.txtnrSerie_Leave()
    End Sub

    Private Sub txtperIPI_Leave() Handles txtPerIPI.Leave
        Me.Controlador.txtperIPI_Leave()
    End Sub

    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave
        Me.Controlador.txtqtdeMaterial_Leave()
    End Sub

    Private Sub txtvlBaseDesconto_Leave() Handles txtvlBaseDesconto.Leave
        Me.Controlador.txtvlBaseDesconto_Leave()
    End Sub

    Private Sub txtvlBaseIPI_Leave() Handles txtvlBaseIPI.Leave
        Me.Controlador.txtvlBaseIPI_Leave()
    End Sub

    Private Sub txtvlDesconto_Leave() Handles txtvlDesconto.Leave
        Me.Controlador.txtvlDesconto_Leave()
    End Sub

    Private Sub txtvlDespesa_Leave() Handles txtvlDespesa.Leave
        Me.Controlador.txtvlDespesa_Leave()
    End Sub

    Private Sub txtvlFrete_Leave() Handles txtvlFrete.Leave
        Me.Controlador.txtvlFrete_Leave()
    End Sub

    Private Sub txtvlIPI_Leave() Handles txtvlIPI.Leave
        Me.Controlador.txtvlIPI_Leave()
    End Sub

    Private Sub txtvlPrecoUnitario_Leave() Handles txtvlPrecoUnitario.Leave
        Me.Controlador.txtvlPrecoUnitario_Leave()
    End Sub

    Private Sub txtvlTotalNota_Leave() Handles txtvlTotalNota.Leave
        Me.Controlador.txtvlTotalNota_Leave()
    End Sub

    Private Sub txtvlTotalProduto_Leave() Handles txtvlTotalProduto.Leave
        Me.Controlador.txtvlTotalProduto_Leave()
    End Sub

    ''' <summary>
    ''' Row deletion in the material grid is forwarded with its row index, in the same way as for
    ''' the order grid.
    ''' </summary>
    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
        Me.Controlador.trgMaterial_RowDelete(Row)
    End Sub

    Private Sub cmdCadFornecedor_Click() Handles cmdCadFornecedor.Click
        Me.Controlador.cmdCadFornecedor_Click()
    End Sub

    ''' <summary>
    ''' Runs on every repaint of the form. It also creates the controller if no earlier event has
    ''' done so.
    ''' </summary>
    Private Sub frmNotaBens_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    ''' <summary>
    ''' The load-items checkbox has both its Click and its Leave forwarded, giving the controller
    ''' separate points for the toggle and for focus leaving the box.
    ''' </summary>
    Private Sub chkCarregaItens_Click() Handles chkCarregaItens.Click
        Controlador.chkCarregaItens_Click()
    End Sub

    Private Sub chkCarregaItens_Leave() Handles chkCarregaItens.Leave
        Controlador.chkCarregaItens_Leave()
    End Sub

    ''' <summary>
    ''' Entering and leaving the authorization-year field are forwarded as a pair, in the same way
    ''' as the movement and issue date fields.
    ''' </summary>
    Private Sub mskAnoAutorizacao_Enter() Handles mskAnoAutorizacao.Enter
        Controlador.mskAnoAutorizacao_Enter()
    End Sub

    Private Sub mskAnoAutorizacao_Leave() Handles mskAnoAutorizacao.Leave
        Controlador.mskAnoAutorizacao_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
