' Forwards each user action on the transfer query screen to a controller object, which does the
' actual work. The form hands that controller references to its input boxes, tabs, grids and
' button bar, so the controller can read and update them directly. The controller is created and
' linked the first time any handler needs it. The query and grid-click handlers show an hourglass
' cursor while the controller call runs.
Imports SULibrary
Imports Torravo.CM.clrConsultaTransferencia

Partial Class frmConsultaTransferencia
    Implements ISUFormControlado(Of clrConsultaTransferencia)

    ''' <summary>
    ''' Stays Nothing until the Controlador property is first read; no other shown code assigns it.
    ''' </summary>
    Private glfControlador As clrConsultaTransferencia

    Public ReadOnly Property Controlador() As clrConsultaTransferencia Implements ISUFormControlado(Of clrConsultaTransferencia).Controlador
        Get
            ' Lazy creation means whichever handler fires first builds and links the controller,
            ' and later calls reuse that same instance.
            If glfControlador Is Nothing Then
                glfControlador = Me.CriaAssociaControlador()
            End If
            Controlador = Me.glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaTransferencia Implements ISUFormControlado(Of clrConsultaTransferencia).CriaAssociaControlador
        ' The object initializer assigns these control fields after the constructor has run, so
        ' the constructor itself sees none of them. Only the form reference passed as an argument
        ' is available to it.
        Return New clrConsultaTransferencia(Me) With {.mskUnidadeGestora = Me.mskUnidadeGestora, .picConsulta = Me.picConsulta, .picTransferencia = Me.picTransferencia,
            .picVencimento = Me.picVencimento, .picItemTransferencia = Me.picItemTransferencia, .trgTransferencia = Me.trgTransferencia,
            .lblTransferencia = Me.lblTransferencia, .trgItemTransferencia = Me.trgItemTransferencia, .lbldsMaterial = Me.lbldsMaterial, .trgDetalhesMaterial = Me.trgDetalhesMaterial,
            .sbbButtonBar = Me.sbbButtonBar, .mskdtInicio = Me.mskdtInicio, .mskdtFim = Me.mskdtFim, .mskcdAlmoxarifadoOrigem = Me.mskcdAlmoxarifadoOrigem, .mskcdAlmoxarifadoDestino = Me.mskcdAlmoxarifadoDestino}
    End Function

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick

        Controlador.mskUnidadeGestora_ButtonClick()

    End Sub
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave

        Controlador.mskUnidadeGestora_Leave()

    End Sub
    ''' <summary>
    ''' The ByRef PreviousTab value is neither read nor changed here.
    ''' </summary>
    Private Sub picConsulta_Click(ByRef PreviousTab As Short) Handles picConsulta.Click

        Controlador.picConsulta_Click()

    End Sub
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta

        ' The cursor is reset only after the controller call returns; if that call throws, the
        ' hourglass stays in place.
        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Controlador.sbbButtonBar_Consulta()

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault

    End Sub
    Private Sub mskcdAlmoxarifadoDestino_ClickButton() Handles mskcdAlmoxarifadoDestino.ButtonClick

        Controlador.mskcdAlmoxarifadoDestino_ButtonClick()

    End Sub
    Private Sub mskcdAlmoxarifadoOrigem_ClickButton() Handles mskcdAlmoxarifadoOrigem.ButtonClick

        Controlador.mskcdAlmoxarifadoOrigem_ButtonClick()

    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Controlador.sbbButtonBar_Limpa()

    End Sub
    ''' <summary>
    ''' Load and Paint have no Handles clause, so this declaration alone does not bind them to form
    ''' events.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    Private Sub mskcdAlmoxarifadoDestino_Leave() Handles mskcdAlmoxarifadoDestino.Leave
        Controlador.mskcdAlmoxarifadoDestino_Leave()
    End Sub
    Private Sub mskcdAlmoxarifadoOrigem_Leave() Handles mskcdAlmoxarifadoOrigem.Leave
        Controlador.mskcdAlmoxarifadoOrigem_Leave()
    End Sub
    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub
    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub
    Private Sub trgItemTransferencia_Click() Handles trgItemTransferencia.Click
        ' The hourglass is set here, as for the query, while the controller loads the selected
        ' row.
        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Controlador.trgItemTransferencia_Click()

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub
    Private Sub trgItemTransferencia_DblClick() Handles trgItemTransferencia.DblClick
        Controlador.trgItemTransferencia_DblClick()
    End Sub
    Private Sub trgTransferencia_Click() Handles trgTransferencia.Click
        Me.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Controlador.trgTransferencia_Click()

        Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False

    End Sub
End Class
