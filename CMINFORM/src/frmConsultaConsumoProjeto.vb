Partial Friend Class frmConsultaConsumoProjeto
    Implements SULibrary.ISUFormControlado(Of clrConsultaConsumoProjeto)

    ''' <summary>
    ''' Stays Nothing until the Controlador property is first read.
    ''' </summary>
    Private _Controlador As Torravo.CM.clrConsultaConsumoProjeto

    Public ReadOnly Property Controlador As clrConsultaConsumoProjeto Implements SULibrary.ISUFormControlado(Of clrConsultaConsumoProjeto).Controlador
        Get
            ' The controller is built on first use by whichever handler reaches it first, then
            ' kept; _Controlador is never reset here.
            If _Controlador Is Nothing Then
                _Controlador = CriaAssociaControlador()
            End If
            Return _Controlador
        End Get
    End Property

    ''' <summary>
    ''' These handlers only forward to the controller. The form holds no state of its own beyond the
    ''' layout set in Form_Load.
    ''' </summary>
    Private Sub optTipoValores0_Click() Handles optTipoValores0.Click
        ' Going through the Controlador property rather than the _Controlador field means the
        ' controller is created even when this click is the first event that needs it.
        Call Controlador.optTipoValores0_Click()
    End Sub

    Private Sub optTipoValores1_Click() Handles optTipoValores1.Click
        Call Controlador.optTipoValores1_Click()
    End Sub

    Private Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        Call Controlador.chkTipoProduto0_Click()
    End Sub

    Private Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        Call Controlador.chkTipoProduto1_Click()
    End Sub

    Private Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        Call Controlador.chkTipoProduto2_Click()
    End Sub

    ''' <summary>
    ''' PreviousTab arrives by reference but is not passed on, because the controller's handler
    ''' takes no arguments. Nothing here changes it, so the caller sees it unchanged.
    ''' </summary>
    Private Sub picConsulta_Click(ByRef PreviousTab As Short) Handles picConsulta.Click
        Call Controlador.picConsulta_Click()
    End Sub

    ''' <summary>
    ''' The single button bar raises separate Consulta and Limpa events. This form handles each one
    ''' in its own method and sends it to the matching controller method.
    ''' </summary>
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Call Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Call Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Call Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskcdProjeto_ButtonClick() Handles mskcdProjeto.ButtonClick
        Call Controlador.mskcdProjeto_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Call Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        ' Moves the tab control away from its designer position and removes the single borders the
        ' designer gives the three panels. This happens before the controller's own load logic
        ' runs.
        picConsulta.Left = 60
        ' Both coordinates are fixed literals, so whatever position the designer gives picConsulta
        ' is overwritten on every load.
        picConsulta.Top = 700

        ' All three panels get the same border style, so none keeps a visible frame after loading.
        picCriterios.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        picMaterial.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        picClassificacao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone

        ' If no earlier handler has read Controlador, this call creates it. Either way, the
        ' controller's load logic sees the position and borders already set above.
        Call Controlador.Form_Load()

    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Call Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Call Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskcdProjeto_Leave() Handles mskcdProjeto.Leave
        Call Controlador.mskcdProjeto_Leave()
    End Sub

    ''' <summary>
    ''' The start-date and end-date fields each send their Leave event to a separate controller
    ''' method. The form does not compare the two dates itself.
    ''' </summary>
    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Call Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Call Controlador.MskDtInicio_Leave()
    End Sub

    Private Sub trgProjetoClasse_CellChange() Handles trgProjetoClasse.CellChange
        Call Controlador.trgProjetoClasse_CellChange()
    End Sub

    Private Sub trgProjetoClasse_Enter() Handles trgProjetoClasse.Enter
        Call Controlador.trgProjetoClasse_Enter()
    End Sub

    Private Sub trgProjetoMaterial_CellChange() Handles trgProjetoMaterial.CellChange
        Call Controlador.trgProjetoMaterial_CellChange()
    End Sub

    Private Sub trgProjetoMaterial_DblClick() Handles trgProjetoMaterial.DblClick
        Call Controlador.trgProjetoMaterial_DblClick()
    End Sub

    Private Sub trgProjetoMaterial_Enter() Handles trgProjetoMaterial.Enter
        Call Controlador.trgProjetoMaterial_Enter()
    End Sub

    ''' <summary>
    ''' This is public through the interface, so anyone can call it. Each call builds a new,
    ''' separately wired controller. Only the one created inside the Controlador getter is kept in
    ''' _Controlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaConsumoProjeto Implements SULibrary.ISUFormControlado(Of clrConsultaConsumoProjeto).CriaAssociaControlador
        ' The form passes itself to the constructor. The control fields below are assigned only
        ' after the constructor returns, so during construction this method has not yet set them.
        Dim locControlador As New clrConsultaConsumoProjeto(Me)

        ' Each field gets the control reference as it is now, so this must run after the designer
        ' has created the controls. A control that is still Nothing here stays Nothing in the
        ' controller.
        locControlador.mskcdProjeto = Me.mskcdProjeto
        locControlador.mskcdMaterial = Me.mskcdMaterial
        locControlador.mskdtInicio = Me.mskdtInicio
        locControlador.mskdtFim = Me.mskdtFim
        locControlador.mskcdClasseReduzido = Me.mskcdClasseReduzido
        locControlador.trgProjetoMaterial = Me.trgProjetoMaterial
        locControlador.trgProjetoClasse = Me.trgProjetoClasse
        locControlador.picConsulta = Me.picConsulta
        locControlador.picCriterios = Me.picCriterios
        locControlador.picMaterial = Me.picMaterial
        locControlador.picClassificacao = Me.picClassificacao
        locControlador.sbbButtonBar = Me.sbbButtonBar
        locControlador.lbldsProjeto = Me.lbldsProjeto
        locControlador.lbldaMaterial = Me.lbldaMaterial
        locControlador.lbldsClassificacao = Me.lbldsClassificacao
        locControlador.chkTipoProduto0 = Me.chkTipoProduto0
        locControlador.chkTipoProduto1 = Me.chkTipoProduto1
        locControlador.chkTipoProduto2 = Me.chkTipoProduto2
        locControlador.optTipoValores0 = Me.optTipoValores0
        locControlador.optTipoValores1 = Me.optTipoValores1
        ' No handler in this form forwards events from the two optOrdemMaterial options. They are
        ' handed over so the controller holds references to them along with the other controls.
        locControlador.optOrdemMaterial0 = Me.optOrdemMaterial0
        locControlador.optOrdemMaterial1 = Me.optOrdemMaterial1

        ' The returned instance is not stored here. Keeping it is left to the caller, which is the
        ' Controlador getter in this form.
        Return locControlador
    End Function

    Private Sub Form_Paint() Handles MyBase.Paint
        ' This is forwarded on every repaint. If Paint fires before any other handler reads
        ' Controlador, this call is the one that creates the controller.
        Call Controlador.Form_Paint()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

End Class
