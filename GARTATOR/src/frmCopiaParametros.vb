' Wires the parameter-copy dialog to a controller created on first use that holds its OK, Cancel
' and user-code controls, and forwards clicks, load and leave events to it. The form's Tag text is
' kept on the controller, so setting it before the dialog loads already creates the controller.
Imports SULibrary

Partial Class frmCopiaParametros
    Private glfControlador As clrCopiaParametros

    ''' <summary>
    ''' Reading or writing Tag goes through Controlador, which creates the controller if none exists
    ''' yet.
    ''' </summary>
    Public Property Tag As String
        Get
            Return Controlador.Tag
        End Get
        Set(value As String)
            Controlador.Tag = value
        End Set
    End Property

    Public ReadOnly Property Controlador As clrCopiaParametros Implements SULibrary.ISUFormControlado(Of clrCopiaParametros).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrCopiaParametros Implements SULibrary.ISUFormControlado(Of clrCopiaParametros).CriaAssociaControlador
        ' The control references are assigned after the constructor runs, so only later controller
        ' calls can use them.
        Return New clrCopiaParametros(Me) With {
                                               .cmdCancelar = cmdCancelar,
                                               .cmdOK = cmdOK,
                                               .mskcdUsuario = mskcdUsuario
                                               }
    End Function

    Private Sub cmdCancelar_Click() Handles cmdCancelar.Click
        Controlador.cmdCancelar_Click()
    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click
        Controlador.cmdOK_Click()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdUsuario_ClickButton() Handles mskcdUsuario.ButtonClick
        Controlador.mskcdUsuario_ButtonClick()
    End Sub
 
    Private Sub mskcdUsuario_Leave() Handles mskcdUsuario.Leave
        Controlador.mskcdUsuario_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
