' Relays each handled control event on this form, unchanged, to a clrTransferencia controller that
' holds the behaviour. The controller is created only on first access through Controlador, which
' passes it this form and references to the input fields, material grid, option buttons, button
' bar, tab and picture box. Every handler goes through Controlador, so whichever event fires first
' creates and wires the controller, and later events reuse that same instance.
Partial Class frmTransferencia
	Implements SULibrary.ISUFormControlado(Of clrTransferencia)

#Region "Controlador"
	''' <summary>
	''' Cached controller. It stays Nothing until Controlador is first read, then holds the single
	''' instance, since nothing shown resets it.
	''' </summary>
	Private glfControlador As clrTransferencia
	Public ReadOnly Property Controlador() As clrTransferencia Implements SULibrary.ISUFormControlado(Of clrTransferencia).Controlador
		Get
			' The first read builds and wires the controller here, so wiring happens only once an
			' event or caller needs it.
			If glfControlador Is Nothing Then
				glfControlador = CriaAssociaControlador()
			End If
			Return glfControlador
		End Get
	End Property
	''' <summary>
	''' Builds a new controller bound to this form and copies fifteen control references onto it. It
	''' does not cache the result, so calling it directly instead of through Controlador yields a
	''' second, separate controller.
	''' </summary>
	Public Function CriaAssociaControlador() As clrTransferencia Implements SULibrary.ISUFormControlado(Of clrTransferencia).CriaAssociaControlador
		Dim Ctl As New clrTransferencia(Me)
		' The controller works on these control objects themselves, so any control it must use has
		' to be assigned here too.
		With Me
			Ctl.mskcdAlmoxarifado = .mskcdAlmoxarifado
			Ctl.mskdtMovimento = .mskdtMovimento
			Ctl.txtnrDocumento = .txtnrDocumento
			Ctl.mskdtEmissao = .mskdtEmissao
			Ctl.mskcdAlmoxarifadoDestino = .mskcdAlmoxarifadoDestino
			Ctl.trgMaterial = .trgMaterial
			Ctl.mskSolicitacao = .mskSolicitacao
			Ctl.cmdComTransferencia = .cmdComTransferencia
			Ctl.cmdSemTransferencia = .cmdSemTransferencia
			Ctl.optImediata = .optImediata
			Ctl.sbbButtonBar = .sbbButtonBar
			Ctl.optFutura = .optFutura
			Ctl.txtObservacao = .txtObservacao
			Ctl.ocxTab = .ocxTab
			Ctl.picResto = .picResto
		End With
		Return Ctl
	End Function
#End Region

	Private Sub cmdComTransferencia_Click() Handles cmdComTransferencia.Click
		Controlador.cmdComTransferencia_ButtonClick()
	End Sub
	''' <summary>
	''' KeyCode and Shift are ByRef, so values the controller assigns to them reach the caller of
	''' this handler.
	''' </summary>
	Private Sub cmdComTransferencia_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles cmdComTransferencia.KeyDown
		Controlador.cmdComTransferencia_KeyDown(KeyCode, Shift)
	End Sub
	Private Sub cmdSemTransferencia_Click() Handles cmdSemTransferencia.Click
		Controlador.cmdSemTransferencia_ButtonClick()
	End Sub
	Private Sub cmdSemTransferencia_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles cmdSemTransferencia.KeyDown
		Controlador.cmdSemTransferencia_KeyDown(KeyCode, Shift)
	End Sub
	Private Sub cmdSemTransferencia_Leave() Handles cmdSemTransferencia.Leave
		Controlador.cmdSemTransferencia_Leave()
	End Sub
	Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
		Controlador.mskcdAlmoxarifado_ButtonClick()
	End Sub
	Private Sub mskcdAlmoxarifadoDestino_ClickButton() Handles mskcdAlmoxarifadoDestino.ButtonClick
		Controlador.mskcdAlmoxarifadoDestino_ButtonClick()
	End Sub
	Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
		Controlador.sbbButtonBar_Grava()
	End Sub
	Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
		Controlador.sbbButtonBar_Imprime()
	End Sub
	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		Controlador.sbbButtonBar_Limpa()
	End Sub
	Private Sub Form_Load()
		Controlador.Form_Load()
	End Sub
	Private Sub Form_Paint()
		Controlador.Form_Paint()
	End Sub
	''' <summary>
	''' Cancel is ByRef, so a value the controller assigns to it is seen by the caller.
	''' </summary>
	Private Sub Form_Unload(ByRef Cancel As Short)
		Controlador.Form_Unload(Cancel)
	End Sub
	Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
		Controlador.mskcdAlmoxarifado_Leave()
	End Sub
	Private Sub mskcdAlmoxarifadoDestino_Leave() Handles mskcdAlmoxarifadoDestino.Leave
		Controlador.mskcdAlmoxarifadoDestino_Leave()
	End Sub
	Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
		Controlador.mskdtEmissao_Leave()
	End Sub
	Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
		Controlador.mskdtMovimento_Leave()
	End Sub
	Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
		Controlador.sbbButtonBar_OutrosEventos(parEvento)
	End Sub
	Private Sub trgMaterial_ClickButton(ByVal column As Short) Handles trgMaterial.ButtonClickExt
		Controlador.trgMaterial_ButtonClickExt(column)
	End Sub
	Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
		Controlador.trgMaterial_RowDelete(Row)
	End Sub
	''' <summary>
	''' Value is ByRef, so any text the controller assigns to it for this row and column returns to
	''' the grid.
	''' </summary>
	Private Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip
		Controlador.trgMaterial_FetchToolTip(Row, col, ColumnText, Value)
	End Sub
	Private Sub trgMaterial_RowInsert(ByVal Row As Integer) Handles trgMaterial.RowInsert
		Controlador.trgMaterial_RowInsert(Row)
	End Sub
	Private Sub txtnrDocumento_Leave() Handles txtnrDocumento.Leave
		Controlador.txtnrDocumento_Leave()
	End Sub
	Private Sub trgMaterial_Leave() Handles trgMaterial.Leave
		Controlador.trgMaterial_Leave()
	End Sub
	Private Sub mskSolicitacao_ButtonClick() Handles mskSolicitacao.ButtonClick
		Controlador.mskSolicitacao_ButtonClick()
	End Sub
	''' <summary>
	''' Unlike the other handlers, this one receives sender and EventArgs and ignores them, because
	''' the controller method takes no arguments.
	''' </summary>
	Private Sub mskSolicitacao_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskSolicitacao.Leave
		Controlador.mskSolicitacao_Leave()
	End Sub


	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub InitializeComponents()
		Me.ObjectIsInitializing = True
		Me.InitializeComponent()
		Me.ObjectIsInitializing = False
	End Sub

End Class
