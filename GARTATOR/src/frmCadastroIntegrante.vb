''' <summary>
''' Form that forwards its load, button-bar and field events to a clrCadastroIntegrante controller.
''' The controller is created the first time Controlador is read, receiving the form plus its code,
''' name and CPF fields and the button bar. All later events reach that same instance. Unlike the
''' other forms, it also forwards Leave on the CPF and name fields, with no sender or event data, so
''' the controller works from its stored control references.
''' </summary>
Public Class frmCadastroIntegrante
    Implements SULibrary.ISUFormControlado(Of clrCadastroIntegrante)

    Public Sub New()
        MyBase.New()
        'O designer de formulários do Windows Forms requer esta chamada.
        InitializeComponent()
    End Sub

    Private glfControlador As clrCadastroIntegrante
    Public ReadOnly Property Controlador() As clrCadastroIntegrante Implements SULibrary.ISUFormControlado(Of clrCadastroIntegrante).Controlador
        Get
            ' Builds the controller only once, so each handler shares the state kept inside it.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrCadastroIntegrante Implements SULibrary.ISUFormControlado(Of clrCadastroIntegrante).CriaAssociaControlador
        ' Depends on InitializeComponent having created these controls. Calling it directly
        ' returns a new controller detached from the cached one.
        Return New clrCadastroIntegrante(Me) With {.mskCdIntegrante = mskCdIntegrante, .txtNome = txtNome, .mskNrCPF = mskNrCPF, .sbbButtonBar = sbbButtonBar}
    End Function

    Private Sub mskCdIntegrante_ButtonClick() Handles mskCdIntegrante.ButtonClick
        Controlador.mskCdIntegrante_ButtonClick()
    End Sub

    Private Sub mskCdIntegrante_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskCdIntegrante.Leave
        Controlador.mskCdIntegrante_Leave()
    End Sub

    ''' <summary>
    ''' The handler name differs from the other form's, but it calls the same Form_Load entry point
    ''' on the controller.
    ''' </summary>
    Private Sub frmCadastroIntegrante_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub

    ''' <summary>
    ''' The sender and EventArgs are dropped, so the controller must read the field through
    ''' mskNrCPF.
    ''' </summary>
    Private Sub mskNrCPF_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskNrCPF.Leave
        Controlador.mskNrCPF_Leave()
    End Sub

    Private Sub txtNome_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNome.Leave
        Controlador.txtNome_Leave()
    End Sub
End Class
