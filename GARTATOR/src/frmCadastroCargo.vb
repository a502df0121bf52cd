''' <summary>
''' Form that does no work itself and sends each load, button-bar and field event to a
''' clrCadastroCargo controller. The controller is built the first time Controlador is read,
''' receiving the form plus its button bar, description box and code field. Every later event
''' reaches that same instance. Each handler passes no arguments, so the controller reads values
''' through the control references it was given.
''' </summary>
Public Class frmCadastroCargo
    Implements SULibrary.ISUFormControlado(Of clrCadastroCargo)

    Public Sub New()
        MyBase.New()
        'O designer de formulários do Windows Forms requer esta chamada.
        InitializeComponent()
    End Sub

    Private glfControlador As clrCadastroCargo
    Public ReadOnly Property Controlador() As clrCadastroCargo Implements SULibrary.ISUFormControlado(Of clrCadastroCargo).Controlador
        Get
            ' Creates the controller only once, whichever handler fires first, so state kept in
            ' the controller persists across events.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrCadastroCargo Implements SULibrary.ISUFormControlado(Of clrCadastroCargo).CriaAssociaControlador
        ' Reads the controls built by the designer, so it relies on InitializeComponent having
        ' run. A direct call builds a second controller that glfControlador never sees.
        Return New clrCadastroCargo(Me) With {.sbbButtonBar = sbbButtonBar, .txtDescricao = txtDescricao, .mskCodigo = mskCodigo}
    End Function

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub mskCodigo_ButtonClick() Handles mskCodigo.ButtonClick
        Controlador.mskCodigo_ButtonClick()
    End Sub

    Private Sub mskCodigo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskCodigo.Leave
        Controlador.mskCodigo_Leave()
    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
End Class
