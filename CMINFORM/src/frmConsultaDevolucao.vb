' Acts as a thin view that hands each event it handles to a clrConsultaDevolucao controller, which
' holds the logic. The controller is created lazily on first access to Controlador. It then
' receives references to the form's input fields, grids, tab control, button bar, labels and
' option buttons, so the form and the controller work on the same control instances. The handlers
' pass no event arguments along. The two option-button Leave handlers are the exception: they pass
' the option that lost focus, so one controller method serves both.
Partial Friend Class frmConsultaDevolucao
    Implements SULibrary.ISUFormControlado(Of clrConsultaDevolucao)

    ''' <summary>
    ''' Cached controller; stays Nothing until Controlador is first read, after which the same
    ''' instance serves every later event.
    ''' </summary>
    Private glfControlador As clrConsultaDevolucao

    Public ReadOnly Property Controlador() As clrConsultaDevolucao Implements SULibrary.ISUFormControlado(Of clrConsultaDevolucao).Controlador
        Get
            ' Creation happens on first read, so the controller captures whatever control
            ' references the form holds at that moment.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Controlador = glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaDevolucao Implements SULibrary.ISUFormControlado(Of clrConsultaDevolucao).CriaAssociaControlador
        ' Passes the form to the constructor and copies control references into the controller's
        ' fields; a control added to the form is only reachable by the controller if it is also
        ' assigned here.
        Return New clrConsultaDevolucao(Me) With {
            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
            .mskdtInicio = Me.mskdtInicio,
            .mskdtFim = Me.mskdtFim,
            .trgDevolucao = Me.trgDevolucao,
            .trgItemDevolucao = Me.trgItemDevolucao,
            .trgDetalhesMaterial = Me.trgDetalhesMaterial,
            .mskUnidadeGestora = Me.mskUnidadeGestora,
            .tabDevolucoes = Me.tabDevolucoes,
            .sbbButtonBar = Me.sbbButtonBar,
            .lblDevolucao = Me.lblDevolucao,
            .lbldsMaterial = Me.lbldsMaterial,
            .optDevolucao0 = Me.optDevolucao0,
            .optDevolucao1 = Me.optDevolucao1}
    End Function

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()

    End Sub
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()

    End Sub
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()

    End Sub
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()

    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()

    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()

    End Sub
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()

    End Sub
    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()

    End Sub
    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()

    End Sub
    ''' <summary>
    ''' Both option buttons route to the same controller method, distinguished only by the control
    ''' passed in.
    ''' </summary>
    Private Sub optDevolucao_000_Leave() Handles optDevolucao0.Leave
        Controlador.optDevolucao_Leave(Me.optDevolucao0)

    End Sub
    Private Sub optDevolucao_001_Leave() Handles optDevolucao1.Leave
        Controlador.optDevolucao_Leave(Me.optDevolucao1)

    End Sub
    ''' <summary>
    ''' PreviousTab is not passed on, so the controller gets no record of which tab was active
    ''' before the click.
    ''' </summary>
    Private Sub tabDevolucoes_Click(ByRef PreviousTab As Short) Handles tabDevolucoes.Click
        Controlador.tabDevolucoes_Click()

    End Sub
    Private Sub trgDevolucao_Click() Handles trgDevolucao.Click
        Controlador.trgDevolucao_Click()

    End Sub
    Private Sub trgDevolucao_DblClick() Handles trgDevolucao.DblClick
        Controlador.trgDevolucao_DblClick()

    End Sub
    Private Sub trgItemDevolucao_Click() Handles trgItemDevolucao.Click
        Controlador.trgItemDevolucao_Click()

    End Sub
    Private Sub trgItemDevolucao_DblClick() Handles trgItemDevolucao.DblClick
        Controlador.trgItemDevolucao_DblClick()

    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()

        Me.ObjectIsInitializing = False
    End Sub

End Class
