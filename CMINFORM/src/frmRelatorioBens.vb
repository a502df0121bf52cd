' Wires this report form to a clrRelatorioBens controller that holds its behaviour. The controller
' is created on first use of Controlador. It receives the form plus references to the form's input
' controls, check boxes, option buttons, labels and button bar. The event handlers below only
' forward to the matching controller method, so the logic and state live in that one controller
' instance.
Imports SULibrary

Partial Friend Class frmRelatorioBens
    Implements ISUFormControlado(Of clrRelatorioBens)

#Region " Controlador "

	''' <summary>
	''' Stays Nothing until Controlador is first read; after that it holds the one controller that
	''' every handler reuses.
	''' </summary>
	Dim glfControlador As clrRelatorioBens
	Public ReadOnly Property Controlador() As clrRelatorioBens Implements ISUFormControlado(Of clrRelatorioBens).Controlador
		Get
			' The controller is created lazily, so whichever event fires first builds it and no
			' separate setup call is needed.
			If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()

			Return glfControlador
		End Get
	End Property

	Public Function CriaAssociaControlador() As clrRelatorioBens Implements ISUFormControlado(Of clrRelatorioBens).CriaAssociaControlador
		' The controller works only with the controls assigned here. A control it must read or
		' change has to be added to this initializer.
		Return New clrRelatorioBens(Me) With {.mskcdClasseReduzido = Me.mskcdClasseReduzido, .mskcdProduto = Me.mskcdProduto, .optProdutoNumerico = Me.optProdutoNumerico, .optProdutoAlfabetico = Me.optProdutoAlfabetico, .chkClasse = Me.chkClasse, .chkLocal = Me.chkLocal, .sbbButtonBar = Me.sbbButtonBar, .chkBloqueados = Me.chkBloqueados, .chkNaoBloqueados = Me.chkNaoBloqueados, .lbldsClassificacao = Me.lbldsClassificacao, .lbldaProduto = Me.lbldaProduto}
	End Function

#End Region

#Region "    Métodos de Evento    "


	Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
		Controlador.mskcdClasseReduzido_ButtonClick()
	End Sub

	Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
		Controlador.mskcdProduto_ButtonClick()
	End Sub

	Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
		Controlador.sbbButtonBar_Imprime()
	End Sub

	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		Controlador.sbbButtonBar_Limpa()
	End Sub

#End Region
	Private Sub Form_Load()

		Controlador.Form_Load()

	End Sub

	Private Sub Form_Paint()
		Controlador.Form_Paint()
	End Sub

	Private Sub Form_Unload(ByRef Cancel As Short)

		Controlador.Form_Unload(Cancel)

	End Sub

	Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
		Controlador.mskcdClasseReduzido_Leave()
	End Sub

	Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
		Controlador.mskcdProduto_Leave()
	End Sub

	Private Sub optProdutoAlfabetico_Leave() Handles optProdutoAlfabetico.Leave
		Controlador.optProdutoAlfabetico_Leave()
	End Sub

	Private Sub optProdutoNumerico_Leave() Handles optProdutoNumerico.Leave
		Controlador.optProdutoNumerico_Leave()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub InitializeComponents()
		MyBase.ObjectIsInitializing = True
		InitializeComponent()
		MyBase.ObjectIsInitializing = False
	End Sub
End Class
