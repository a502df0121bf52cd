' Routes user events from the CFOP code field, its description text box and the button bar to a
' clrCFOP controller, which keeps references to those three controls and does the work. The form
' creates the controller on first use and reuses it after that. Form_Paint also sets KeyPreview.
Imports SUControls
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.Extensoes
Imports SUControls.Extensoes
Imports SUControls.SUWindow
Imports Torravo.CM.RegrasdeNegocio
Partial Class frmCFOP
    Implements ISUFormControlado(Of clrCFOP)

    ' Variável de uso interno do form
    Private glfControlador As clrCFOP

    '** Propriedade controlador do Model View
    Public ReadOnly Property Controlador() As clrCFOP Implements ISUFormControlado(Of clrCFOP).Controlador
        Get
            ' Creates the controller on first access, so every handler after that shares the same
            ' instance and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    '** Cria e associa o controlador do model view
    Public Function CriaAssociaControlador() As clrCFOP Implements ISUFormControlado(Of clrCFOP).CriaAssociaControlador
        ' The controller gets the form and the three controls it reads and updates.
        Return New clrCFOP(Me) With {.mskcdCFOP = Me.mskcdCFOP, _
                                      .sbbButtonBar = Me.sbbButtonBar, _
                                      .txtCFOP = Me.txtCFOP}
    End Function

    Private Sub mskcdCFOP_ClickButton() Handles mskcdCFOP.ButtonClick
        Controlador.mskcdCFOP_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
        ' This runs on every paint call, after the controller's paint logic, so the form sees key
        ' events before the focused control does.
        Me.KeyPreview = True
    End Sub

    ''' <summary>
    ''' Because the arguments are ByRef, any changes the controller makes to KeyCode or Shift go
    ''' back to the caller.
    ''' </summary>
    Private Sub mskcdCFOP_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskcdCFOP.KeyDown
        Controlador.mskcdCFOP_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub mskcdCFOP_Leave() Handles mskcdCFOP.Leave
        Controlador.mskcdCFOP_Leave()
    End Sub

    ''' <summary>
    ''' Because KeyAscii is ByRef, a value the controller changes goes back to the caller.
    ''' </summary>
    Private Sub txtCFOP_KeyPress(ByRef KeyAscii As Short) Handles txtCFOP.KeyPress
        Controlador.txtCFOP_KeyPress(KeyAscii)
    End Sub

    Private Sub txtCFOP_Leave() Handles txtCFOP.Leave
        Controlador.txtCFOP_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
