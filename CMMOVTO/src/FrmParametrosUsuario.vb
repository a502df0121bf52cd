' Routes every event of this user-parameters form to a clrParametrosUsuario controller, which
' holds the actual behavior. The controller is built lazily, on the first read of Controlador, and
' is given the form itself plus references to the button bar and the three masked code fields
' (almoxarifado, local reduzido, projeto). On load the form centers itself through the button bar
' before the controller's Form_Load runs. Each field's ButtonClick and Leave, and the bar's Grava,
' go straight to the controller method with the matching name.
Partial Public Class FrmParametrosUsuario
    Implements SULibrary.ISUFormControlado(Of clrParametrosUsuario)

#Region "Controlador"
    Private glfControlador As clrParametrosUsuario
    Public ReadOnly Property Controlador() As clrParametrosUsuario Implements SULibrary.ISUFormControlado(Of clrParametrosUsuario).Controlador
        Get
            ' The first event that reads Controlador creates the controller, and every later event
            ' reuses that same instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Each call returns a new controller without storing it, so calling this directly, outside the
    ''' property, yields an instance the event handlers never use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrParametrosUsuario Implements SULibrary.ISUFormControlado(Of clrParametrosUsuario).CriaAssociaControlador
        Dim lclControlador As New clrParametrosUsuario(Me)
        With lclControlador
            .sbbButtonBar = Me.sbbButtonBar
            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado
            .mskcdLocalReduzido = Me.mskcdLocalReduzido
            .mskcdProjeto = Me.mskcdProjeto
        End With
        Return lclControlador
    End Function
#End Region

#Region "Eventos"


    Private Sub Form_Load() Handles MyBase.Load
        Me.sbbButtonBar.CenterForm()
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub

    Private Sub mskcdLocalReduzido_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
    End Sub

    Private Sub mskcdProjeto_ButtonClick() Handles mskcdProjeto.ButtonClick
        Controlador.mskcdProjeto_ButtonClick()
    End Sub

    Private Sub mskcdProjeto_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskcdProjeto.Leave
        Controlador.mskcdProjeto_Leave()
    End Sub


    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

#End Region

End Class
