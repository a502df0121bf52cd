' A report form for requisition history that keeps no logic of its own and passes every user
' action to one controller object. The controller is created on first use and is handed references
' to the form's input fields, checkboxes, label and button bar. Each event handler then calls the
' controller method of the same name, so any change in behaviour belongs in the controller.
Partial Friend Class frmRelHistoricoRequisicao
	Inherits SUControls.SUForm
	Implements SULibrary.ISUFormControlado(Of clrRelHistoricoRequisicao)

#Region "Controlador "

	Private glfControlador As clrRelHistoricoRequisicao
	Public ReadOnly Property Controlador() As clrRelHistoricoRequisicao Implements SULibrary.ISUFormControlado(Of clrRelHistoricoRequisicao).Controlador
		Get
			' The controller is created lazily and cached here, so every handler works with one
			' shared instance and its state.
			If glfControlador Is Nothing Then
				glfControlador = CriaAssociaControlador()
			End If
			Return glfControlador
		End Get
	End Property

	''' <summary>
	''' The controller receives references to the form's own controls rather than copies of their
	''' values, so it reads and changes them directly. A direct call builds a new, separate
	''' controller that the property does not cache.
	''' </summary>
	Public Function CriaAssociaControlador() As clrRelHistoricoRequisicao Implements SULibrary.ISUFormControlado(Of clrRelHistoricoRequisicao).CriaAssociaControlador

		Return New clrRelHistoricoRequisicao(Me) With {
		.mskcdAlmoxarifado = mskcdAlmoxarifado,
		.txtnrRequisicao = txtnrRequisicao,
		.mskcdLocalReduzido = mskcdLocalReduzido,
		.mskdtInicial = mskdtInicial,
		.mskdtFinal = mskdtFinal,
		.chkTipoProduto0 = chkTipoProduto0,
		.chkTipoProduto1 = chkTipoProduto1,
		.chkTipoProduto2 = chkTipoProduto2,
		.mskUnidadeGestora = mskUnidadeGestora,
		.sbbButtonBar = sbbButtonBar,
		.lbldsAlmoxarifado = lbldsAlmoxarifado
		}
	End Function

#End Region

#Region "Handles"

	''' <summary>
	''' Reading Controlador from any handler creates the controller if it does not exist yet.
	''' </summary>
	Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
		Controlador.mskcdAlmoxarifado_ButtonClick()
	End Sub

	Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
		Controlador.mskcdLocalReduzido_ButtonClick()
	End Sub

	Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
		Controlador.mskUnidadeGestora_ButtonClick()
	End Sub

	''' <summary>
	''' The Enter and Leave events on this field both go to the same controller.
	''' </summary>
	Private Sub mskUnidadeGestora_Enter() Handles mskUnidadeGestora.Enter
		Controlador.mskUnidadeGestora_Enter()
	End Sub

	Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
		Controlador.mskUnidadeGestora_Leave()
	End Sub

	Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
		Controlador.txtnrRequisicao_ButtonClick()
	End Sub

	''' <summary>
	''' Both the print and the clear actions of the button bar are passed to the controller.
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

	''' <summary>
	''' Each Leave handler tells the controller that focus has left one input field.
	''' </summary>
	Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
		Controlador.mskcdAlmoxarifado_Leave()
	End Sub

	Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
		Controlador.mskcdLocalReduzido_Leave()

	End Sub

	Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
		Controlador.mskdtFinal_Leave()

	End Sub

	Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
		Controlador.mskdtInicial_Leave()

	End Sub

	Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
		Controlador.txtnrRequisicao_Leave()

	End Sub

#End Region

End Class
