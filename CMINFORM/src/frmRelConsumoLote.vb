' Filters for a lot consumption report are collected on this form, and all behaviour is handed to
' a clrRelConsumoLote controller. The form keeps no logic of its own. Each control event, such as
' a field's Enter or Leave, a lookup button click, or the button bar's print and clear actions, is
' forwarded with no arguments to the matching controller method. The controller is created lazily,
' and only on first use, with references to the form and its input controls.
Imports SUControls
Imports SULibrary

Partial Friend Class frmRelConsumoLote
    Inherits SUForm
    Implements ISUFormControlado(Of clrRelConsumoLote)

    ''' <summary>
    ''' Holds the single cached controller and stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrRelConsumoLote

#Region "Formulário padrão"
    Public ReadOnly Property Controlador() As clrRelConsumoLote Implements ISUFormControlado(Of clrRelConsumoLote).Controlador
        Get
            ' Building the controller on first use means the control fields must already be set,
            ' because CriaAssociaControlador copies their current references into the controller.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelConsumoLote Implements ISUFormControlado(Of clrRelConsumoLote).CriaAssociaControlador
        ' Calling this directly builds a new, separate controller each time; only the one stored
        ' by Controlador receives the forwarded events.
        Return New clrRelConsumoLote(Me) With {.mskcdAlmoxarifado = mskcdAlmoxarifado,
                						       .mskdtInicial = mskdtInicial,
                						       .mskdtFinal = mskdtFinal,
                						       .chkinVencido = chkinVencido,
                						       .mskCdUnidadeGestora = mskCdUnidadeGestora,
                						       .msknrLote = msknrLote,
                						       .mskcdMaterial = mskcdMaterial,
                						       .sbbButtonBar = sbbButtonBar,
                						       .optMaterialNumerico = optMaterialNumerico,
                						       .optMaterialAlfaNumerico = optMaterialAlfaNumerico}
    End Function

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
#End Region

#Region "Rotinas presas a eventos"
    ''' <summary>
    ''' Every handler below only forwards to the same-named controller method, so validation and
    ''' lookup behaviour must be changed in the controller.
    ''' </summary>
    Private Sub chkinVencido_Leave() Handles chkinVencido.Leave
        Controlador.chkinVencido_Leave()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskCdUnidadeGestora_ButtonClick() Handles mskCdUnidadeGestora.ButtonClick
        Controlador.mskCdUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskCdUnidadeGestora_Leave() Handles mskCdUnidadeGestora.Leave
        Controlador.mskCdUnidadeGestora_Leave()
    End Sub

    Private Sub msknrLote_ButtonClick() Handles msknrLote.ButtonClick
        Controlador.msknrLote_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    ''' <summary>
    ''' Printing and clearing come from the custom button bar's Imprime and Limpa events rather than
    ''' from ordinary button clicks.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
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

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskdtFinal_Enter() Handles mskdtFinal.Enter
        Controlador.mskdtFinal_Enter()
    End Sub

    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Enter() Handles mskdtInicial.Enter
        Controlador.mskdtInicial_Enter()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    Private Sub msknrLote_Leave() Handles msknrLote.Leave
        Controlador.msknrLote_Leave()
    End Sub

#End Region

End Class
