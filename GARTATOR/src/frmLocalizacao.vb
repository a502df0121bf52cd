' Gathers and edits location records on a form that does little itself: every button, key and
' focus event is passed on to a clrLocalizacao controller. The controller is created the first
' time the Controlador property is read. At creation it receives references to the form's
' controls, so it reads and changes them directly. The form itself only sets its own height at
' load time.
Imports [AS].Comum.XLIB
Imports SUControls
Imports [AS].Comum.RECURSOS
Imports [AS].Comum
Imports CM.Comum

Friend Class frmLocalizacao
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrLocalizacao)


    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the single controller that every
    ''' handler below shares.
    ''' </summary>
    Private WithEvents glfControlador As clrLocalizacao

    Public ReadOnly Property Controlador() As clrLocalizacao Implements SULibrary.ISUFormControlado(Of clrLocalizacao).Controlador
        Get
            ' Because every handler goes through this property, the first event creates the
            ' controller and later events reuse the same instance.
            If glfControlador Is Nothing Then
                glfControlador = Me.CriaAssociaControlador
            End If
            Return glfControlador
        End Get
    End Property

    'define as propriedades com os respectivos campos
    Public Function CriaAssociaControlador() As clrLocalizacao Implements SULibrary.ISUFormControlado(Of clrLocalizacao).CriaAssociaControlador
        ' The controller works on these exact control instances, so a control left out of this
        ' list cannot be reached by the controller.
        Return New clrLocalizacao(Me) With {
            .txtcdLocalizacao = Me.txtcdLocalizacao,
            .txtdsLocalizacao = Me.txtdsLocalizacao,
            .txtdsResponsavel = Me.txtdsResponsavel,
            .txtSigla = Me.txtSigla,
            .sbbButtonBar = Me.sbbButtonBar,
            .mskDtAno = Me.mskDtAno,
            .lblCodigoReduzido = Me.lblCodigoReduzido,
            .mskCdCentroCusto = Me.mskCdCentroCusto,
            .lblReduzido = Me.lblReduzido}
    End Function

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Call Me.Controlador.sbbButtonBar_Exclui()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Call Me.Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub txtcdLocalizacao_ButtonClick() Handles txtcdLocalizacao.ButtonClick
        Call Me.Controlador.txtcdLocalizacao_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Call Me.Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Call Me.Controlador.Form_Load()


        ' The height is 240 only when both the license check and glbInControlaOrgaoAno are true,
        ' and 206 otherwise; the width is 492 in both cases.
        If fugLicencaLanleLio() AndAlso glbInControlaOrgaoAno Then
            Me.Size = New Size(492, 240)
        Else
            Me.Size = New Size(492, 206)
        End If
    End Sub

    Private Sub Form_Paint()
        Call Me.Controlador.Form_Paint()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        ' Cancel is passed ByRef, so a value the controller sets goes back to this method's
        ' caller.
        Call Me.Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskDtAno_Leave() Handles mskDtAno.Leave
        Call Me.Controlador.mskDtAno_Leave()
    End Sub

    Private Sub TxTcdLocalizacao_KeyDown(
                                         ByRef KeyCode As Short,
                                         ByRef Shift As Short) Handles txtcdLocalizacao.KeyDown
        ' KeyCode and Shift are passed ByRef, so changes the controller makes to them reach the
        ' control's event arguments.
        Call Me.Controlador.txtcdLocalizacao_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub TxTcdLocalizacao_KeyPress(
                                          ByRef KeyAscii As Short) Handles txtcdLocalizacao.KeyPress
        Call Me.Controlador.txtcdLocalizacao_KeyPress(KeyAscii)
    End Sub

    Private Sub TxTcdLocalizacao_Leave() Handles txtcdLocalizacao.Leave
        Call Me.Controlador.txtcdLocalizacao_Leave()
    End Sub

    Private Sub TxtDsLocalizacao_Leave() Handles txtdsLocalizacao.Leave
        Call Me.Controlador.txtdsLocalizacao_Leave()
    End Sub

    Private Sub TXTDsResponsavel_Leave() Handles txtdsResponsavel.Leave
        Call Me.Controlador.txtdsResponsavel_Leave()
    End Sub

    Private Sub TxTSigla_Leave() Handles txtSigla.Leave
        Call Me.Controlador.txtSigla_Leave()
    End Sub

    Private Sub mskCdCentroCusto_ButtonClick() Handles mskCdCentroCusto.ButtonClick
        Call Me.Controlador.mskCdCentroCusto_ButtonClick()
    End Sub

    Private Sub mskCdCentroCusto_Leave(sender As Object, e As EventArgs) Handles mskCdCentroCusto.Leave
        Call Me.Controlador.mskCdCentroCusto_Leave()
    End Sub

    Private Sub mskCdCentroCusto_KeyPress(ByRef keyAscii As Short) Handles mskCdCentroCusto.KeyPress
        Call Me.Controlador.mskCdCentroCusto_KeyPress(keyAscii)
    End Sub

    Private Sub mskCdCentroCusto_KeyDown(ByRef keyCode As Short, ByRef shift As Short) Handles mskCdCentroCusto.KeyDown
        Call Me.Controlador.mskCdCentroCusto_KeyDown(keyCode, shift)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
