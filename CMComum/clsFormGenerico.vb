' Part of CM.Comum, the product's shared library: holder of one form of a given type. The menus of
' the programs keep one holder per menu item (clsFormGenerico(Of frmTabelas) ...); the holder makes
' the form when it is first needed or after it was closed, and shows it.
Namespace Global.CM.Comum

    Public Class clsFormGenerico(Of TForm As {Form, New})

        Private glfForm As TForm
        Private glfTag As Object

        ''' <summary>O formulário deste item de menu; cria outro se ainda não existe ou se foi fechado.</summary>
        Public ReadOnly Property Form() As TForm
            Get
                If glfForm Is Nothing OrElse glfForm.IsDisposed Then
                    glfForm = New TForm()
                    If glfTag IsNot Nothing Then glfForm.Tag = glfTag
                End If
                Return glfForm
            End Get
        End Property

        ''' <summary>Tag deste item de menu, passado ao formulário antes de ser mostrado.</summary>
        Public Property Tag() As Object
            Get
                Return glfTag
            End Get
            Set(ByVal value As Object)
                glfTag = value
                If glfForm IsNot Nothing AndAlso Not glfForm.IsDisposed Then glfForm.Tag = value
            End Set
        End Property

        ''' <summary>Mostra o formulário (o traz à frente se já aberto).</summary>
        Public Sub Show()
            Dim vlForm As TForm = Me.Form
            If vlForm.Visible Then
                If vlForm.WindowState = FormWindowState.Minimized Then vlForm.WindowState = FormWindowState.Normal
                vlForm.Activate()
            Else
                vlForm.Show()
            End If
        End Sub

    End Class

End Namespace
