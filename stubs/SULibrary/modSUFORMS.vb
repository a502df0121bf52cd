' Stands in for SULibrary.modSUFORMS: opening a screen as a modal window. supInicializaFormModal
' builds the form and hands back its controller (the form's ISUFormControlado.Controlador), which
' the caller fills before modSULIB.supAbreFormModal shows the controller's form and waits for it to close.
Namespace Global.SULibrary

    Public Module modSUFORMS

        Public Function supInicializaFormModal(Of TForm As {Form, ISUFormControlado(Of TControlador), New}, TControlador As SUControlador)() As TControlador
            Dim locForm As New TForm()
            Return locForm.Controlador
        End Function

    End Module

End Namespace
