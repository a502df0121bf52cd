' Pairs this form with a clrUsuarioOrgao controller that holds all behaviour. The form creates the
' controller on demand, hands it references to its own controls, and forwards each control event
' to the controller method of the same name. Nothing happens in the form itself beyond this
' wiring. The first event or property read that touches Controlador is what builds the controller.
Imports SUControls
Imports SULibrary

Partial Friend Class frmUsuarioOrgao
    Inherits SUForm
    Implements ISUFormControlado(Of clrUsuarioOrgao)

	<System.Diagnostics.DebuggerNonUserCode()> Public ReadOnly Property Controlador() As clrUsuarioOrgao Implements SULibrary.ISUFormControlado(Of clrUsuarioOrgao).Controlador
		Get
			' The first read builds and caches the controller, and later reads reuse that
			' instance. This means the controls are handed over only once.
			If glfControlador Is Nothing Then
				glfControlador = CriaAssociaControlador()
			End If
			Return glfControlador
		End Get
	End Property
	''' <summary>
	''' Stays Nothing until Controlador is first read. It is set only through the lazy path in
	''' Controlador.
	''' </summary>
	Private glfControlador As clrUsuarioOrgao

    Public Function CriaAssociaControlador() As clrUsuarioOrgao Implements SULibrary.ISUFormControlado(Of clrUsuarioOrgao).CriaAssociaControlador
        Dim loFormControlador As clrUsuarioOrgao
        loFormControlador = New clrUsuarioOrgao(Me)
        ' The controller gets the form's own control objects, so it reads and changes the visible
        ' controls directly.
        With loFormControlador
            'Renderiza objetos
            .mskExercicioFiscal = Me.mskExercicioFiscal
            .chkImpressaoTotal = Me.chkImpressaoTotal
            .chkConsultaTotal = Me.chkConsultaTotal
            .trgOrgaos = Me.trgOrgaos
            .sbbButtonBar = Me.sbbButtonBar
            .mskcdUsuario = Me.mskcdUsuario
            .cmdBloquearDesbloquear = Me.cmdBloquearDesbloquear
        End With
        Return loFormControlador
    End Function

    Private Sub cmdBloquearDesbloquear_Click() Handles cmdBloquearDesbloquear.Click
        Controlador.cmdBloquearDesbloquear_Click()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    Private Sub mskcdUsuario_ClickButton() Handles mskcdUsuario.ButtonClick
        Controlador.mskcdUsuario_ButtonClick()
    End Sub

    Private Sub mskcdUsuario_Leave() Handles mskcdUsuario.Leave
        Controlador.mskcdUsuario_Leave()
    End Sub

    Private Sub mskExercicioFiscal_ClickButton() Handles mskExercicioFiscal.ButtonClick
        Controlador.mskExercicioFiscal_ButtonClick()
    End Sub

    Private Sub mskExercicioFiscal_Enter() Handles mskExercicioFiscal.Enter
        Controlador.mskExercicioFiscal_Enter()
    End Sub

    Private Sub mskExercicioFiscal_Leave() Handles mskExercicioFiscal.Leave
        Controlador.mskExercicioFiscal_Leave()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' The button bar's event name is passed through unchanged, so the controller decides which
    ''' action it means.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub trgOrgaos_DblClick() Handles trgOrgaos.DblClick
        Controlador.trgOrgaos_DblClick()
    End Sub

    ''' <summary>
    ''' Public so other code can ask the controller to copy parameters without reaching the
    ''' controller itself.
    ''' </summary>
    Public Sub subCopiaParametros()
        Controlador.subCopiaParametros()
    End Sub

	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()

		'This call is required by the Windows Form Designer.
		Me.ObjectIsInitializing = True
		InitializeComponent()
		'Add any initialization after the InitializeComponent() call

		Me.ObjectIsInitializing = False
	End Sub

End Class
