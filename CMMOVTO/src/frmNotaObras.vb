' A data-entry form that holds no logic of its own: it hands its controls to a clrNotaObras
' controller and forwards each event it handles to a same-named method on that controller. The
' controller is built on first use by the Controlador property, which calls CriaAssociaControlador
' once and caches the result, so all later events reach the same instance and any state it keeps.
' Every handler goes through Controlador, so the first event raised builds the controller.
' Controls are built inside InitializeComponents with ObjectIsInitializing set to True, and the
' flag is reset to False afterwards.
Partial Friend Class frmNotaObras
    Implements SULibrary.ISUFormControlado(Of clrNotaObras)

    ''' <summary>
    ''' Cached controller. It stays Nothing until Controlador is first read and is assigned only
    ''' there, so the form keeps one controller for its lifetime.
    ''' </summary>
    Private glfControlador As clrNotaObras
    ''' <summary>
    ''' Implements the interface's Controlador member. Every event handler reads this property
    ''' instead of the field, so whichever event fires first triggers creation, and later ones reuse
    ''' the instance.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrNotaObras Implements SULibrary.ISUFormControlado(Of clrNotaObras).Controlador
        Get
            ' The controller is created lazily. The control references are copied at that moment,
            ' so it must first be read after the control fields are set. If it is read earlier,
            ' the cached controller keeps Nothing references, because nothing here rebuilds it.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            ' Later reads return the cached instance. Calling CriaAssociaControlador directly
            ' gives a separate controller that this property never sees.
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Builds a new controller and gives it a reference to each control it works with. It does not
    ''' store the result; the Controlador property does the caching. Each call therefore yields a
    ''' fresh, unshared instance.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrNotaObras Implements SULibrary.ISUFormControlado(Of clrNotaObras).CriaAssociaControlador
        ' The constructor receives the form itself, so the controller holds both the form and the
        ' individual controls assigned below.
        Dim lclControlador As New clrNotaObras(Me)
        ' Each assignment copies the control reference currently held by the form's field.
        ' Replacing a control on the form afterwards does not update the controller.
        With lclControlador
            ' mskcdFornecedor has both ButtonClick and Leave forwarded. The controller reacts
            ' through its own methods but reaches the control's contents only through this
            ' reference.
            .mskcdFornecedor = mskcdFornecedor
            ' mskdtMovimento has only its Leave event forwarded.
            .mskdtMovimento = mskdtMovimento
            ' msknrNota has ButtonClick, KeyPress and Leave forwarded. KeyPress hands on the
            ' KeyAscii value the form received by reference.
            .msknrNota = msknrNota
            ' txtnrSerie has only its Leave event forwarded.
            .txtnrSerie = txtnrSerie
            ' mskdtEmissao is the only field in this group with both Enter and Leave forwarded.
            ' The controller can therefore act both when focus arrives and when it departs.
            .mskdtEmissao = mskdtEmissao
            ' chkCarregaItens has Click and Leave forwarded. Neither call carries the checked
            ' state, so the controller must read it from this reference.
            .chkCarregaItens = chkCarregaItens
            ' txtnrPedido has ButtonClick and Leave forwarded.
            .txtnrPedido = txtnrPedido
            ' trgPedido has Enter, RowDelete and FetchToolTip forwarded. FetchToolTip hands on its
            ' row, column and column text, plus the Value string the form received by reference.
            .trgPedido = trgPedido
            ' mskcdMaterial has ButtonClick and Leave forwarded. The form's handler names spell it
            ' mskCdMaterial, but they are wired through Handles to this control.
            .mskcdMaterial = mskcdMaterial
            ' txtnrEmpenho has only its Leave event forwarded.
            .txtnrEmpenho = txtnrEmpenho
            ' txtqtdeMaterial has only its Leave event forwarded.
            .txtqtdeMaterial = txtqtdeMaterial
            ' txtvlPrecoUnitario has only its Leave event forwarded.
            .txtvlPrecoUnitario = txtvlPrecoUnitario
            ' chkinDesconto has only Leave forwarded, not Click. Toggling the box reaches the
            ' controller only when focus moves away.
            .chkinDesconto = chkinDesconto
            ' This starts a run of value fields, through txtPerIPI, whose Leave events are all
            ' forwarded. The controller hears about an edit only when focus leaves the field.
            .txtvlTotalProduto = txtvlTotalProduto
            .txtvlDesconto = txtvlDesconto
            .txtvlIPI = txtvlIPI
            .txtvlFrete = txtvlFrete
            .txtvlDespesa = txtvlDespesa
            ' txtvlTotalNota is in the same run, with its Leave event forwarded like the other
            ' value fields.
            .txtvlTotalNota = txtvlTotalNota
            .txtvlBaseDesconto = txtvlBaseDesconto
            .txtvlBaseIPI = txtvlBaseIPI
            ' The form's handler for this control is named txtperIPI_Leave, with a different
            ' capital letter, but it is wired through Handles to txtPerIPI.
            .txtPerIPI = txtPerIPI
            ' The form routes no events from txtsgUnidade. Anything done with it happens from
            ' within the controller's own code.
            .txtsgUnidade = txtsgUnidade
            ' trgMaterial has ButtonClick, DblClick and RowDelete forwarded. RowDelete passes the
            ' row index unchanged.
            .trgMaterial = trgMaterial
            ' The form routes no events from txtVlArredondamentoNota. Anything done with it
            ' happens from within the controller's own code.
            .txtVlArredondamentoNota = txtVlArredondamentoNota

            'Tipo de Nota Fiscal de Entrada
            .mskAnoAutorizacao = mskAnoAutorizacao
            ' mskNrAutorizacao has ButtonClick and Leave forwarded. The mskAnoAutorizacao field
            ' just before it has Enter and Leave instead.
            .mskNrAutorizacao = mskNrAutorizacao
            ' mskcdCFOP has ButtonClick and Leave forwarded. The form's click handler is named
            ' mskcdCFOP_ClickButton but calls the controller's mskcdCFOP_ButtonClick.
            .mskcdCFOP = mskcdCFOP
            ' mskNrNFSe has ButtonClick and Leave forwarded, the same pair as mskcdCFOP and
            ' mskNrAutorizacao.
            .mskNrNFSe = mskNrNFSe

            ' The button bar raises Grava, Exclui, Limpa and Imprime without arguments, plus
            ' OutrosEventos, which carries a string. Each is forwarded to a same-named controller
            ' method.
            .sbbButtonBar = sbbButtonBar
            ' The tab Click handler drops its PreviousTab argument before calling the controller.
            ' Any tab state the controller needs must come from this reference.
            .tabAbas = tabAbas
            ' cmdCadFornecedor has only its Click event forwarded.
            .cmdCadFornecedor = cmdCadFornecedor
        End With
        ' The caller decides whether to keep the controller. Only the Controlador property stores
        ' it in the field.
        Return lclControlador
    End Function

    'Eventos
    ''' -----------------------------------------------------------------------------
    Private Sub chkinDesconto_Leave() Handles chkinDesconto.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.chkinDesconto_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub Form_Paint()
    ''' -----------------------------------------------------------------------------
        Me.Controlador.Form_Paint()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskcdCFOP_ClickButton() Handles mskcdCFOP.ButtonClick
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskcdCFOP_ButtonClick()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskcdCFOP_Leave() Handles mskcdCFOP.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskcdCFOP_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskcdFornecedor_ClickButton() Handles mskcdFornecedor.ButtonClick
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskcdFornecedor_ButtonClick()
    End Sub


    ''' -----------------------------------------------------------------------------
    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskCdMaterial_ButtonClick()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskNrAutorizacao_ClickButton() Handles mskNrAutorizacao.ButtonClick
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskNrAutorizacao_ButtonClick()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskNrAutorizacao_Leave() Handles mskNrAutorizacao.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskNrAutorizacao_Leave()
    End Sub

    '''-----------------------------------------------------------------------------
    Private Sub mskNrNFSe_ClickButton() Handles mskNrNFSe.ButtonClick
    '''-----------------------------------------------------------------------------
        Me.Controlador.mskNrNFSe_ButtonClick()
    End Sub
    '''-----------------------------------------------------------------------------
    Private Sub mskNrNFSe_Leave() Handles mskNrNFSe.Leave
    '''-----------------------------------------------------------------------------
        Me.Controlador.mskNrNFSe_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub msknrNota_ClickButton() Handles msknrNota.ButtonClick
    ''' -----------------------------------------------------------------------------
        Me.Controlador.msknrNota_ButtonClick()
    End Sub
    ''' -----------------------------------------------------------------------------
    Private Sub msknrNota_KeyPress(ByRef KeyAscii As Short) Handles msknrNota.KeyPress
    ''' -----------------------------------------------------------------------------
        Me.Controlador.msknrNota_KeyPress(KeyAscii)
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub tabAbas_Click(ByRef PreviousTab As Short) Handles tabAbas.Click
    ''' -----------------------------------------------------------------------------
        Me.Controlador.tabAbas_Click()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
    ''' -----------------------------------------------------------------------------
        Me.Controlador.trgMaterial_RowDelete(Row)
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub trgPedido_FetchToolTip(ByVal Row As Integer, ByVal col As Short, _
                             ByVal ColumnText As String, ByRef Value As String) Handles trgPedido.FetchToolTip
    ''' -----------------------------------------------------------------------------
        Me.Controlador.trgPedido_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtnrPedido_ClickButton() Handles txtnrPedido.ButtonClick
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtnrPedido_ButtonClick()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
    ''' -----------------------------------------------------------------------------
        Me.Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
    ''' -----------------------------------------------------------------------------
        Me.Controlador.sbbButtonBar_Exclui()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
    ''' -----------------------------------------------------------------------------
        Me.Controlador.sbbButtonBar_Grava()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
    ''' -----------------------------------------------------------------------------
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub Form_Load()
    ''' -----------------------------------------------------------------------------
        Me.Controlador.Form_Load()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub Form_Unload(ByRef Cancel As Short)
    ''' -----------------------------------------------------------------------------
        Me.Controlador.Form_Unload(Cancel)
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskcdFornecedor_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskCdMaterial_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskdtEmissao_Enter()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskdtEmissao_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.mskdtMovimento_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub msknrNota_Leave() Handles msknrNota.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.msknrNota_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub trgMaterial_ClickButton() Handles trgMaterial.ButtonClick
    ''' -----------------------------------------------------------------------------
        Me.Controlador.trgMaterial_ButtonClick()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
    ''' -----------------------------------------------------------------------------
        Me.Controlador.trgMaterial_DblClick()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub trgPedido_Enter() Handles trgPedido.Enter
    ''' -----------------------------------------------------------------------------
        Me.Controlador.trgPedido_Enter()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub trgPedido_RowDelete(ByVal Row As Integer) Handles trgPedido.RowDelete
    ''' -----------------------------------------------------------------------------
        Me.Controlador.trgPedido_RowDelete(Row)
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtnrEmpenho_Leave() Handles txtnrEmpenho.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtnrEmpenho_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtnrPedido_Leave() Handles txtnrPedido.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtnrPedido_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtnrSerie_Leave() Handles txtnrSerie.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtnrSerie_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtperIPI_Leave() Handles txtPerIPI.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtperIPI_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtqtdeMaterial_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtvlBaseDesconto_Leave() Handles txtvlBaseDesconto.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtvlBaseDesconto_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtvlBaseIPI_Leave() Handles txtvlBaseIPI.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtvlBaseIPI_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtvlDesconto_Leave() Handles txtvlDesconto.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtvlDesconto_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtvlDespesa_Leave() Handles txtvlDespesa.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtvlDespesa_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtvlFrete_Leave() Handles txtvlFrete.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtvlFrete_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtvlIPI_Leave() Handles txtvlIPI.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtvlIPI_Leave()
    End Sub


    ''' -----------------------------------------------------------------------------
    Private Sub txtvlPrecoUnitario_Leave() Handles txtvlPrecoUnitario.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtvlPrecoUnitario_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtvlTotalNota_Leave() Handles txtvlTotalNota.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtvlTotalNota_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub txtvlTotalProduto_Leave() Handles txtvlTotalProduto.Leave
    ''' -----------------------------------------------------------------------------
        Me.Controlador.txtvlTotalProduto_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub cmdCadFornecedor_Click() Handles cmdCadFornecedor.Click
        ''' -----------------------------------------------------------------------------
        Me.Controlador.cmdCadFornecedor_Click()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        ''' -----------------------------------------------------------------------------
        Me.Controlador.sbbButtonBar_Imprime()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub chkCarregaItens_Click() Handles chkCarregaItens.Click
        ''' -----------------------------------------------------------------------------
        Me.Controlador.chkCarregaItens_Click()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub chkCarregaItens_Leave() Handles chkCarregaItens.Leave
        ''' -----------------------------------------------------------------------------
        Me.Controlador.chkCarregaItens_Leave()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskAnoAutorizacao_Enter() Handles mskAnoAutorizacao.Enter
        ''' -----------------------------------------------------------------------------
        Me.Controlador.mskAnoAutorizacao_Enter()
    End Sub

    ''' -----------------------------------------------------------------------------
    Private Sub mskAnoAutorizacao_Leave() Handles mskAnoAutorizacao.Leave
        ''' -----------------------------------------------------------------------------
        Me.Controlador.mskAnoAutorizacao_Leave()
    End Sub

    ''' <summary>
    ''' Required method for Visual Basic 6.0 Compatibility
    ''' Do not modify the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub
End Class
