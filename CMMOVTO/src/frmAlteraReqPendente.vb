' Acts as a thin view for editing pending requisitions, with all behavior held in a controller
' object and the form only supplying controls and forwarding events. The controller is built on
' first access of Controlador. It receives the form itself plus references to its input masks,
' labels, grids, tab and buttons, and is then cached for the life of the form. Each event handler
' calls the controller method with the matching name, so the first event raised, normally Load, is
' what creates and wires the controller. Component initialization raises the base
' ObjectIsInitializing flag only while InitializeComponent runs.
Partial Friend Class frmAlteraReqPendente
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrAlteraReqPendente)

    ''' <summary>
    ''' Cached controller. It stays Nothing until Controlador is first read, then holds the one
    ''' instance that all handlers share.
    ''' </summary>
    Private glfControlador As Torravo.CM.clrAlteraReqPendente

    Public ReadOnly Property Controlador() As Torravo.CM.clrAlteraReqPendente Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrAlteraReqPendente).Controlador
        Get
            ' The control references are assigned inside CriaAssociaControlador before it returns,
            ' so the controller already has every control before any forwarded event reaches it.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Calling this directly builds a further controller that is not stored in glfControlador; only
    ''' the Controlador property caches its result.
    ''' </summary>
    Public Function CriaAssociaControlador() As Torravo.CM.clrAlteraReqPendente Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrAlteraReqPendente).CriaAssociaControlador
        CriaAssociaControlador = New Torravo.CM.clrAlteraReqPendente(Me)
        ' Gives the controller the form's own control instances, so changes it makes to them
        ' appear on screen. A control left out of this block stays unset in the controller.
        With CriaAssociaControlador
            .sbbButtonBar = sbbButtonBar
            .mskcdAlmoxarifado = mskcdAlmoxarifado
            .mskdtMovtoIni = mskdtMovtoIni
            .mskdtMovtoFim = mskdtMovtoFim
            .mskdtEmissaoIni = mskdtEmissaoIni
            .mskdtEmissaoFim = mskdtEmissaoFim
            .mskcdMaterial = mskcdMaterial
            .lbldsMaterial = lbldsMaterial
            .mskcdOrgao = mskcdOrgao
            .mskcdProjeto = mskcdProjeto
            .chkRequisicao0 = chkRequisicao0
            .chkRequisicao1 = chkRequisicao1
            .lblAlmoxarifado = lblAlmoxarifado
            .lblAlmoxarifadoReq = lblAlmoxarifadoReq
            .lblRequisicao = lblRequisicao
            .lblRequisitante = lblRequisitante
            .trgRequisicoesSelecionadas = trgRequisicoesSelecionadas
            .trgItensRequisicao = trgItensRequisicao
            .cmdGrava = cmdGrava
            .tabPrincipal = tabPrincipal
        End With
    End Function

#Region "Membros Gerados"
    ''' <summary>
    ''' Each handler below only forwards its event. Whichever one runs first also creates the
    ''' controller through Controlador.
    ''' </summary>
    Private Sub cmdGrava_Click() Handles cmdGrava.Click
        Controlador.cmdGrava_Click()
    End Sub

    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    ''' <summary>
    ''' KeyAscii is passed on by reference, so a value the controller writes into it reaches the
    ''' caller of this handler.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick
        Controlador.mskcdOrgao_ButtonClick()
    End Sub

    Private Sub mskcdOrgao_Enter() Handles mskcdOrgao.Enter
        Controlador.mskcdOrgao_Enter()
    End Sub

    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        Controlador.mskcdOrgao_Leave()
    End Sub

    Private Sub mskcdProjeto_ClickButton() Handles mskcdProjeto.ButtonClick
        Controlador.mskcdProjeto_ButtonClick()
    End Sub

    Private Sub mskcdProjeto_Leave() Handles mskcdProjeto.Leave
        Controlador.mskcdProjeto_Leave()
    End Sub

    Private Sub mskdtEmissaoFim_Enter() Handles mskdtEmissaoFim.Enter
        Controlador.mskdtEmissaoFim_Enter()
    End Sub

    Private Sub mskdtEmissaoFim_Leave() Handles mskdtEmissaoFim.Leave
        Controlador.mskdtEmissaoFim_Leave()
    End Sub

    Private Sub mskdtEmissaoIni_Leave() Handles mskdtEmissaoIni.Leave
        Controlador.mskdtEmissaoIni_Leave()
    End Sub

    Private Sub mskdtMovtoFim_Enter() Handles mskdtMovtoFim.Enter
        Controlador.mskdtMovtoFim_Enter()
    End Sub

    Private Sub mskdtMovtoFim_Leave() Handles mskdtMovtoFim.Leave
        Controlador.mskdtMovtoFim_Leave()
    End Sub

    Private Sub mskdtMovtoIni_Leave() Handles mskdtMovtoIni.Leave
        Controlador.mskdtMovtoIni_Leave()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub tabPrincipal_Click() Handles tabPrincipal.Click
        Controlador.tabPrincipal_Click()
    End Sub

    Private Sub trgRequisicoesSelecionadas_Click() Handles trgRequisicoesSelecionadas.Click
        Controlador.trgRequisicoesSelecionadas_Click()
    End Sub

    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
