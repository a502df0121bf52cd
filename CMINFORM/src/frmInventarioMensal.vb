' Holds no logic of its own: it lazily builds a clrInventarioMensal controller, hands it
' references to the form and its input controls, and forwards each control and button-bar event to
' the controller method of the same name. The controller is created on first access to
' Controlador, so every forwarded event reaches one shared instance and its state. Form_Load,
' Form_Paint and Form_Unload carry no Handles clause here, so they forward only when something
' calls them.
Partial Class frmInventarioMensal
    Implements SULibrary.ISUFormControlado(Of clrInventarioMensal)

    ''' <summary>
    ''' Backing field for Controlador; stays Nothing until the first read of that property.
    ''' </summary>
    Private glfControlador As clrInventarioMensal

    Public ReadOnly Property Controlador() As clrInventarioMensal Implements SULibrary.ISUFormControlado(Of CM.clrInventarioMensal).Controlador
        Get
            ' Lazy creation: whichever event or call touches Controlador first builds the
            ' controller, so no handler depends on the order in which events arrive.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' The object initializer assigns the control references only after the constructor has
    ''' returned, so the constructor receives the form but none of these controls yet.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrInventarioMensal Implements SULibrary.ISUFormControlado(Of clrInventarioMensal).CriaAssociaControlador
        ' Any control the controller must read or change has to be assigned here, or its property
        ' on the controller stays unset.
        Return New clrInventarioMensal(Me) With {
            .mskDataReferencia = Me.mskDataReferencia,
            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
            .mskcdClasseReduzido = Me.mskcdClasseReduzido,
            .mskcdMaterial = Me.mskcdMaterial,
            .chkSaldoZero = Me.chkSaldoZero,
            .chkLocalFisico = Me.chkLocalFisico,
            .optAlmoxarifadoAlfabetico = Me.optAlmoxarifadoAlfabetico,
            .optAlmoxarifadoNumerico = Me.optAlmoxarifadoNumerico,
            .optMaterialNumerico = Me.optMaterialNumerico,
            .optMaterialAlfabetico = Me.optMaterialAlfabetico,
            .chkClasse = Me.chkClasse,
            .mskUnidadeGestora = Me.mskUnidadeGestora,
            .sbbButtonBar = Me.sbbButtonBar,
            .mskdtMovimento = Me.mskdtMovimento,
            .chkLotePorLocal = Me.chkLotePorLocal,
            .lbldsAlmoxarifado = Me.lbldsAlmoxarifado,
            .lbldsClassificacao = Me.lbldsClassificacao,
            .lbldaMaterial = Me.lbldaMaterial,
            .optDescricaoMaterial0 = Me.optDescricaoMaterial0,
            .optDescricaoMaterial1 = Me.optDescricaoMaterial1}
    End Function

    ''' <summary>
    ''' Each handler below only forwards its event; the first one to fire also creates the
    ''' controller through Controlador.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub
    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub
    Private Sub mskUnidadeGestora_Enter() Handles mskUnidadeGestora.Enter
        Controlador.mskUnidadeGestora_Enter()
    End Sub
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
    ''' Forwards only when called, since no Handles clause ties it to an event.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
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
    Private Sub mskDataReferencia_Leave() Handles mskDataReferencia.Leave
        Controlador.mskDataReferencia_Leave()
    End Sub
    Private Sub mskdtMovimento_Enter() Handles mskdtMovimento.Enter
        Controlador.mskdtMovimento_Enter()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub
End Class
