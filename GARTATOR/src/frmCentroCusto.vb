' Runs a cost-centre form whose behaviour lives entirely in a controller object, created the first
' time the Controlador property is read. The controller is built with a reference to the form and
' to its button bar and four masked input fields, so it works on those controls directly. Each
' event handler here only forwards the event's arguments to the controller method of matching
' name.
Imports SULibrary
Imports CM.Comum

Friend Class frmCentroCusto

    Implements ISUFormControlado(Of clrCentroCusto)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the one controller used for the
    ''' form's lifetime.
    ''' </summary>
    Private glfControlador As clrCentroCusto

    Public ReadOnly Property Controlador() As clrCentroCusto Implements ISUFormControlado(Of clrCentroCusto).Controlador
        Get
            ' Lazy creation lets whichever handler fires first build the controller, and every
            ' later handler reuses that same instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Calling this directly returns a new controller that is not cached in glfControlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrCentroCusto Implements ISUFormControlado(Of clrCentroCusto).CriaAssociaControlador
        Dim lobjControlador As clrCentroCusto

        lobjControlador = New clrCentroCusto(Me)
        lobjControlador.sbbButtonBar = Me.sbbButtonBar
        lobjControlador.mskDsCentroCusto = Me.mskDsCentroCusto
        lobjControlador.mskCdCentroCusto = Me.mskCdCentroCusto
        lobjControlador.mskdsResponsavel = Me.mskdsResponsavel
        lobjControlador.mskdtAnoExercicio = Me.mskdtAnoExercicio

        Return lobjControlador

    End Function
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Me.Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Me.Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub mskCdCentroCusto_ClickButton() Handles mskCdCentroCusto.ButtonClick
        Me.Controlador.mskCdCentroCusto_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub Form_Load()
        Me.Controlador.Form_Load()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        Me.Controlador.Form_Unload(Cancel)
    End Sub
    Private Sub mskCdCentroCusto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskCdCentroCusto.KeyDown
        Me.Controlador.mskCdCentroCusto_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskCdCentroCusto_KeyPress(ByRef KeyAscii As Short) Handles mskCdCentroCusto.KeyPress
        Me.Controlador.mskCdCentroCusto_KeyPress(KeyAscii)
    End Sub
    Private Sub mskCdCentroCusto_Leave() Handles mskCdCentroCusto.Leave
        Me.Controlador.mskCdCentroCusto_Leave()
    End Sub
    Private Sub mskDsCentroCusto_Leave() Handles mskDsCentroCusto.Leave
        Me.Controlador.mskDsCentroCusto_Leave()
    End Sub
    ''' <summary>
    ''' Unlike the other handlers it takes the standard sender and EventArgs arguments, and it
    ''' ignores both.
    ''' </summary>
    Private Sub mskdtAnoExercicio_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskdtAnoExercicio.Leave
        Me.Controlador.mskdtAnoExercicio_Leave()
    End Sub
End Class
