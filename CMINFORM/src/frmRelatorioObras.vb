' Hands every user action on this report form to a clrRelatorioObras controller, which holds the
' logic. The controller is built on first access through Controlador. It receives the form and its
' code inputs, ordering options, filter check boxes, button bar and labels. Each handler here only
' forwards its event.
Imports SULibrary

Partial Friend Class frmRelatorioObras
    Implements ISUFormControlado(Of clrRelatorioObras)

    Private glfControlador As clrRelatorioObras

    Public ReadOnly Property Controlador As clrRelatorioObras Implements ISUFormControlado(Of clrRelatorioObras).Controlador
        Get
            ' Built on first use, so all handlers share the same controller instance.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

	Public Function CriaAssociaControlador() As clrRelatorioObras Implements ISUFormControlado(Of clrRelatorioObras).CriaAssociaControlador
		' The controller works on these same control objects, so any control it needs must be
		' assigned here.
		Return New clrRelatorioObras(Me) With {
            .mskcdClasseReduzido = mskcdClasseReduzido,
            .mskcdProduto = mskcdProduto _
        , .optProdutoNumerico = optProdutoNumerico, .optProdutoAlfabetico = optProdutoAlfabetico _
        , .chkClasse = chkClasse, .chkLocal = chkLocal _
        , .sbbButtonBar = sbbButtonBar, .chkNaoBloqueados = chkNaoBloqueados, .chkBloqueados = chkBloqueados _
        , .lbldsClassificacao = lbldsClassificacao, .lbldaProduto = lbldaProduto}
	End Function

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

	Private Sub Form_Load()
		Controlador.Form_Load()
	End Sub

	Private Sub Form_Paint()
		Controlador.Form_Paint()
	End Sub

	Private Sub Form_Unload(ByRef Cancel As Short)
		' Cancel is passed ByRef, so a value the controller sets reaches Form_Unload's caller.
		Controlador.Form_Unload(Cancel)
	End Sub

	Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
	End Sub

	Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub InitializeComponents()
		Me.ObjectIsInitializing = True

		InitializeComponent()

		Me.ObjectIsInitializing = False
	End Sub

End Class
