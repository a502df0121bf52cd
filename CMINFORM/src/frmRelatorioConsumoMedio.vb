' Presents a consumption report form whose logic lives entirely in a clrRelatorioConsumoMedio
' controller; the form only forwards events. Each handler passes its event to the controller
' method of the same name, with no arguments. The controller is created on first use and is given
' the form and references to its masked inputs, sort options and button bar, so those control
' fields must already be assigned by then. After that, every event goes to that one shared
' controller instance.
Partial Class frmRelatorioConsumoMedio
    Implements SULibrary.ISUFormControlado(Of clrRelatorioConsumoMedio)

    'Controlador
    Private glfControlador As clrRelatorioConsumoMedio
    Public ReadOnly Property Controlador As clrRelatorioConsumoMedio Implements SULibrary.ISUFormControlado(Of clrRelatorioConsumoMedio).Controlador
        Get
            ' The first read creates the controller; later reads return the same instance, so any
            ' state it keeps lasts across events.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' The control references are read when this runs, so any control that is still Nothing at that
    ''' point stays Nothing inside the controller.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioConsumoMedio Implements SULibrary.ISUFormControlado(Of clrRelatorioConsumoMedio).CriaAssociaControlador
        Return New clrRelatorioConsumoMedio(Me) With _
        { _
            .mskdtInicio = mskdtInicio, _
            .mskdtFim = mskdtFim, _
            .mskcdAlmoxarifado = mskcdAlmoxarifado, _
            .mskcdProduto = mskcdProduto, _
            .mskUnidadeGestora = mskUnidadeGestora, _
            .mskClassificacao = mskClassificacao, _
            .sbbButtonBar = sbbButtonBar, _
            .optOrdenacao0 = optOrdenacao0, _
            .optOrdenacao1 = optOrdenacao1 _
        }
    End Function

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub

    Private Sub mskClassificacao_ButtonClick() Handles mskClassificacao.ButtonClick
        Controlador.mskClassificacao_ButtonClick()
    End Sub

    Private Sub mskClassificacao_Leave() Handles mskClassificacao.Leave
        Controlador.mskClassificacao_Leave()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    ''' <summary>
    ''' Print and clear actions from the button bar go straight to the controller, which reads the
    ''' inputs it was given.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub

    ''' <summary>
    ''' The date fields forward both Enter and Leave, so the controller can act when focus arrives
    ''' and when it leaves.
    ''' </summary>
    Private Sub mskdtFim_Enter() Handles mskdtFim.Enter
        Controlador.mskdtFim_Enter()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Enter() Handles mskdtInicio.Enter
        Controlador.MskDtInicio_Enter()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub
End Class
