' The form holds no logic of its own. Every event handler forwards to one clrEntregaMaterial
' controller, which the Controlador property creates on first use. CriaAssociaControlador builds
' that controller with a reference to the form and hands it each control it needs, so the
' controller reads and updates the screen through those same control objects. Whichever handler or
' property read runs first creates the controller, and every later call reuses that instance.
Partial Class frmEntregaMaterial
    Implements SULibrary.ISUFormControlado(Of clrEntregaMaterial)

    ''' <summary>
    ''' Holds the cached controller. It stays Nothing until Controlador is first read, and nothing
    ''' in this class sets it back, so one controller serves the form for its whole life.
    ''' </summary>
    Private glfControlador As clrEntregaMaterial

#Region "Identification Statements"
    ''' <summary>
    ''' Implements the interface's accessor with lazy creation, so no handler has to check whether
    ''' the controller exists before calling it.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrEntregaMaterial Implements SULibrary.ISUFormControlado(Of clrEntregaMaterial).Controlador
        Get
            If glfControlador Is Nothing Then
                ' The result is stored before being returned, so the second and later reads skip
                ' creation and keep any state the controller has built up.
                glfControlador = CriaAssociaControlador()
            End If

            Return Me.glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a fresh controller. Calling it directly instead of through Controlador
    ''' gives an instance that is not stored in glfControlador, so the form's handlers would keep
    ''' talking to the first one.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrEntregaMaterial Implements SULibrary.ISUFormControlado(Of clrEntregaMaterial).CriaAssociaControlador
        ' The object initializer assigns these properties only after the constructor returns, so
        ' the constructor itself cannot rely on them. The controls are passed as references, so
        ' changes the controller makes to text, grid rows or labels show up directly on this form.
        Return New clrEntregaMaterial(Me) With {.mskcdAlmoxarifado = Me.mskcdAlmoxarifado, _
                                                .mskdtMovimento = Me.mskdtMovimento, _
                                                .txtnrRequisicao = Me.txtnrRequisicao, _
                                                .mskdtRequisicao = Me.mskdtRequisicao, _
                                                .txtnrRecibo = Me.txtnrRecibo, _
                                                .mskdtEmissao = Me.mskdtEmissao, _
                                                .mskcdMaterial = Me.mskcdMaterial, _
                                                .txtqtdeFornecida = Me.txtqtdeFornecida, _
                                                .txtqtdeEntregar = Me.txtqtdeEntregar, _
                                                .txtvlCustoMedio = Me.txtvlCustoMedio, _
                                                .txtsldQuantidade = Me.txtsldQuantidade, _
                                                .trgMaterial = Me.trgMaterial, _
                                                .sbbButtonBar = Me.sbbButtonBar, _
                                                .lbldaMaterial = Me.lbldaMaterial, _
                                                .txtnrRequisicaoEntregue = Me.txtnrRequisicaoEntregue, _
                                                .lblDsUnidade = Me.lblDsUnidade, _
                                                .picResto = Me.picResto, _
                                                .chkCarregaItens = Me.chkCarregaItens, _
                                                .chkClasse = Me.chkClasse, _
                                                .chkLocal = Me.chkLocal, _
                                                .chkOrdena = Me.chkOrdena, _
                                                .Label11 = Me.Label11, _
                                                .chkZerarSaldoRemanescente = Me.chkZerarSaldoRemanescente, _
                                                .ocxButtonInfo = Me.ocxButtonInfo, _
                                                .lbldsAlmoxarifado = Me.lbldsAlmoxarifado, _
                                                .lblDsObservacao = Me.lblDsObservacao, _
                                                .lblDsOrgaoReq = Me.lblDsOrgaoReq}

    End Function

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Me.Controlador.mskcdAlmoxarifado_ButtonClick()

    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Me.Controlador.mskCdMaterial_ButtonClick()

    End Sub

    ''' <summary>
    ''' The event name string is passed on unchanged, and the controller decides what each name
    ''' means.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Me.Controlador.sbbButtonBar_OutrosEventos(parEvento)

    End Sub

    ''' <summary>
    ''' The row index arrives exactly as the grid raised it, with no range check here.
    ''' </summary>
    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
        Me.Controlador.trgMaterial_RowDelete(Row)

    End Sub

    Private Sub txtnrRecibo_ButtonClick() Handles txtnrRecibo.ButtonClick
        Me.Controlador.txtnrRecibo_ButtonClick()

    End Sub

    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
        Me.Controlador.txtnrRequisicao_ButtonClick()

    End Sub

#Region "Eventos da Sub Button Bar."

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Me.Controlador.sbbButtonBar_Grava()

    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Me.Controlador.sbbButtonBar_Imprime()

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()

    End Sub

#End Region

#End Region

#Region "Eventos do Form."

    ''' <summary>
    ''' Form_Load, Form_Paint and Form_Unload carry no Handles clause in this class, so they run
    ''' only when something calls them by name.
    ''' </summary>
    Private Sub Form_Load()
        Me.Controlador.Form_Load()

    End Sub

    Private Sub Form_Paint()
        Me.Controlador.Form_Paint()

    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so a value the controller writes into it travels back to whoever raised the
    ''' unload.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Me.Controlador.Form_Unload(Cancel)

    End Sub

#End Region

#Region "Eventos dos Componentes."

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Me.Controlador.mskcdAlmoxarifado_Leave()

    End Sub

    Private Sub mskcdMaterial_Enter() Handles mskcdMaterial.Enter
        Me.Controlador.mskcdMaterial_Enter()

    End Sub

    ''' <summary>
    ''' KeyAscii is passed ByRef, so the controller can replace the key value the caller sees after
    ''' this handler returns.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Me.Controlador.mskcdMaterial_KeyPress(KeyAscii)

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

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Me.Controlador.mskdtMovimento_Leave()

    End Sub

    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        Me.Controlador.trgMaterial_DblClick()

    End Sub

    ''' <summary>
    ''' KeyCode and Shift are ByRef, so changes the controller makes to them reach the grid's
    ''' caller.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Me.Controlador.trgMaterial_KeyDown(KeyCode, Shift)

    End Sub

    Private Sub txtnrRecibo_Leave() Handles txtnrRecibo.Leave
        Me.Controlador.txtnrRecibo_Leave()

    End Sub

    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Me.Controlador.txtnrRequisicao_Leave()

    End Sub

    Private Sub txtnrRequisicaoEntregue_ButtonClick() Handles txtnrRequisicaoEntregue.ButtonClick
        Me.Controlador.txtnrRequisicaoEntregue_ButtonClick()

    End Sub

    Private Sub txtqtdeFornecida_Leave() Handles txtqtdeFornecida.Leave
        Me.Controlador.txtqtdeFornecida_Leave()

    End Sub

    Private Sub chkZerarSaldoRemanescente_Leave() Handles chkZerarSaldoRemanescente.Leave
        Me.Controlador.chkZerarSaldoRemanescente_Leave()

    End Sub

    ''' <summary>
    ''' Like the other handlers, this adds no checks of its own, so any change to the button's
    ''' behaviour belongs in the controller.
    ''' </summary>
    Private Sub ocxButtonInfo_Click() Handles ocxButtonInfo.Click
        Me.Controlador.ocxButtonInfo_Click()
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()

        Me.ObjectIsInitializing = False

    End Sub

End Class
