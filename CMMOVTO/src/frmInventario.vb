' Connects the inventory form's controls and events to a clrInventario controller, which holds the
' screen's behaviour. The controller is created lazily the first time Controlador is read. At that
' point it receives the form itself and a reference to each named control through an object
' initializer. Each event handler below forwards straight to the controller method of matching
' name, so control flows from the user event to the form handler, then through Controlador into
' the controller. Whichever event, or earlier read of Controlador, comes first creates the
' instance. The form keeps only small layout steps of its own: positioning fraImpressao after load
' and turning on KeyPreview during paint.
Imports SULibrary
Imports SUControls

Partial Friend Class frmInventario

    ''' <summary>
    ''' Cached controller; it stays Nothing until Controlador is first read, and that getter is the
    ''' only place it is assigned.
    ''' </summary>
    Private glfControlador As clrInventario


    ''' <summary>
    ''' Single access point used by every handler in this form; it also fulfils the
    ''' ISUFormControlado(Of clrInventario) member, so code holding the form through that interface
    ''' gets the same cached instance.
    ''' </summary>
    Public ReadOnly Property Controlador As clrInventario Implements SULibrary.ISUFormControlado(Of clrInventario).Controlador
        Get
            ' Check-then-create: the first read builds and stores the controller, and every later
            ' read returns the stored one.
            If (glfControlador Is Nothing) Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Each call returns a new controller and does not touch glfControlador, so calling this
    ''' directly gives an instance separate from the one Controlador hands out.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrInventario Implements SULibrary.ISUFormControlado(Of clrInventario).CriaAssociaControlador
        ' In an object initializer the clrInventario constructor runs with Me before any of these
        ' properties are assigned, so the constructor cannot yet see the control references. Each
        ' property is given the control reference the form holds at this moment, so this must run
        ' after InitializeComponent has created the controls; otherwise the controller would
        ' receive Nothing for them.
        Return New clrInventario(Me) With {
            .mskcdInventario = mskcdInventario,
            .msknrLivro = msknrLivro,
            .msknrPaginaInicial = msknrPaginaInicial,
            .mskcdAlmoxNovo = mskcdAlmoxNovo,
            .mskcdAlmox = mskcdAlmox,
            .chkUtilizaTermoAbertura = chkUtilizaTermoAbertura,
            .mskcdLocalFisicoAtual = mskcdLocalFisicoAtual,
            .txtqtdeMaterialAtual = txtqtdeMaterialAtual,
            .txtvlCustoMedio = txtvlCustoMedio,
            .mskcdMaterial = mskcdMaterial,
            .txtqtdeMaterialOperacao = txtqtdeMaterialOperacao,
            .mskdtFinal = mskdtFinal,
            .mskcdMotivo = mskcdMotivo,
            .txtobsAcerto = txtobsAcerto,
            .mskcdLocalFisicoNovo = mskcdLocalFisicoNovo,
            .cboOperacao = cboOperacao,
            .trgInventarioMaterial = trgInventarioMaterial,
            .mskcdAlmoxarifado = mskcdAlmoxarifado,
            .txtnmResponsavel = txtnmResponsavel,
            .txtdsObservacao = txtdsObservacao,
            .mskdtInicio = mskdtInicio,
            .picAcerto = picAcerto,
            .picTransferencia = picTransferencia,
            .picTransferenciaAlmox = picTransferenciaAlmox,
            .cmdLimpa = cmdLimpa,
            .cmdExcluiAcerto = cmdExcluiAcerto,
            .SSTab = SSTab,
            .cmdConfiguraTermo = cmdConfiguraTermo,
            .cmdImprimeOK = cmdImprimeOK,
            .lblOperacao = lblOperacao,
            .sbbButtonBar = sbbButtonBar,
            .mskComissao = mskComissao,
            .chkListar0 = chkListar0,
            .cmdImprimeCancela = cmdImprimeCancela,
            .chkListar2 = chkListar2,
            .chkListar1 = chkListar1,
            .chkListar4 = chkListar4,
            .chkListar3 = chkListar3,
            .chkListar5 = chkListar5,
            .chkListar6 = chkListar6,
            .lbldsAlmoxarifado = lbldsAlmoxarifado,
            .chkComissaoInventario = chkComissaoInventario,
            .lbldsAlmoxNovo = lbldsAlmoxNovo,
            .picAbertura = picAbertura,
            .picMovimentacao = picMovimentacao,
            .picEncerramento = picEncerramento,
            .fraImpressao = fraImpressao,
            .fraLivroInventario = fraLivroInventario
        }
    End Function


    ''' <summary>
    ''' The handlers from here on have no logic of their own: each declares no parameters, where
    ''' event arguments are dropped, and calls the controller method of the same name, so behaviour
    ''' changes belong in clrInventario.
    ''' </summary>
    Private Sub cboOperacao_Click() Handles cboOperacao.Click
        Controlador.cboOperacao_Click()
    End Sub
    Private Sub cboOperacao_Leave() Handles cboOperacao.Leave
        Controlador.cboOperacao_Leave()
    End Sub
    Private Sub cmdConfiguraTermo_Click() Handles cmdConfiguraTermo.Click
        Controlador.cmdConfiguraTermo_Click()
    End Sub
    Private Sub cmdExcluiAcerto_Click() Handles cmdExcluiAcerto.Click
        Controlador.cmdExcluiAcerto_Click()
    End Sub
    Private Sub cmdLimpa_Click() Handles cmdLimpa.Click
        Controlador.cmdLimpa_Click()
    End Sub
    ''' <summary>
    ''' The masked fields' ButtonClick events are handled here by methods named *_ClickButton, but
    ''' they forward to controller methods named *_ButtonClick.
    ''' </summary>
    Private Sub mskcdAlmox_ClickButton() Handles mskcdAlmox.ButtonClick
        Controlador.mskcdAlmox_ButtonClick()
    End Sub
    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub mskcdAlmoxNovo_ClickButton() Handles mskcdAlmoxNovo.ButtonClick
        Controlador.mskcdAlmoxNovo_ButtonClick()
    End Sub
    Private Sub mskcdInventario_ClickButton() Handles mskcdInventario.ButtonClick
        Controlador.mskcdInventario_ButtonClick()
    End Sub
    Private Sub mskcdLocalFisicoAtual_ClickButton() Handles mskcdLocalFisicoAtual.ButtonClick
        Controlador.mskcdLocalFisicoAtual_ButtonClick()
    End Sub
    Private Sub mskcdLocalFisicoNovo_ClickButton() Handles mskcdLocalFisicoNovo.ButtonClick
        Controlador.mskcdLocalFisicoNovo_ButtonClick()
    End Sub
    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub
    Private Sub mskcdMotivo_ClickButton() Handles mskcdMotivo.ButtonClick
        Controlador.mskcdMotivo_ButtonClick()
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
    Private Sub cmdImprimeCancela_Click() Handles cmdImprimeCancela.Click
        Controlador.cmdImprimeCancela_Click()
    End Sub
    Private Sub cmdImprimeOK_Click() Handles cmdImprimeOK.Click
        Controlador.cmdImprimeOK_Click()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub Form_KeyPress(ByRef KeyAscii As Short)
        Controlador.Form_KeyPress(KeyAscii)
    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()
        ' These assignments run after Controlador.Form_Load returns, so they override any position
        ' the controller gives fraImpressao during load.
        fraImpressao.Left = 2400
        fraImpressao.Top = 1360
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
        ' KeyPreview lets the form see keystrokes before the focused control does; it is set on
        ' every paint, after the controller's paint logic, so it is True from the first paint
        ' onward.
        Me.KeyPreview = True
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub
    ''' <summary>
    ''' Leave fires when focus moves off a field, so the order in which the user tabs through the
    ''' fields decides the order in which these calls reach the controller.
    ''' </summary>
    Private Sub mskcdAlmox_Leave() Handles mskcdAlmox.Leave
        Controlador.mskcdAlmox_Leave()
    End Sub
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub
    Private Sub mskcdAlmoxNovo_Leave() Handles mskcdAlmoxNovo.Leave
        Controlador.mskcdAlmoxNovo_Leave()
    End Sub
    Private Sub mskcdInventario_Leave() Handles mskcdInventario.Leave
        Controlador.mskcdInventario_Leave()
    End Sub
    Private Sub mskcdLocalFisicoAtual_Leave() Handles mskcdLocalFisicoAtual.Leave
        Controlador.mskcdLocalFisicoAtual_Leave()
    End Sub
    Private Sub mskcdLocalFisicoNovo_Leave() Handles mskcdLocalFisicoNovo.Leave
        Controlador.mskcdLocalFisicoNovo_Leave()
    End Sub
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub
    Private Sub MskcdMotivo_Leave() Handles mskcdMotivo.Leave
        Controlador.MskcdMotivo_Leave()
    End Sub
    Private Sub mskDtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskDtFinal_Leave()
    End Sub
    ''' <summary>
    ''' mskdtInicio forwards both Enter and Leave, so the controller is told when editing of this
    ''' date starts as well as when it ends.
    ''' </summary>
    Private Sub MskDtInicio_Enter() Handles mskdtInicio.Enter
        Controlador.MskDtInicio_Enter()
    End Sub
    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub
    Private Sub msknrLivro_Leave() Handles msknrLivro.Leave
        Controlador.msknrLivro_Leave()
    End Sub
    Private Sub msknrPaginaInicial_Leave() Handles msknrPaginaInicial.Leave
        Controlador.msknrPaginaInicial_Leave()
    End Sub
    ''' <summary>
    ''' PreviousTab is not passed on, so the controller's SSTab_Click gets no indication of which
    ''' tab was active before the click.
    ''' </summary>
    Private Sub SSTab_Click(ByRef PreviousTab As Short) Handles SSTab.Click
        Controlador.SSTab_Click()
    End Sub
    Private Sub trgInventarioMaterial_DblClick() Handles trgInventarioMaterial.DblClick
        Controlador.trgInventarioMaterial_DblClick()
    End Sub
    ''' <summary>
    ''' KeyCode and Shift arrive ByRef from the grid event and are handed to the controller as
    ''' received.
    ''' </summary>
    Private Sub trgInventarioMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgInventarioMaterial.KeyDown
        Controlador.trgInventarioMaterial_KeyDown(KeyCode, Shift)
    End Sub
    ''' <summary>
    ''' Row, the index supplied by the grid's RowDelete event, is forwarded by value.
    ''' </summary>
    Private Sub trgInventarioMaterial_RowDelete(ByVal Row As Integer) Handles trgInventarioMaterial.RowDelete
        Controlador.trgInventarioMaterial_RowDelete(Row)
    End Sub
    Private Sub TxTDsObservacao_Leave() Handles txtdsObservacao.Leave
        Controlador.TxTDsObservacao_Leave()
    End Sub
    Private Sub txtNmResponsavel_Leave() Handles txtnmResponsavel.Leave
        Controlador.txtNmResponsavel_Leave()
    End Sub
    Private Sub txtqtdeMaterialOperacao_Leave() Handles txtqtdeMaterialOperacao.Leave
        Controlador.txtqtdeMaterialOperacao_Leave()
    End Sub
    Private Sub txtvlCustoMedio_Leave() Handles txtvlCustoMedio.Leave
        Controlador.txtvlCustoMedio_Leave()
    End Sub

    ''' <summary>
    ''' mskcdAlmoxarifado is the other field whose entry is forwarded; here GotFocus, paired with
    ''' its Leave handler above.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_GotFocus() Handles mskcdAlmoxarifado.GotFocus
        Controlador.mskcdAlmoxarifado_GotFocus()
    End Sub

    ''' <summary>
    ''' mskComissao's lookup button and Leave are forwarded like the other masked fields; the field
    ''' itself reaches the controller in CriaAssociaControlador alongside chkComissaoInventario.
    ''' </summary>
    Private Sub mskComissao_ButtonClick() Handles mskComissao.ButtonClick
        Controlador.mskComissao_ButtonClick()
    End Sub

    Private Sub mskComissao_Leave() Handles mskComissao.Leave
        Controlador.mskComissao_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False

    End Sub

End Class
