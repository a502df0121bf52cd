' Partial form that hands all of its logic to a clrCurvaABC controller, created on first access
' and given references to the form's input fields, button bar, option buttons, label and frames.
' Every event handler here only calls the controller method of the same name, so printing,
' clearing, loading and field entry or exit behavior lives in the controller and shares its state.
Partial Class frmCurvaABC
    Implements SULibrary.ISUFormControlado(Of clrCurvaABC)

    Private glfControlador As clrCurvaABC

    Public ReadOnly Property Controlador() As clrCurvaABC Implements SULibrary.ISUFormControlado(Of clrCurvaABC).Controlador
        Get
            ' The controller is built once, on first access; later accesses return the same
            ' instance, so every handler works against one shared controller.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Function CriaAssociaControlador() As clrCurvaABC Implements SULibrary.ISUFormControlado(Of clrCurvaABC).CriaAssociaControlador
        Dim locControlador As clrCurvaABC

        ' The controller receives the form itself, then each control reference, before it is
        ' returned; because handlers reach it only through Controlador, the wiring is complete
        ' before any handler runs.
        locControlador = New clrCurvaABC(Me)

        locControlador.mskcdClasseReduzido = mskcdClasseReduzido
        locControlador.mskdtInicial = mskdtInicial
        locControlador.mskdtFinal = mskdtFinal
        locControlador.sbbButtonBar = sbbButtonBar
        locControlador.optMaterial = optMaterial
        locControlador.lbldsClassificacao = lbldsClassificacao
        locControlador.optAlmoxarifado = optAlmoxarifado
        locControlador.Frame3D9 = Frame3D9
        locControlador.Frame3D1 = Frame3D1

        Return locControlador
    End Function

    Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' Form_KeyDown and Form_Load have no Handles clause, so they run only when something calls
    ''' them explicitly.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Controlador.Form_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub mskcdClasseReduzido_Enter() Handles mskcdClasseReduzido.Enter
        Controlador.mskcdClasseReduzido_Enter()
    End Sub
    Private Sub mskcdClasseReduzido_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskcdClasseReduzido.KeyDown
        Controlador.mskcdClasseReduzido_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskdtFinal_Enter() Handles mskdtFinal.Enter
        Controlador.mskdtFinal_Enter()
    End Sub
    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub
    Private Sub mskdtInicial_Enter() Handles mskdtInicial.Enter
        Controlador.mskdtInicial_Enter()
    End Sub
    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub
End Class
