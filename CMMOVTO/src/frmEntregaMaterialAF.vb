' Serves as a thin view for recording a material delivery (header, material grid, fuel tank): each
' event handler forwards straight to an instance of clrEntregaMaterialAF, which holds references
' to this form's controls and does the work. The controller is built lazily on first read of
' Controlador by CriaAssociaControlador, which also hands it the controls. Because every handler
' reads Controlador, whichever event fires first creates the controller. InitializeComponents sets
' the base ObjectIsInitializing flag around the designer setup.
Imports SUControls
Imports SULibrary
Partial Friend Class frmEntregaMaterialAF
    Implements ISUFormControlado(Of clrEntregaMaterialAF)

    ' --------------------------------------------------------------------------
    ' Controlador
    ' --------------------------------------------------------------------------
    Private glfControlador As clrEntregaMaterialAF

    ''' <summary>
    ''' Lazily created controller shared by all handlers; a controller assigned through the setter
    ''' before the first read is used as is, and no wiring from CriaAssociaControlador is applied to
    ''' it.
    ''' </summary>
    Public Property Controlador As clrEntregaMaterialAF Implements ISUFormControlado(Of clrEntregaMaterialAF).Controlador
        Get
            ' The controller is built only once, on the first read; later reads return the same
            ' instance, so state kept by the controller persists across events.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
        Set(ByVal value As clrEntregaMaterialAF)
            ' Setting Nothing makes the next read build and wire a fresh controller.
            glfControlador = value
        End Set
    End Property
    ' --------------------------------------------------------------------------
    ''' <summary>
    ''' Cria o controlador associado ao formulário
    ''' </summary>
    Public Function CriaAssociaControlador() As clrEntregaMaterialAF Implements SULibrary.ISUFormControlado(Of clrEntregaMaterialAF).CriaAssociaControlador
        ' Cria controlador para efetuar alterações
        Dim clrControlador As New clrEntregaMaterialAF(Me)

        ' Associa campos da tela com campos do controlador
        With clrControlador

            ' Cabeçalho da Entrega de Material para AF
            .mskcdAlmoxarifado = mskcdAlmoxarifado
            ' Only references to the controls are copied, so the controller reads and writes the
            ' live screen values directly.
            .mskdtMovimento = mskdtMovimento
            .txtnrRequisicao = txtnrRequisicao
            .mskdtRequisicao = mskdtRequisicao
            .txtnrRecibo = txtnrRecibo
            .mskdtEmissao = mskdtEmissao

            ' Material
            .mskcdMaterial = mskcdMaterial
            .txtqtdeFornecida = txtqtdeFornecida
            .txtqtdeEntregar = txtqtdeEntregar
            .txtsldQuantidade = txtsldQuantidade
            .txtvlCustoMedio = txtvlCustoMedio
            ' The grid is handed over too, so grid events forwarded below act on the same grid the
            ' controller fills.
            .trgMaterial = trgMaterial
            .mskCdTanqueCombustivel = mskCdTanqueCombustivel
            .lbldaMaterial = lbldaMaterial
            .lblDsTanqueCombustivel = lblDsTanqueCombustivel

            ' Botões e outros controles
            .sbbButtonBar = sbbButtonBar
            ' The button bar and checkbox are passed so the controller can read and change their
            ' state, as well as receive their events.
            .chkCarregaItens = chkCarregaItens

            ' Label
            .lbldsAlmoxarifado = lbldsAlmoxarifado

            .picResto = picResto
        End With
        ' The new controller is returned rather than stored here; the Controlador getter stores
        ' it.
        Return clrControlador
    End Function ' CriaAssociaControlador
    ' --------------------------------------------------------------------------
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    ''' <summary>
    ''' KeyAscii is passed ByRef, so a value the controller sets replaces the typed key when the
    ''' event returns.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    ''' <summary>
    ''' Row is the grid row being deleted, passed through unchanged so the controller decides what
    ''' the removal does.
    ''' </summary>
    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
        Controlador.trgMaterial_RowDelete(Row)
    End Sub

    Private Sub txtnrRecibo_ButtonClick() Handles txtnrRecibo.ButtonClick
        Controlador.txtnrRecibo_ButtonClick()
    End Sub

    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
        Controlador.txtnrRequisicao_ButtonClick()
    End Sub

    ''' <summary>
    ''' Handler name differs from the controller method, but it handles the tank field's ButtonClick
    ''' event.
    ''' </summary>
    Private Sub mskCdTanqueCombustivel_ClickButton() Handles mskCdTanqueCombustivel.ButtonClick
        Controlador.mskCdTanqueCombustivel_ButtonClick()
    End Sub

    ''' <summary>
    ''' The bar reports actions beyond save, print and clear as a string, which the controller
    ''' interprets.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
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
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so the value the controller assigns is what the caller sees after the call
    ''' returns.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskCdTanqueCombustivel_Leave() Handles mskCdTanqueCombustivel.Leave
        Controlador.mskCdTanqueCombustivel_Leave()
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

    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        Controlador.trgMaterial_DblClick()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are ByRef, so changes the controller makes to them are passed back to the
    ''' grid's event.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtnrRecibo_Enter() Handles txtnrRecibo.Enter
        Controlador.txtnrRecibo_Enter()
    End Sub

    Private Sub txtnrRecibo_Leave() Handles txtnrRecibo.Leave
        Controlador.txtnrRecibo_Leave()
    End Sub

    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Controlador.txtnrRequisicao_Leave()
    End Sub

    ''' <summary>
    ''' Leaving the supplied quantity field hands control to the controller, which owns any handling
    ''' of the entered quantity.
    ''' </summary>
    Private Sub txtqtdeFornecida_Leave() Handles txtqtdeFornecida.Leave
        Controlador.txtqtdeFornecida_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
