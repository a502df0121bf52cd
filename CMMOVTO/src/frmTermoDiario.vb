' A Windows form whose event handlers do no work of their own: each button-bar and field event is
' forwarded to a clrTermoDiario controller. The controller is built on first access through
' Controlador. It receives this form and references to the masked boxes, the two term text boxes,
' the button bar and Label8, so it acts on the same control instances the form shows. The
' controller is then cached in glfControlador and reused for every later event.
Partial Friend Class frmTermoDiario
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrTermoDiario)


    Public ReadOnly Property Controlador As clrTermoDiario _
        Implements SULibrary.ISUFormControlado(Of clrTermoDiario).Controlador
        Get

            ' The first read builds the controller, and later reads return that same instance, so
            ' state the controller keeps survives from one event to the next.
            If glfControlador Is Nothing Then

                glfControlador = CriaAssociaControlador()

            End If

            Return glfControlador

        End Get
    End Property 'Controlador

    ''' <summary>
    ''' Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrTermoDiario

    ''' <summary>
    ''' Each direct call returns a fresh controller that is not stored in glfControlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrTermoDiario Implements SULibrary.ISUFormControlado(Of clrTermoDiario).CriaAssociaControlador


        ' The object initializer assigns these controls after the constructor has run, so the
        ' constructor itself sees only the form.
        Return New clrTermoDiario(Me) With {.mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
                                            .msknrLivro = Me.msknrLivro,
                                            .mskNrPagina = Me.mskNrPagina,
                                           .txtTermoEncerramento = Me.txtTermoEncerramento,
                                            .txtTermoAbertura = Me.txtTermoAbertura,
                                            .sbbButtonBar = Me.sbbButtonBar,
                                           .Label8 = Me.Label8}

    End Function ' Criar Controlador

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Me.Controlador.sbbButtonBar_Grava()
    End Sub 'sbbButtonBar_Grava

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub 'sbbButtonBar_Limpa

    Private Sub Form_Load()
        Me.Controlador.Form_Load()
    End Sub 'Form_Load

    Private Sub Form_Paint()
        Me.Controlador.Form_Paint()
    End Sub 'Form_Paint

    Private Sub mskNrPagina_Leave() Handles mskNrPagina.Leave
        Me.Controlador.mskNrPagina_Leave()
    End Sub 'mskNrPagina_Leave

    Private Sub txtTermoAbertura_Enter() Handles txtTermoAbertura.Enter
        Me.Controlador.txtTermoAbertura_Enter()
    End Sub 'txtTermoAbertura_Enter

    ''' <summary>
    ''' KeyAscii is passed on ByRef, so any change the controller makes to the key code reaches the
    ''' caller of this handler.
    ''' </summary>
    Private Sub txtTermoAbertura_KeyPress(ByRef KeyAscii As Short) Handles txtTermoAbertura.KeyPress
        Me.Controlador.txtTermoAbertura_KeyPress(KeyAscii)
    End Sub 'txtTermoAbertura_KeyPress

    Private Sub txtTermoAbertura_Leave() Handles txtTermoAbertura.Leave
        Me.Controlador.txtTermoAbertura_Leave()
    End Sub 'txtTermoAbertura_Leave

    Private Sub txtTermoEncerramento_Enter() Handles txtTermoEncerramento.Enter
        Me.Controlador.txtTermoEncerramento_Enter()
    End Sub 'txtTermoEncerramento_Enter

    Private Sub txtTermoEncerramento_KeyPress(ByRef KeyAscii As Short) Handles txtTermoEncerramento.KeyPress
        Me.Controlador.txtTermoEncerramento_KeyPress(KeyAscii)
    End Sub 'txtTermoEncerramento_KeyPress

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class 'frmTermoDiario
