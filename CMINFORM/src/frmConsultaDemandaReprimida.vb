''' <summary>
''' Forwards each handled control event of a query screen to a controller object that holds the
''' screen's logic, while the form itself does only forwarding and some layout. The Controlador
''' property creates that controller on first access through CriaAssociaControlador. It passes the
''' form to the controller's constructor and hands over references to the masked inputs, grids,
''' panels, labels, check boxes, option buttons and button bar. The controller therefore reads and
''' changes these same control instances. Every handler goes through the property, so whichever
''' event fires first builds the controller and later events reuse it. InitializeComponents sets the
''' base ObjectIsInitializing flag to True while the designer setup runs, then back to False.
''' </summary>
Friend Class frmConsultaDemandaReprimida
    Implements SULibrary.ISUFormControlado(Of clrConsultaDemandaReprimida)

    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the property is first read, then holds
    ''' the single controller; nothing in this class resets it.
    ''' </summary>
    Private _controlador As clrConsultaDemandaReprimida
    Public ReadOnly Property Controlador() As clrConsultaDemandaReprimida Implements SULibrary.ISUFormControlado(Of clrConsultaDemandaReprimida).Controlador
        Get
            ' Lazy creation. Without storing the result, each event would build a new controller
            ' and lose any state kept by the previous one.
            If _controlador Is Nothing Then _controlador = CriaAssociaControlador()
            Return _controlador
        End Get
    End Property

#Region "Events"

    ''' <summary>
    ''' Copies the control references as they are at call time. It must therefore run after
    ''' InitializeComponent has created the controls, or the controller would not see them.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaDemandaReprimida Implements SULibrary.ISUFormControlado(Of clrConsultaDemandaReprimida).CriaAssociaControlador
        ' The field is not set here; the property getter stores the result.
        Dim locControlador As New clrConsultaDemandaReprimida(Me)
        ' Each assignment gives the controller the form's own control object rather than a copy of
        ' its value, so anything the controller sets shows on screen directly.
        With locControlador
            .mskcdMaterial = Me.mskcdMaterial
            .mskdtInicio = Me.mskdtInicio
            .mskdtFim = Me.mskdtFim
            .mskcdClasseReduzido = Me.mskcdClasseReduzido
            .mskcdLocalReduzido = Me.mskcdLocalReduzido
            .trgConsumoClasse = Me.trgConsumoClasse
            .trgConsumoMaterial = Me.trgConsumoMaterial
            .picConsulta = Me.picConsulta
            .picCriterios = Me.picCriterios
            .picMaterial = Me.picMaterial
            .picClassificacao = Me.picClassificacao
            .sbbButtonBar = Me.sbbButtonBar
            .lbldsLocal = Me.lbldsLocal
            .lbldaMaterial = Me.lbldaMaterial
            .lbldsClassificacao = Me.lbldsClassificacao
            .chkTipoProduto0 = Me.chkTipoProduto0
            .chkTipoProduto1 = Me.chkTipoProduto1
            .chkTipoProduto2 = Me.chkTipoProduto2
            .optTipoValores0 = Me.optTipoValores0
            .optTipoValores1 = Me.optTipoValores1
            .optOrdemMaterial0 = Me.optOrdemMaterial0
            .optOrdemMaterial1 = Me.optOrdemMaterial1
        End With
        Return locControlador
    End Function

    ''' <summary>
    ''' Each handler reads the property rather than the field, so the controller exists before its
    ''' method is called.
    ''' </summary>
    Private Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        Controlador.chkTipoProduto0_Click()
    End Sub

    Private Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        Controlador.chkTipoProduto1_Click()
    End Sub

    Private Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        Controlador.chkTipoProduto2_Click()
    End Sub

    Private Sub optTipoValores0_Click() Handles optTipoValores0.Click
        Controlador.optTipoValores0_Click()
    End Sub

    Private Sub optTipoValores1_Click() Handles optTipoValores1.Click
        Controlador.optTipoValores1_Click()
    End Sub

    ''' <summary>
    ''' The PreviousTab argument is not forwarded, because the controller method takes no arguments.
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

    Private Sub mskcdLocalReduzido_ClickButton() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Places the query panel at fixed coordinates (60, 700) and removes the borders of the three
    ''' inner panels. This layout is set before the controller's Form_Load runs.
    ''' </summary>
    Private Sub Form_Load()
        Me.picConsulta.Left = 60
        Me.picConsulta.Top = 700

        Me.picCriterios.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picMaterial.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picClassificacao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone

        ' The first read of Controlador here builds the controller if no earlier event has done
        ' so.
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub

    Private Sub trgConsumoClasse_CellChange() Handles trgConsumoClasse.CellChange
        Controlador.trgConsumoClasse_CellChange()
    End Sub

    Private Sub trgConsumoClasse_Enter() Handles trgConsumoClasse.Enter
        Controlador.trgConsumoClasse_Enter()
    End Sub

    Private Sub trgConsumoMaterial_CellChange() Handles trgConsumoMaterial.CellChange
        Controlador.trgConsumoMaterial_CellChange()
    End Sub

    Private Sub trgConsumoMaterial_DblClick() Handles trgConsumoMaterial.DblClick
        Controlador.trgConsumoMaterial_DblClick()
    End Sub

    Private Sub trgConsumoMaterial_Enter() Handles trgConsumoMaterial.Enter
        Controlador.trgConsumoMaterial_Enter()
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
