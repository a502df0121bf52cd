' Forwards each handled form event (load, the unit field's button click and leave, and the button
' bar's print and clear) to a clrRelatoriosTCERJ22 controller. The controller is created on first
' access to Controlador. It is handed the form and references to its unit field, button bar and
' five model option buttons, so the report logic works on these controls directly.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Partial Friend Class frmRelatoriosTCERJ22
    Inherits SUForm
    Implements ISUFormControlado(Of clrRelatoriosTCERJ22)

    Private glfControlador As clrRelatoriosTCERJ22
    Public ReadOnly Property Controlador() As clrRelatoriosTCERJ22 Implements SULibrary.ISUFormControlado(Of clrRelatoriosTCERJ22).Controlador
        Get
            ' The first event to reach Controlador builds and caches the controller, so later
            ' handlers share one instance and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrRelatoriosTCERJ22 Implements SULibrary.ISUFormControlado(Of clrRelatoriosTCERJ22).CriaAssociaControlador
        ' The With initializer assigns the controls after the constructor runs, so the constructor
        ' itself can rely only on the form reference.
        Return New clrRelatoriosTCERJ22(Me) With {.mskUnidadeGestora = Me.mskUnidadeGestora, _
                                                  .sbbButtonBar = Me.sbbButtonBar, _
                                                  .optModelo22 = Me.optModelo22, .OptModelo23 = Me.OptModelo23, .optModelo24 = Me.optModelo24, .optModelo25 = Me.optModelo25, .optModelo26 = Me.optModelo26}
    End Function

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
End Class
