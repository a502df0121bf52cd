' Form that sends its button-bar actions and the events of its mask and exercise-year fields to
' one clrCentroCustoMascara controller, which holds the logic. The controller is built on the
' first read of Controlador and receives the button bar and both input controls. Each handler then
' just calls the controller method with the matching name.
Option Strict Off
Option Explicit On

Imports SULibrary

Partial Friend Class frmCentroCustoMascara
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrCentroCustoMascara)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, and nothing else in this form assigns it.
    ''' </summary>
    Private glfControlador As clrCentroCustoMascara
    Public ReadOnly Property Controlador() As clrCentroCustoMascara Implements ISUFormControlado(Of clrCentroCustoMascara).Controlador
        Get
            ' The first handler or caller to read Controlador creates the controller, and every
            ' later read reuses that same instance.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Controlador = glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrCentroCustoMascara _
    Implements SULibrary.ISUFormControlado(Of clrCentroCustoMascara).CriaAssociaControlador
        ' Passes the form and the three controls, so the controller works on them directly without
        ' going back through this form.
        CriaAssociaControlador = New clrCentroCustoMascara(Me) With {
            .sbbButtonBar = sbbButtonBar,
            .mskMascara = mskMascara,
            .mskdtAnoExercicio = mskdtAnoExercicio
       }
    End Function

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

    Private Sub mskdtAnoExercicio_Leave() Handles mskdtAnoExercicio.Leave
        Controlador.mskdtAnoExercicio_Leave()
    End Sub

    Private Sub mskdtAnoExercicio_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtAnoExercicio.Enter
        Controlador.mskdtAnoExercicio_Enter()
    End Sub

    ''' <summary>
    ''' keyAscii is ByRef, so any change the controller makes to it goes back to the event's source.
    ''' </summary>
    Private Sub mskMascara_KeyPress(ByRef keyAscii As Short) Handles mskMascara.KeyPress
        Controlador.mskMascara_KeyPress(keyAscii)
    End Sub

    ''' <summary>
    ''' keyCode and shift are also ByRef, so the controller's changes to them go back to the event's
    ''' source.
    ''' </summary>
    Private Sub mskMascara_KeyDown(ByRef keyCode As Short, ByRef shift As Short) Handles mskMascara.KeyDown
        Controlador.mskMascara_KeyDown(keyCode, shift)
    End Sub

    Private Sub mskMascara_Change() Handles mskMascara.Change
        Controlador.mskMascara_Change()
    End Sub

    Private Sub mskMascara_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskMascara.Leave
        Controlador.mskMascara_Leave()
    End Sub

    Private Sub mskdtAnoExercicio_ButtonClick() Handles mskdtAnoExercicio.ButtonClick
        Controlador.mskdtAnoExercicio_ButtonClick()
    End Sub
End Class
