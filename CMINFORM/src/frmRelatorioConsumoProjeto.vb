' Parameter form for a project consumption report that holds no logic of its own; each handled
' event is forwarded to one controller object. The Controlador property builds that controller on
' first use, handing it the form itself plus references to its masked inputs, option buttons,
' check boxes, labels and button bar, so the controller reads and writes those controls directly.
' Whichever event fires first triggers creation, and every later event reuses the same instance.
Partial Class frmRelatorioConsumoProjeto
    Implements SULibrary.ISUFormControlado(Of clrRelatorioConsumoProjeto)

    ''' <summary>
    ''' Cached controller; it stays Nothing until Controlador is first read, and is never replaced
    ''' afterwards.
    ''' </summary>
    Private glfControlador As clrRelatorioConsumoProjeto

    Public ReadOnly Property Controlador() As clrRelatorioConsumoProjeto Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrRelatorioConsumoProjeto).Controlador
        Get
            ' Lazy creation means handlers need no set-up step and no separate initialization
            ' call, in any order.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Calling this directly builds a new, separate controller each time; only the Controlador
    ''' property caches one.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioConsumoProjeto Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrRelatorioConsumoProjeto).CriaAssociaControlador
        ' The object initializer assigns the control references after the constructor has run, so
        ' the constructor (which receives only Me) cannot use them. They are all set before the
        ' instance is returned and cached. A control added to the form must also be added here, or
        ' the matching controller property stays unassigned.
        Return New clrRelatorioConsumoProjeto(Me) With {.mskCdClasseReduzido = mskcdClasseReduzido, .mskCdMaterial = mskcdMaterial, .mskcdProjeto = mskcdProjeto, .mskdtInicial = mskdtInicial, .mskdtFinal = mskdtFinal,
                                                        .optMaterialNumerico = optMaterialNumerico, .optMaterialAlfabetico = optMaterialAlfabetico, .optAgrupaMaterial = optAgrupaMaterial,
                                                        .optAgrupaRequisitante = optAgrupaRequisitante, .optAnalitico = optAnalitico, .optSintetico = optSintetico, .mskCdAlmoxarifado = mskCdAlmoxarifado,
                                                        .mskUnidadeGestora = mskUnidadeGestora, .sbbButtonBar = sbbButtonBar, .chkQuebraDia = chkQuebraDia, .chkImprimirSaldo = chkImprimirSaldo,
                                                        .lblDsAlmoxarifado = lblDsAlmoxarifado, .lblDsClassificacao = lbldsClassificacao, .lblDaMaterial = lbldaMaterial, .lblDsProjeto = lbldsProjeto,
                                                        .optTipoRelatorio0 = optTipoRelatorio0, .optTipoRelatorio1 = optTipoRelatorio1, .optTipoRelatorio2 = optTipoRelatorio2,
                                                        .chkTipoProduto0 = chkTipoProduto0, .chkTipoProduto1 = chkTipoProduto1, .chkTipoProduto2 = chkTipoProduto2,
                                                        .optTipoValores0 = optTipoValores0, .optTipoValores1 = optTipoValores1}
    End Function

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskCdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskcdProjeto_ButtonClick() Handles mskcdProjeto.ButtonClick
        Controlador.mskcdProjeto_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    ''' <summary>
    ''' Button bar print and clear actions are routed the same way as the field events.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Load is normally the first event to reach Controlador, so the controller is usually created
    ''' here.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift arrive ByRef and are passed on as they stand.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskCdAlmoxarifado.KeyDown
        Controlador.mskcdAlmoxarifado_KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' Focus loss on each code and date field is forwarded by the same one-line pattern below.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_Leave() Handles mskCdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskcdProjeto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskcdProjeto.KeyDown
        Controlador.mskcdProjeto_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub mskcdProjeto_Leave() Handles mskcdProjeto.Leave
        Controlador.mskcdProjeto_Leave()
    End Sub

    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    ''' <summary>
    ''' Paint can fire many times in the form's life, and each repaint calls into the controller
    ''' again.
    ''' </summary>
    Private Sub frmRelatorioConsumoProjeto_Paint() Handles Me.Paint
        Controlador.frmRelatorioConsumoProjeto_Paint()
    End Sub

    <Global.System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True

        InitializeComponent()

        ObjectIsInitializing = False

    End Sub
End Class
