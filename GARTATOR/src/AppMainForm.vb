' Runs modGARTATOR.Main when it loads. Once shown, if mdiPrincipal exists and is visible, this
' form hides behind it, focuses it and closes itself when mdiPrincipal raises Unload. In every
' other case it closes at once.
Partial Public Class AppMainForm

    Private Sub AppMainForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        modGARTATOR.Main()
    End Sub

    Private Sub AppMainForm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If Not My.Forms.mdiPrincipal Is Nothing Then
            If My.Forms.mdiPrincipal.Visible Then
                SendToBack()
                Hide()
                My.Forms.mdiPrincipal.Focus()
                AddHandler My.Forms.mdiPrincipal.Unload, Sub(ByRef c As Short)
                                                             Close()
                                                         End Sub
            Else
                Close()
            End If
        Else
            Close()
        End If
    End Sub

End Class
