''' <summary>
''' Hands every piece of behaviour on this form to a clrEmpenhoMaterial controller. The form keeps
''' no logic of its own. The controller is built on first use through Controlador and receives the
''' form, its button bar and its grid. Grid, button-bar and form events are forwarded unchanged to
''' controller methods of the same name.
''' </summary>
Public Class frmEmpenhoMaterial
    Implements SULibrary.ISUFormControlado(Of clrEmpenhoMaterial)

    ' -----------------------------------------------------------------------------
    ' | Implementação da interface ISUFormControlado

    ' Classe controladora deste formulário
    Dim glfControlador As clrEmpenhoMaterial

    Public ReadOnly Property Controlador As clrEmpenhoMaterial Implements SULibrary.ISUFormControlado(Of clrEmpenhoMaterial).Controlador
        Get
            ' The controller is created lazily, so whichever event handler runs first creates it.
            ' Every later call reuses that same instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrEmpenhoMaterial Implements SULibrary.ISUFormControlado(Of clrEmpenhoMaterial).CriaAssociaControlador
        ' The controller gets this form through its constructor.
        Dim lclControlador As New clrEmpenhoMaterial(Me)
        With lclControlador
            ' Controls are assigned before the controller is returned, so its handlers can use
            ' them straight away.
            .sbbButtonBar = sbbButtonBar
            .trgEmpenhosMaterial = trgEmpenhosMaterial
        End With

        Return lclControlador
    End Function

    ' ---------------------------------------
    ' | Eventos neste Formulário disparam
    ' | métodos no Controlador

    Private Sub trgEmpenhosMaterial_ButtonClick() Handles trgEmpenhosMaterial.ButtonClick
        Controlador.trgEmpenhosMaterial_ButtonClick()
    End Sub

    Private Sub trgEmpenhosMaterial_RowInsert(ByVal Row As Integer) Handles trgEmpenhosMaterial.RowInsert
        ' The row index is passed on as received.
        Controlador.trgEmpenhosMaterial_RowInsert(Row)
    End Sub

    Private Sub trgEmpenhosMaterial_RowDelete(ByVal Row As Integer) Handles trgEmpenhosMaterial.RowDelete
        Controlador.trgEmpenhosMaterial_RowDelete(Row)
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ' ---------------------------------------
    ' | Métodos que recebem o disparo de eventos do Form do
    ' | Control Container

    Private Sub frmEmpenhoMaterial_Load() Handles MyBase.Load
        ' Load may be the event that first creates the controller.
        Controlador.Form_Load()
    End Sub

    Private Sub frmEmpenhoMaterial_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

End Class
