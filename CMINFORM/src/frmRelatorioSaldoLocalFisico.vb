' Acts as a thin view for a physical-location balance report. It forwards every event it handles
' to one controller object, which does the actual work. The controller receives references to the
' form's almoxarifado, material, local-físico and unidade-gestora inputs, its button bar and its
' description labels, so it can read and update them directly. It is created on the first read of
' Controlador and cached, so all handlers share the same instance and its state.
Option Strict Off
Option Explicit On
Imports SULibrary

Imports VB = Microsoft.VisualBasic

Partial Friend Class frmRelatorioSaldoLocalFisico
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrRelatorioSaldoLocalFisico)

    ''' <summary>
    ''' Cached controller; stays Nothing until Controlador is first read, then is reused for the
    ''' life of the form.
    ''' </summary>
    Dim glfControlador As clrRelatorioSaldoLocalFisico

    Public ReadOnly Property Controlador As clrRelatorioSaldoLocalFisico Implements ISUFormControlado(Of clrRelatorioSaldoLocalFisico).Controlador
        Get
            ' Creation is lazy, so the first event or call that touches Controlador builds it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Function CriaAssociaControlador() As clrRelatorioSaldoLocalFisico Implements ISUFormControlado(Of clrRelatorioSaldoLocalFisico).CriaAssociaControlador
        ' The initializer copies the current control references at creation time. If this runs
        ' before the designer has created the controls, the controller would hold Nothing for
        ' them.
        Return New clrRelatorioSaldoLocalFisico(Me) With {
                                                    .mskcdAlmoxarifado = mskcdAlmoxarifado,
                                                    .mskcdMaterial = mskcdMaterial,
                                                    .txtcdLocalFisico = txtcdLocalFisico,
                                                    .mskUnidadeGestora = mskUnidadeGestora,
                                                    .sbbButtonBar = sbbButtonBar,
                                                    .lbldaMaterial = lbldaMaterial,
                                                    .lbldsAlmoxarifado = lbldsAlmoxarifado,
                                                    .lbldsLocalFisico = lbldsLocalFisico
                                                    }
    End Function

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub txtcdLocalFisico_ClickButton() Handles txtcdLocalFisico.ButtonClick
        Controlador.txtcdLocalFisico_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift arrive ByRef so handlers can change the key. They are passed straight
    ''' through to the controller.
    ''' </summary>
    Private Sub txtcdLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtcdLocalFisico.KeyDown
        Controlador.txtcdLocalFisico_KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef, so assigning to it alters or suppresses the typed character.
    ''' </summary>
    Private Sub txtcdLocalFisico_KeyPress(ByRef KeyAscii As Short) Handles txtcdLocalFisico.KeyPress
        Controlador.txtcdLocalFisico_KeyPress(KeyAscii)
    End Sub

    Private Sub txtcdLocalFisico_Leave() Handles txtcdLocalFisico.Leave
        Controlador.txtcdLocalFisico_Leave()
    End Sub

End Class
