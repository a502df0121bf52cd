''' <summary>
''' Runs a requisition search form by passing each control event to a clrConsultaRequisicao
''' controller of the same name, so the form keeps almost no logic of its own. The controller is
''' created lazily the first time any handler reads Controlador. It receives the form plus
''' references to its search fields, grids, labels, picture boxes and check boxes, and the form and
''' controller share that state through those references. Because the references are copied at
''' creation, the first read of Controlador must come after the controls exist. Form_Load is the
''' only handler that does work itself, clearing three picture box borders before passing control to
''' the controller.
''' </summary>
Friend Class frmConsultaRequisicao
    Implements SULibrary.ISUFormControlado(Of clrConsultaRequisicao)

    ''' <summary>
    ''' Cached controller, Nothing until the first read of Controlador; every handler goes through
    ''' that property rather than this field.
    ''' </summary>
    Private glfControlador As clrConsultaRequisicao

    Public ReadOnly Property Controlador() As clrConsultaRequisicao Implements SULibrary.ISUFormControlado(Of clrConsultaRequisicao).Controlador
        Get
            ' Whichever event fires first creates the controller, and all later events reuse the
            ' same instance, so the controller's state lasts for the life of the form.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a fresh controller and does not store it in glfControlador, so calling this
    ''' directly gives an instance the event handlers never use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaRequisicao Implements SULibrary.ISUFormControlado(Of clrConsultaRequisicao).CriaAssociaControlador
        ' The With initializer sets these properties after the constructor has run, so the
        ' constructor sees only the form. Each property gets whatever control reference the form
        ' holds at this moment, and later reassignment of a form field would not reach the
        ' controller.
        Return New clrConsultaRequisicao(Me) With {.mskUnidadeGestora = Me.mskUnidadeGestora, _
                                                .picConsulta = Me.picConsulta, _
                                                .trgRequisicao = Me.trgRequisicao, _
                                                .lblnrRequisicao = Me.lblnrRequisicao, _
                                                .trgItemRequisicao = Me.trgItemRequisicao, _
                                                .lbldsMaterial = Me.lbldsMaterial, _
                                                .trgDetalhesMaterial = Me.trgDetalhesMaterial, _
                                                .sbbButtonBar = Me.sbbButtonBar, _
                                                .mskdtInicio = Me.mskdtInicio, _
                                                .mskdtFim = Me.mskdtFim, _
                                                .mskcdAlmoxarifado = Me.mskcdAlmoxarifado, _
                                                .txtnrRequisicao = Me.txtnrRequisicao, _
                                                .mskcdOrgao = Me.mskcdOrgao, _
                                                .mskcdMaterial = Me.mskcdMaterial, _
                                                .txtLote = Me.txtLote, _
                                                .lbldsAlmoxarifado = Me.lbldsAlmoxarifado, _
                                                .lbldsOrgao = Me.lbldsOrgao, _
                                                .lbldsMaterial2 = Me.lbldsMaterial2, _
                                                .picRequisicao = Me.picRequisicao, _
                                                .picItemRequisicao = Me.picItemRequisicao, _
                                                .picVencimento = Me.picVencimento, _
                                                .fraSituacao = Me.fraSituacao, _
                                                .chkTipoProduto0 = Me.chkTipoProduto0, _
                                                .chkTipoProduto1 = Me.chkTipoProduto1, _
                                                .chkTipoProduto2 = Me.chkTipoProduto2, _
                                                .chkTipoRequisicao0 = Me.chkTipoRequisicao0, _
                                                .chkTipoRequisicao1 = Me.chkTipoRequisicao1}
    End Function

    ''' <summary>
    ''' Each handler from here on forwards its event, by the same name, to the controller and does
    ''' nothing else.
    ''' </summary>
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    ''' <summary>
    ''' The PreviousTab argument is not used; the controller is told only that a click happened.
    ''' </summary>
    Private Sub picConsulta_Click(ByRef PreviousTab As Short) Handles picConsulta.Click
        Controlador.picConsulta_Click()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    ''' <summary>
    ''' The grid position, the column text and the ByRef Value are passed on unchanged, so the
    ''' tooltip text is left to the controller.
    ''' </summary>
    Private Sub trgRequisicao_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgRequisicao.FetchToolTip
        Controlador.trgRequisicao_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    Private Sub txtLote_ButtonClick() Handles txtLote.ButtonClick
        Controlador.txtLote_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub mskcdOrgao_ButtonClick() Handles mskcdOrgao.ButtonClick
        Controlador.mskcdOrgao_ButtonClick()
    End Sub

    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
        Controlador.txtnrRequisicao_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' The borders of the three picture boxes are set to none before the controller's Form_Load
    ''' runs, so any layout work it does sees them without borders.
    ''' </summary>
    Private Sub Form_Load()
        picRequisicao.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6None
        picItemRequisicao.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6None
        picVencimento.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6None

        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' Cancel is passed on ByRef, so a value set by the controller reaches this sub's caller and
    ''' can stop the unload.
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

    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        Controlador.mskcdOrgao_Leave()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub

    ''' <summary>
    ''' Single and double clicks on both grids go to separate controller methods, so a double click
    ''' also raises the single-click path first.
    ''' </summary>
    Private Sub trgItemRequisicao_Click() Handles trgItemRequisicao.Click
        Controlador.trgItemRequisicao_Click()
    End Sub

    Private Sub trgItemRequisicao_DblClick() Handles trgItemRequisicao.DblClick
        Controlador.trgItemRequisicao_DblClick()
    End Sub

    Private Sub trgRequisicao_Click() Handles trgRequisicao.Click
        Controlador.trgRequisicao_Click()
    End Sub

    Private Sub trgRequisicao_DblClick() Handles trgRequisicao.DblClick
        Controlador.trgRequisicao_DblClick()
    End Sub

    Private Sub txtLote_Leave() Handles txtLote.Leave
        Controlador.txtLote_Leave()
    End Sub

    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Controlador.txtnrRequisicao_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        ' Required for Windows Form Designer support
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub
End Class
