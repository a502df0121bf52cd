' Keeps almost no logic of its own and forwards each handled control event to one
' clrRelatorioMaterialEtiqueta controller. The controller is given references to the form's
' fields, grid, button bar, labels and frames, so it reads and changes them directly. It is
' created on first use through Controlador and then reused, so every handler shares that one
' instance and its state. Only the caption-change handler does extra work: after the controller
' has run, it sets the help context and moves the frames.
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmRelatorioMaterialEtiqueta
	Inherits SUControls.SUForm
	Implements SULibrary.ISUFormControlado(Of clrRelatorioMaterialEtiqueta)

#Region "Implementação da Interface ISUFormControlado"

	''' <summary>
	''' Cached controller instance. It stays Nothing until Controlador is first read.
	''' </summary>
	Private glfControlador As clrRelatorioMaterialEtiqueta
	
	Public ReadOnly Property Controlador() As clrRelatorioMaterialEtiqueta Implements SULibrary.ISUFormControlado(Of clrRelatorioMaterialEtiqueta).Controlador
		Get
			' Creating the controller on first read lets any handler be the first caller. Later
			' reads return the same object, so state kept in the controller carries over between
			' events.
			If glfControlador Is Nothing Then
				glfControlador = CriaAssociaControlador()
			End If
			Return glfControlador
		End Get
	End Property

	Public Function CriaAssociaControlador() As clrRelatorioMaterialEtiqueta Implements SULibrary.ISUFormControlado(Of clrRelatorioMaterialEtiqueta).CriaAssociaControlador
		' The constructor runs before the With assignments. Code inside the constructor therefore
		' cannot use these control members, which are only set once construction is finished.
		Return New clrRelatorioMaterialEtiqueta(Me) With {
			.mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
			.mskcdFornecedor = Me.mskcdFornecedor,
			.mskNrNota = Me.mskNrNota,
			.mskNrSerie = Me.mskNrSerie,
			.mskcdAlmoxarifado2 = Me.mskcdAlmoxarifado2,
			.mskUnidadeGestora = Me.mskUnidadeGestora,
			.mskUnidadeGestora2 = Me.mskUnidadeGestora2,
			.mskcdClasseReduzido = Me.mskcdClasseReduzido,
			.mskcdMaterial = Me.mskcdMaterial,
			.mskQtdEtiqueta = Me.mskQtdEtiqueta,
			.sbbButtonBar = Me.sbbButtonBar,
			.trgMaterial = Me.trgMaterial,
			.chkBloqueado = Me.chkBloqueado,
			.optCodigo = Me.optCodigo,
			.optDescricao = Me.optDescricao,
			.mskLinhaInicio = Me.mskLinhaInicio,
			.mskColunaInicio = Me.mskColunaInicio,
			.lblChamada = Me.lblChamada,
			.fraNotaFiscal = Me.fraNotaFiscal,
			.fraCadastro = Me.fraCadastro,
			.Frame2 = Me.Frame2,
			.Frame1 = Me.Frame1,
			.fraGrid = Me.fraGrid,
			.lbldsAlmoxarifado2 = Me.lbldsAlmoxarifado2,
			.lbldsClassificacao = Me.lbldsClassificacao,
			.lbldaMaterial = Me.lbldaMaterial}
	End Function

#End Region

#Region "Delegates e Eventos Alterados"
	
	Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
		Controlador.mskcdAlmoxarifado_ButtonClick()
	End Sub
	
	Private Sub mskcdAlmoxarifado2_ClickButton() Handles mskcdAlmoxarifado2.ButtonClick
		Controlador.mskcdAlmoxarifado2_ButtonClick()
	End Sub
	
	Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
		Controlador.mskcdClasseReduzido_ButtonClick()
	End Sub
	
	Private Sub mskcdFornecedor_ClickButton() Handles mskcdFornecedor.ButtonClick
		Controlador.mskcdFornecedor_ButtonClick()
	End Sub
	
	Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
		Controlador.mskCdMaterial_ButtonClick()
	End Sub
	
	Private Sub mskNrNota_ClickButton() Handles mskNrNota.ButtonClick
		Controlador.mskNrNota_ButtonClick()
	End Sub
	
	Private Sub mskNrNota_Leave() Handles mskNrNota.Leave
		Controlador.mskNrNota_Leave()
	End Sub
	
	Private Sub mskNrSerie_ClickButton() Handles mskNrSerie.ButtonClick
		Controlador.mskNrSerie_ButtonClick()
	End Sub
	
	Private Sub mskNrSerie_Leave() Handles mskNrSerie.Leave
		Controlador.mskNrSerie_Leave()
	End Sub
	
	Private Sub mskQtdEtiqueta_Leave() Handles mskQtdEtiqueta.Leave
		Controlador.mskQtdEtiqueta_Leave()
	End Sub
	
	Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
		Controlador.mskUnidadeGestora_ButtonClick()
	End Sub
	
	Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
		Controlador.mskUnidadeGestora_Leave()
	End Sub
	
	Private Sub mskUnidadeGestora2_ClickButton() Handles mskUnidadeGestora2.ButtonClick
		Controlador.mskUnidadeGestora2_ButtonClick()
	End Sub
	
	Private Sub mskUnidadeGestora2_Leave() Handles mskUnidadeGestora2.Leave
		Controlador.mskUnidadeGestora2_Leave()
	End Sub
	
	''' <summary>
	''' The button-bar query, print and clear actions are handled entirely by the controller.
	''' </summary>
	Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
		Controlador.sbbButtonBar_Consulta()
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
	''' Cancel is passed by reference, so a value the controller sets reaches the caller of this
	''' method.
	''' </summary>
	Private Sub Form_Unload(ByRef Cancel As Short) 
		Controlador.Form_Unload(Cancel)
	End Sub
	
	Private Sub lblChamada_Change() Handles lblChamada.Change
		' The controller runs first, so the checks below see gbfInNotaFiscal as the controller
		' left it.
		Controlador.lblChamada_Change()

		' When gbfInNotaFiscal is True, both the "NotaFiscal" and "Cadastro" captions give the
		' same layout: both frames move to 2400, the form height becomes 5500 and the grid moves
		' to 3060. A caption other than these two changes nothing.
		If Controlador.gbfInNotaFiscal = True And lblChamada.Caption = "NotaFiscal" Then
			Me.HelpContextID = 403040000
			Frame2.Top = 2400
			Frame1.Top = 2400
			Me.Height = 5500
			fraGrid.Top = 3060
		ElseIf Controlador.gbfInNotaFiscal = True And lblChamada.Caption = "Cadastro" Then
			Me.HelpContextID = 403040000
			Frame2.Top = 2400
			Frame1.Top = 2400
			Me.Height = 5500
			fraGrid.Top = 3060
		ElseIf Controlador.gbfInNotaFiscal = False And lblChamada.Caption = "Cadastro" Then
			' When gbfInNotaFiscal is False, only the grid moves, to 3260, and a different help
			' context is used. Frame1, Frame2 and the form height keep whatever values they had,
			' which may be the ones set by an earlier True pass.
			Me.HelpContextID = 403070000
			fraGrid.Top = 3260
		ElseIf Controlador.gbfInNotaFiscal = False And lblChamada.Caption = "NotaFiscal" Then
			Me.HelpContextID = 403070000
			fraGrid.Top = 3260
		End If
	End Sub
	
	Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
		Controlador.mskcdAlmoxarifado_Leave()
	End Sub
	
	Private Sub mskcdAlmoxarifado2_Leave() Handles mskcdAlmoxarifado2.Leave
		Controlador.mskcdAlmoxarifado2_Leave()
	End Sub
	
	Private Sub mskcdClasseReduzido_Enter() Handles mskcdClasseReduzido.Enter
		Controlador.mskcdClasseReduzido_Enter()
	End Sub
	
	Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
		Controlador.mskcdClasseReduzido_Leave()
	End Sub
	
	Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
		Controlador.mskcdFornecedor_Leave()
	End Sub
	
	Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
		Controlador.mskCdMaterial_Leave()
	End Sub
	
	Private Sub trgMaterial_CellChange() Handles trgMaterial.CellChange
		Controlador.trgMaterial_CellChange()
	End Sub
	
	Private Sub trgMaterial_ColumnChange() Handles trgMaterial.ColumnChange
		Controlador.trgMaterial_ColumnChange()
	End Sub
	
	''' <summary>
	''' Row, col and Value are passed by reference, so the controller can write the cell text into
	''' Value for the grid to display.
	''' </summary>
	Private Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch
		Controlador.trgMaterial_Fetch(Row, col, Value)
	End Sub
	
	Private Sub trgMaterial_Enter() Handles trgMaterial.Enter
		Controlador.trgMaterial_Enter()
	End Sub
	
	''' <summary>
	''' Row is passed by value here and in RowDelete, so the controller cannot change which row the
	''' grid acts on.
	''' </summary>
	Private Sub trgMaterial_RowInsert(ByVal Row As Integer) Handles trgMaterial.RowInsert
		Controlador.trgMaterial_RowInsert(Row)
	End Sub
	
	Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
		Controlador.trgMaterial_RowDelete(Row)
	End Sub
	
	''' <summary>
	''' All four arguments go through by reference. The controller can reject the edit by setting
	''' Cancel, or change Value before the grid accepts it.
	''' </summary>
	Private Sub trgMaterial_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgMaterial.CellValidate
		Controlador.trgMaterial_CellValidate(Row, col, Value, Cancel)
	End Sub

#End Region

End Class
