' Startup form that runs Main on load. Once shown, it hides behind a visible mdiPrincipal and
' closes when that window unloads; otherwise it closes at once.
Imports CM.Comum
Imports System.Runtime.InteropServices
Imports VBLibrary
Public Class AppMainForm


    Private Sub AppMainForm_Load(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles Me.Load

        Main()

    End Sub

    Private Sub AppMainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown

        If Not mdiPrincipal Is Nothing AndAlso mdiPrincipal.Visible Then

            Me.SendToBack()
            Me.Hide()
            mdiPrincipal.Focus()

            ' The handler ties this hidden form's lifetime to mdiPrincipal's.
            AddHandler mdiPrincipal.Unload, _
                       Sub(ByRef Cancel As Short)
                           Me.Close()
                       End Sub

        Else

            Me.Close()

        End If


    End Sub

End Class
