' Binds the classification form to a single controller created on first use and hands it the form
' plus its code, description, button bar and reduced-code label controls. Every event handler
' forwards straight to the controller method of matching name and passes ByRef arguments through.
' All logic lives in the controller, and the form keeps only the cached reference.
Partial Class frmClassificacaoObras
    Private glfControlador As clrClassificacaoObras
    Public ReadOnly Property Controlador As clrClassificacaoObras Implements SULibrary.ISUFormControlado(Of clrClassificacaoObras).Controlador
        Get
            ' The controller is built on first access and cached, so every handler shares one
            ' instance and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrClassificacaoObras Implements SULibrary.ISUFormControlado(Of clrClassificacaoObras).CriaAssociaControlador
        ' The object initializer assigns these control properties after the constructor returns,
        ' so the constructor itself cannot use them.
        Return New clrClassificacaoObras(Me) With {
                                                .TxtCdClassificacao = TxtCdClassificacao,
                                                .TxtDsClassificacao = TxtDsClassificacao,
                                                .sbbButtonBar = sbbButtonBar,
                                                .lblReduzido = lblReduzido,
                                                .lblCodigoReduzido = lblCodigoReduzido
                                                }
    End Function

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub TxtCdClassificacao_ButtonClick() Handles TxtCdClassificacao.ButtonClick
        Controlador.TxtCdClassificacao_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are passed ByRef, so any change the controller makes to them reaches the
    ''' caller.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Controlador.Form_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' Cancel is passed ByRef so the controller can set it and the caller sees the new value.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub txtcdClassificacao_Enter() Handles TxtCdClassificacao.Enter
        Controlador.TxtCdClassificacao_Enter()
    End Sub

    Private Sub txtcdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles TxtCdClassificacao.KeyDown
        Controlador.TxtCdClassificacao_KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' KeyAscii stays ByRef so the controller can replace the typed character.
    ''' </summary>
    Private Sub txtcdClassificacao_KeyPress(ByRef KeyAscii As Short) Handles TxtCdClassificacao.KeyPress
        Controlador.TxtCdClassificacao_KeyPress(KeyAscii)
    End Sub

    Private Sub txtcdClassificacao_Leave() Handles TxtCdClassificacao.Leave
        Controlador.TxtCdClassificacao_Leave()
    End Sub
    Private Sub TxtDsClassificacao_Leave() Handles TxtDsClassificacao.Leave
        Controlador.TxtDsClassificacao_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
