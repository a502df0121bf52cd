' Acts as a thin view: the form keeps no logic of its own and forwards each event it handles
' (Load, Enter, Leave, ButtonClick, Imprime, Limpa) to the controller method of the same name. The
' controller is built lazily on the first read of Controlador. Construction receives the form
' itself and then references to the form's own controls, so the controller works on the same live
' controls the user sees. Every handler goes through the property, so whichever event fires first
' creates the controller, and later events reuse that same instance and any state it holds.
Imports Torravo.Comum.Controles

Partial Friend Class frmRelatorioVencimentoMaterial
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelatorioVencimentoMaterial)

    ''' <summary>
    ''' Cached controller; it stays Nothing until Controlador is first read and is reused on every
    ''' read after that.
    ''' </summary>
    Private glfControlador As clrRelatorioVencimentoMaterial

    '-------------------------------------------------------------------------------------
    Public ReadOnly Property Controlador() As clrRelatorioVencimentoMaterial _
     Implements SULibrary.ISUFormControlado(Of clrRelatorioVencimentoMaterial).Controlador
        Get
            ' The first read creates and stores the controller, and later reads return that same
            ' object, so state the controller keeps carries over from one event to the next.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    '-------------------------------------------------------------------------------------
    Public Function CriaAssociaControlador() As clrRelatorioVencimentoMaterial _
     Implements SULibrary.ISUFormControlado(Of clrRelatorioVencimentoMaterial).CriaAssociaControlador
        ' The controller gets the form, then the assignments below hand it the form's controls;
        ' these controls must already exist when this runs, or the controller would store Nothing
        ' for them.
        Dim locControlador As New clrRelatorioVencimentoMaterial(Me)

        locControlador.chkinVencido = chkinVencido
        locControlador.mskdtInicial = mskdtInicial
        locControlador.mskdtFinal = mskdtFinal
        locControlador.chkSaldoZero = chkSaldoZero
        locControlador.mskcdAlmoxarifado = mskcdAlmoxarifado
        locControlador.mskUnidadeGestora = mskUnidadeGestora
        locControlador.mskcdClasseReduzido = mskcdClasseReduzido
        locControlador.sbbButtonBar = sbbButtonBar
        locControlador.chkBloqueado = chkBloqueado
        locControlador.optAlmoxarifadoNumerico = optAlmoxarifadoNumerico
        locControlador.optAlmoxarifadoAlfabetico = optAlmoxarifadoAlfabetico
        locControlador.optMaterialAlfabetico = optMaterialAlfabetico
        locControlador.lbldsClassificacao = lbldsClassificacao
        locControlador.optMaterialData = optMaterialData

        ' Only Controlador caches the result; calling this function directly again would build a
        ' second controller that the form does not keep or use.
        Return locControlador
    End Function
    '-------------------------------------------------------------------------------------
    Private Sub chkinVencido_Leave() Handles chkinVencido.Leave
        ' Like every handler below, this only forwards to the controller; reading Controlador here
        ' creates the controller if no earlier event has done so.
        Controlador.chkinVencido_Leave()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        ' The print request from the button bar is passed on unchanged, and the controller decides
        ' what happens.
        Controlador.sbbButtonBar_Imprime()
    End Sub
    '-------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        ' Clearing is also left entirely to the controller, which holds references to all the
        ' fields it may reset.
        Controlador.sbbButtonBar_Limpa()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub Form_Load() Handles MyBase.Load
        ' Load uses the same property as every other handler, so the controller and its control
        ' references exist before its Form_Load runs.
        Controlador.Form_Load()
    End Sub

    '-------------------------------------------------------------------------------------

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub mskdtFinal_Enter() Handles mskdtFinal.Enter
        ' Both Enter and Leave of each date field are forwarded, so the controller is told when
        ' focus arrives at a date field and when it leaves.
        Controlador.mskdtFinal_Enter()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub mskdtInicial_Enter() Handles mskdtInicial.Enter
        Controlador.mskdtInicial_Enter()
    End Sub

    '-------------------------------------------------------------------------------------
    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    '-------------------------------------------------------------------------------------
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
