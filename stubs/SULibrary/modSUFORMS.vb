' Stands in for SULibrary.modSUFORMS: opening a screen as a modal window. supInicializaFormModal
' builds the form and hands back its controller (the form's ISUFormControlado.Controlador), which
' the caller fills before supAbreFormModal shows the controller's form and waits for it to close.
Namespace Global.SULibrary

    Public Module modSUFORMS

        Public Function supInicializaFormModal(Of TForm As {Form, ISUFormControlado(Of TControlador), New}, TControlador As SUControlador)() As TControlador
            Dim locForm As New TForm()
            Return locForm.Controlador
        End Function

        ''' <summary>Shows the controller's form as a modal window (parModal) titled parTitulo when one is given.</summary>
        Public Sub supAbreFormModal(parControlador As SUControlador, parTitulo As String, parModal As Boolean)
            Dim locForm As Form = parControlador.Form
            If Not String.IsNullOrEmpty(parTitulo) Then locForm.Text = parTitulo
            If parModal Then
                locForm.StartPosition = FormStartPosition.CenterScreen
                locForm.ShowDialog()
            Else
                locForm.Show()
            End If
        End Sub

    End Module

End Namespace
