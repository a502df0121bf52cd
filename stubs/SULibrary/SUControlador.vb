' Stands in for SULibrary.SUControlador: the base of every clr* controller. It is built with the
' form (New clrX(Me)) and gives the controller that form (a VB6-style form: every screen is an
' SUControls.SUForm, a VBLibrary.VB6Form). Form is typed Object: the controllers reach the
' controls of their concrete form through it, late-bound (.Form.CmdFecha, .Form.txtTipo ...).
Namespace Global.SULibrary

    Public Class SUControlador

        Private ReadOnly glfForm As VBLibrary.VB6Form

        Public Sub New(parForm As SUControls.ISUForm)
            glfForm = TryCast(parForm, VBLibrary.VB6Form)
        End Sub

        ''' <summary>The form this controller works for.</summary>
        Public ReadOnly Property Form As Object
            Get
                Return glfForm
            End Get
        End Property

    End Class

End Namespace
