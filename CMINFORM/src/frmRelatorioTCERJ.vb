' Hands every user action on this form to a single controller object of type
' Torravo.CM.clrRelatorioTCERJ and keeps no logic of its own. The controller is created on first
' use and given references to the form's input controls, option buttons and button bar. After
' that, each control event calls the controller method of the same name with no arguments. The
' controller then works directly on the shared control instances.
Imports VB = Microsoft.VisualBasic
Imports System.io
Imports System.Windows.Forms
Imports CM.Comum
Imports SULibrary
Partial Friend Class frmRelatorioTCERJ
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrRelatorioTCERJ)
    ''' <summary>
    ''' Cached controller. It stays Nothing until the Controlador property is first read, and every
    ''' handler uses that same instance afterwards.
    ''' </summary>
    Private glfControlador As Torravo.CM.clrRelatorioTCERJ
    Public ReadOnly Property Controlador() As Torravo.CM.clrRelatorioTCERJ Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrRelatorioTCERJ).Controlador
        Get
            ' Lazy creation means whichever event reads Controlador first builds the controller.
            ' Later events reuse it, so any state the controller holds lasts for the life of the
            ' form.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As Torravo.CM.clrRelatorioTCERJ Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrRelatorioTCERJ).CriaAssociaControlador
        ' The object initializer assigns these members only after the constructor returns, so the
        ' constructor cannot rely on them. Any control the controller needs must be listed here,
        ' or its member stays unassigned.
        Return New Torravo.CM.clrRelatorioTCERJ(Me) With {.mskcdAlmoxarifado = Me.mskcdAlmoxarifado, .mskUnidadeGestora = Me.mskUnidadeGestora, .mskcdClasseReduzido = Me.mskcdClasseReduzido, .OptMatConsumo = Me.OptMatConsumo, .mskcdMaterial = Me.mskcdMaterial, .mskdtFim = Me.mskdtFim, .mskdtInicial = Me.mskdtInicial, .OptMatPermanente = Me.OptMatPermanente, .sbbButtonBar = Me.sbbButtonBar, .optAlmoxarifadoNumerico = Me.optAlmoxarifadoNumerico, .optAlmoxarifadoAlfabetico = Me.optAlmoxarifadoAlfabetico, .optMaterialNumerico = Me.optMaterialNumerico, .optMaterialAlfabetico = Me.optMaterialAlfabetico, .optDescricaoMaterial0 = Me.optDescricaoMaterial0, .optDescricaoMaterial1 = Me.optDescricaoMaterial1}
    End Function
    ''' <summary>
    ''' The handlers pass no event data. The controller reads values and selections from the control
    ''' references it was given.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub
    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub
    Private Sub mskdtFim_Enter() Handles mskdtFim.Enter
        Controlador.mskdtFim_Enter()
    End Sub
    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub
    Private Sub mskdtInicial_Enter() Handles mskdtInicial.Enter
        Controlador.mskdtInicial_Enter()
    End Sub
    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub
    Private Sub OptMatConsumo_Click() Handles OptMatConsumo.Click
        Controlador.OptMatConsumo_Click()
    End Sub
    Private Sub OptMatPermanente_Click() Handles OptMatPermanente.Click
        Controlador.OptMatPermanente_Click()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' If no earlier event has read Controlador, this access creates the controller before its
    ''' Form_Load runs.
    ''' </summary>
    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub
    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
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

End Class
