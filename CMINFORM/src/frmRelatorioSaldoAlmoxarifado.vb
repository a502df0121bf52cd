' Acts as a thin view: every control event it handles is passed unchanged to one controller
' object, which holds the screen's logic. The controller is created on first access to Controlador
' and is handed direct references to the form's masked boxes, option buttons, check boxes and
' button bar, so it reads and changes those controls itself. All handlers share that one cached
' instance, so state the controller builds in one event is still there in the next.
Partial Friend Class frmRelatorioSaldoAlmoxarifado
    Implements SULibrary.ISUFormControlado(Of clrRelatorioSaldoAlmoxarifado)

#Region " Código do Controlador "

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the form's only cached controller.
    ''' </summary>
    Private glfControlador As clrRelatorioSaldoAlmoxarifado

    Public ReadOnly Property Controlador() As clrRelatorioSaldoAlmoxarifado Implements SULibrary.ISUFormControlado(Of clrRelatorioSaldoAlmoxarifado).Controlador
        Get
            ' Lazy creation: whichever caller comes first, Form_Load or an earlier event, builds
            ' the controller, and later reads reuse it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property


    ''' <summary>
    ''' The object initializer copies the form's control fields into the controller, so this must
    ''' run after the designer has created the controls, or the controller would receive Nothing for
    ''' them. Calling this function directly returns a fresh instance that is not stored in
    ''' glfControlador; only Controlador caches one.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioSaldoAlmoxarifado Implements SULibrary.ISUFormControlado(Of clrRelatorioSaldoAlmoxarifado).CriaAssociaControlador
        Return New clrRelatorioSaldoAlmoxarifado(Me) With {.mskcdAlmoxarifado = mskcdAlmoxarifado, _
                                                           .mskcdMaterial = mskcdMaterial, .optAlmoxarifadoAlfabetico = optAlmoxarifadoAlfabetico, _
                                                           .optAlmoxarifadoNumerico = optAlmoxarifadoNumerico, .optMaterialNumerico = optMaterialNumerico, _
                                                           .optMaterialAlfabetico = optMaterialAlfabetico, .optTipoRelatorio2 = optTipoRelatorio2, _
                                                           .optTipoRelatorio1 = optTipoRelatorio1, .optTipoRelatorio0 = optTipoRelatorio0, _
                                                           .optDescricaoMaterial0 = optDescricaoMaterial0, .optDescricaoMaterial1 = optDescricaoMaterial1, _
                                                           .chkIncluir0 = chkIncluir0, .chkIncluir1 = chkIncluir1, .chkIncluir2 = chkIncluir2, _
                                                           .mskcdClasseReduzido = mskcdClasseReduzido, .chkIncluir4 = chkIncluir4, .mskUnidadeGestora = mskUnidadeGestora, _
                                                           .msknrLote = msknrLote, .sbbButtonBar = sbbButtonBar, .chkIncluir3 = chkIncluir3, _
                                                           .chkBloqueado = chkBloqueado}
    End Function


#End Region


    ''' <summary>
    ''' Each handler below calls the controller method of the same name with no arguments and does
    ''' nothing else, so changes to behaviour belong in the controller.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub msknrLote_ButtonClick() Handles msknrLote.ButtonClick
        Controlador.msknrLote_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    ''' <summary>
    ''' Leave fires when focus moves off the box, so the controller sees the value the user finished
    ''' typing.
    ''' </summary>
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' Load also goes through Controlador, so the controller exists from here on even if no other
    ''' event has fired yet.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub msknrLote_Leave() Handles msknrLote.Leave
        Controlador.msknrLote_Leave()
    End Sub

    ''' <summary>
    ''' The include check boxes each report their click separately, and the controller reads their
    ''' checked state from its own references.
    ''' </summary>
    Private Sub chkIncluir0_Click() Handles chkIncluir0.Click
        Controlador.chkIncluir0_Click()
    End Sub

    Private Sub chkIncluir1_Click() Handles chkIncluir1.Click
        Controlador.chkIncluir1_Click()
    End Sub

    Private Sub chkIncluir2_Click() Handles chkIncluir2.Click
        Controlador.chkIncluir2_Click()
    End Sub

    Private Sub chkIncluir3_Click() Handles chkIncluir3.Click
        Controlador.chkIncluir3_Click()
    End Sub

    Private Sub chkIncluir4_Click() Handles chkIncluir4.Click
        Controlador.chkIncluir4_Click()
    End Sub

    ''' <summary>
    ''' Each report-type option button notifies the controller on its own, and the controller
    ''' decides what changes on the form for that choice.
    ''' </summary>
    Private Sub optTipoRelatorio0_Click() Handles optTipoRelatorio0.Click
        Controlador.optTipoRelatorio0_Click()
    End Sub

    Private Sub optTipoRelatorio1_Click() Handles optTipoRelatorio1.Click
        Controlador.optTipoRelatorio1_Click()
    End Sub

    Private Sub optTipoRelatorio2_Click() Handles optTipoRelatorio2.Click
        Controlador.optTipoRelatorio2_Click()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
