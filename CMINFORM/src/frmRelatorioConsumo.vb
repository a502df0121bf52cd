''' <summary>
''' Windows form for the consumption report, holding no report logic of its own: every event it
''' handles is forwarded to a clrRelatorioConsumo controller. The controller is created lazily on
''' first access to Controlador and is given Me plus direct references to the form's input controls,
''' option buttons, check boxes, frames and button bar. After that, the form and the controller
''' share the same control objects, so whatever the controller reads or changes is what the user
''' sees. Event handlers only delegate, so behaviour changes belong in the controller.
''' </summary>
Friend Class frmRelatorioConsumo

    Implements SULibrary.ISUFormControlado(Of clrRelatorioConsumo)

#Region "#DE01 - Instanciação do Controlador de Negócio"
    ''' <summary>
    ''' Caches the single controller instance; stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrRelatorioConsumo

    Public ReadOnly Property Controlador() As clrRelatorioConsumo Implements SULibrary.ISUFormControlado(Of clrRelatorioConsumo).Controlador
        Get
            ' Lazy creation means the first forwarded event builds the controller, and every later
            ' event reuses this same instance and its control references.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Returns a new controller on each call and does not store it. Calling this directly instead
    ''' of reading Controlador gives a second, uncached controller that the event handlers will not
    ''' use. Any control the controller needs must be added to this initializer.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioConsumo Implements SULibrary.ISUFormControlado(Of clrRelatorioConsumo).CriaAssociaControlador
        ' In a With object initializer, the properties are assigned only after the constructor has
        ' finished. So the constructor can reach the form through Me, but these control properties
        ' are still unset while it runs.
        Return New clrRelatorioConsumo(Me) With {
            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
            .mskUnidadeGestora = Me.mskUnidadeGestora,
            .mskcdClasseReduzido = Me.mskcdClasseReduzido,
            .mskcdLocalReduzido = Me.mskcdLocalReduzido,
            .mskdtInicial = Me.mskdtInicial,
            .mskcdMaterial = Me.mskcdMaterial,
            .sbbButtonBar = Me.sbbButtonBar,
            .mskdtFinal = Me.mskdtFinal,
            .lbldsLocal = Me.lbldsLocal,
            .optMaterialNumerico = Me.optMaterialNumerico,
            .optAgrupaRequisitante = Me.optAgrupaRequisitante,
            .optSintetico = Me.optSintetico,
            .optMaterialAlfabetico = Me.optMaterialAlfabetico,
            .optAgrupaMaterial = Me.optAgrupaMaterial,
            .optAnalitico = Me.optAnalitico,
            .Frame3D7 = Me.Frame3D7,
            .Panel3D1 = Me.Panel3D1,
            .Frame3D5 = Me.Frame3D5,
            .Frame3D6 = Me.Frame3D6,
            .Frame3D8 = Me.Frame3D8,
            .Frame3D9 = Me.Frame3D9,
            .Frame3D1 = Me.Frame3D1,
            .Frame3D10 = Me.Frame3D10,
            .chkLote = Me.chkLote,
            .optTipoValores0 = Me.optTipoValores0,
            .optTipoValores1 = Me.optTipoValores1,
            .optDescricao0 = Me.optDescricao0,
            .optDescricao1 = Me.optDescricao1,
            .optTipoRelatorio0 = Me.optTipoRelatorio0,
            .optTipoRelatorio1 = Me.optTipoRelatorio1,
            .optTipoRelatorio2 = Me.optTipoRelatorio2,
            .chkTipoProduto2 = Me.chkTipoProduto2,
            .chkTipoProduto0 = Me.chkTipoProduto0,
            .chkTipoProduto1 = Me.chkTipoProduto1
        }
    End Function

#Region "#DE11 - Encapsulamento dos Eventos de TELA"
    ''' <summary>
    ''' The Handles clause is what binds each control's event to its handler. Renaming a control
    ''' means updating its Handles clause as well as the matching initializer entry above.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Me.Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Me.Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub
    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
        Me.Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub
    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Me.Controlador.mskcdMaterial_ButtonClick()
    End Sub
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Me.Controlador.mskUnidadeGestora_ButtonClick()
    End Sub
    ''' <summary>
    ''' Enter and Leave on the unidade gestora field both go to the controller, letting it act when
    ''' focus arrives and again when it departs.
    ''' </summary>
    Private Sub mskUnidadeGestora_Enter() Handles mskUnidadeGestora.Enter
        Me.Controlador.mskUnidadeGestora_Enter()
    End Sub
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Me.Controlador.mskUnidadeGestora_Leave()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Me.Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' Load is delegated the same way, so any form setup lives in the controller's Form_Load.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Me.Controlador.Form_Load()
    End Sub
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Me.Controlador.mskcdAlmoxarifado_Leave()
    End Sub
    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Me.Controlador.mskcdClasseReduzido_Leave()
    End Sub
    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Me.Controlador.mskcdLocalReduzido_Leave()
    End Sub
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Me.Controlador.mskcdMaterial_Leave()
    End Sub
    ''' <summary>
    ''' The two date fields are checked separately on Leave; any rule that compares both dates has
    ''' to live in the controller.
    ''' </summary>
    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Me.Controlador.mskdtFinal_Leave()
    End Sub
    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Me.Controlador.mskdtInicial_Leave()
    End Sub
    ''' <summary>
    ''' The Leave handlers on option buttons run whenever focus moves away from them, not only when
    ''' their checked state changes.
    ''' </summary>
    Private Sub optAgrupaMaterial_Leave() Handles optAgrupaMaterial.Leave
        Me.Controlador.optAgrupaMaterial_Leave()
    End Sub
    Private Sub optAgrupaRequisitante_Leave() Handles optAgrupaRequisitante.Leave
        Me.Controlador.optAgrupaRequisitante_Leave()
    End Sub
    Private Sub optAnalitico_Leave() Handles optAnalitico.Leave
        Me.Controlador.optAnalitico_Leave()
    End Sub
    Private Sub optMaterialAlfabetico_Leave() Handles optMaterialAlfabetico.Leave
        Me.Controlador.optMaterialAlfabetico_Leave()
    End Sub
    Private Sub optMaterialNumerico_Leave() Handles optMaterialNumerico.Leave
        Me.Controlador.optMaterialNumerico_Leave()
    End Sub
    Private Sub optSintetico_Leave() Handles optSintetico.Leave
        Me.Controlador.optSintetico_Leave()
    End Sub
    Private Sub optTipoRelatorio_Click(ByRef Index As Short)
        Me.Controlador.optTipoRelatorio_Click(Index)
    End Sub
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
