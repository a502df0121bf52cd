' Stands in for SULibrary.SUControlador: the base of every clr* controller. It is built with the
' form (New clrX(Me)) and gives the controller that form.
Namespace Global.SULibrary

    Public Class SUControlador

        Private ReadOnly glfForm As System.Windows.Forms.Form

        Public Sub New(parForm As SUControls.ISUForm)
            glfForm = TryCast(parForm, System.Windows.Forms.Form)
        End Sub

        ''' <summary>The form this controller works for.</summary>
        Public ReadOnly Property Form As System.Windows.Forms.Form
            Get
                Return glfForm
            End Get
        End Property

        ''' <summary>Window handle of the window that opened the form.</summary>
        Public Property HwndPai As Integer

    End Class

End Namespace
