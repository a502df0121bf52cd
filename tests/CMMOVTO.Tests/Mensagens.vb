' Answers the program's message boxes (supSMsgBox/supFMsgBox show a modal MsgBox) while a test
' drives a screen, and keeps their texts: a timer on the UI thread finds the open message box,
' reads its text and closes it with the answer given (Mono's MessageBox keeps its text in the field
' msgbox_text of its form).
Imports System.Reflection
Imports System.Windows.Forms

Friend Class Mensagens
    Implements IDisposable

    Private ReadOnly glfTimer As New Timer() With {.Interval = 100}
    Private ReadOnly glfResposta As DialogResult

    ''' <summary>The texts of the message boxes shown so far, in order.</summary>
    Friend ReadOnly Property Textos As New List(Of String)

    ''' <summary>Starts watching (call on the UI thread); parResposta answers questions (Yes/No boxes); OK boxes are just closed.</summary>
    Friend Sub New(Optional parResposta As DialogResult = DialogResult.Yes)
        glfResposta = parResposta
        AddHandler glfTimer.Tick, AddressOf Verifica
        glfTimer.Start()
    End Sub

    Private Sub Verifica(sender As Object, e As EventArgs)
        For Each locForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If locForm.GetType().Name <> "MessageBoxForm" Then Continue For
            Dim locCampo As FieldInfo = locForm.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim locTexto As String = If(locCampo Is Nothing, locForm.Text, CStr(locCampo.GetValue(locForm)))
            If locForm.Tag Is Nothing Then
                locForm.Tag = "lida"
                Textos.Add(locTexto)
                Dim locBotoes = locForm.Controls.OfType(Of Button)().ToList()
                locForm.DialogResult = If(locBotoes.Count > 1, glfResposta, DialogResult.OK)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        glfTimer.Stop()
        glfTimer.Dispose()
    End Sub

End Class
