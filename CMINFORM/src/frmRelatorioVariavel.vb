' Windows form whose event handlers pass every user event on to a clrRelatorioVariavel controller.
' The controller is created the first time Controlador is read, and at that point it receives
' references to the form's masks, combo box, text boxes, option buttons, panels and button bar.
' Every handler reaches that one instance, so the controller acts directly on the live controls.
' The form itself only adjusts the two panels' borders and positions and sets its help context in
' Form_Load.
Imports SULibrary
Imports SUControls
Imports VBLibrary.ConstantesVB
Imports VBLibrary.Extenders

Partial Friend Class frmRelatorioVariavel
    Inherits SUForm
    Implements ISUFormControlado(Of clrRelatorioVariavel)

    ''' <summary>
    ''' Cached controller. It stays Nothing until Controlador is first read and is then reused by
    ''' every later handler call.
    ''' </summary>
    Private glfControlador As clrRelatorioVariavel

    Public ReadOnly Property Controlador() As clrRelatorioVariavel Implements ISUFormControlado(Of clrRelatorioVariavel).Controlador
        Get
            ' Lazy creation means the first event handler or Form_Load to run builds the
            ' controller. Later reads return the same object.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Function CriaAssociaControlador() As clrRelatorioVariavel Implements ISUFormControlado(Of clrRelatorioVariavel).CriaAssociaControlador
        ' Me is passed to the constructor, and each control is then assigned to a controller
        ' field. A control added to the form but not assigned here cannot be reached through those
        ' fields.
        CriaAssociaControlador = New clrRelatorioVariavel(Me)
        With CriaAssociaControlador
            .mskcdAlmoxarifado = mskcdAlmoxarifado
            .mskPeriodo1 = mskPeriodo1
            .mskPeriodo0 = mskPeriodo0
            .mskAno = mskAno
            .cboTipoDocumento = cboTipoDocumento
            .mskUnidadeGestora = mskUnidadeGestora
            .lblTipoDocumento = lblTipoDocumento
            .sbbButtonBar = sbbButtonBar
            .optNumero = optNumero
            .txtnrDocumento0 = txtnrDocumento0
            .txtnrDocumento1 = txtnrDocumento1
            .optPeriodo = optPeriodo
            .picPeriodo = picPeriodo
            .picNumero = picNumero
        End With
    End Function

    '@VBPG_DISABLE
    Private Sub cboTipoDocumento_Leave() Handles cboTipoDocumento.Leave
        Controlador.cboTipoDocumento_Leave()
    End Sub

    '@VBPG_DISABLE
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    '@VBPG_DISABLE
    Private Sub mskPeriodo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskPeriodo0.Enter, mskPeriodo1.Enter
        ' One handler serves both period masks. The controller uses sender to tell mskPeriodo0
        ' from mskPeriodo1.
        Controlador.mskPeriodo_Enter(sender, e)
    End Sub

    '@VBPG_DISABLE
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    '@VBPG_DISABLE
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    '@VBPG_DISABLE
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    '@VBPG_DISABLE
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    '@VBPG_DISABLE
    Private Sub Form_Load()
        ' The controller's load logic runs before the panel layout below, so any layout it sets
        ' for these panels is overridden.
        Controlador.Form_Load()
        Me.picPeriodo.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb_None
        Me.picNumero.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb_None
        ' Both panels get the same Top (660) and Left (180), so they occupy the same spot on the
        ' form.
        Me.picPeriodo.Top = 660
        Me.picPeriodo.Left = 180
        Me.picNumero.Top = 660
        Me.picNumero.Left = 180
        ' The help context comes from the controller rather than being fixed in the form.
        Me.HelpContextID = Controlador.formHelpContextID()
    End Sub

    '@VBPG_DISABLE
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    '@VBPG_DISABLE
    Private Sub mskAno_Leave() Handles mskAno.Leave
        Controlador.mskAno_Leave()
    End Sub

    '@VBPG_DISABLE
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    '@VBPG_DISABLE
    Private Sub mskPeriodo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskPeriodo0.Leave, mskPeriodo1.Leave
        Controlador.mskPeriodo_Leave(sender, e)
    End Sub

    '@VBPG_DISABLE
    Private Sub optNumero_Click() Handles optNumero.Click
        Controlador.optNumero_Click()
    End Sub

    '@VBPG_DISABLE
    Private Sub optPeriodo_Click() Handles optPeriodo.Click
        Controlador.optPeriodo_Click()
    End Sub

    '@VBPG_DISABLE
    Private Sub optPeriodo_Enter() Handles optPeriodo.Enter
        Controlador.optPeriodo_Enter()
    End Sub

    '@VBPG_DISABLE
    Private Sub txtnrDocumento0_ButtonClick() Handles txtnrDocumento0.ButtonClick
        Controlador.txtnrDocumento0_ButtonClick()
    End Sub

    '@VBPG_DISABLE
    Private Sub txtnrDocumento1_ButtonClick() Handles txtnrDocumento1.ButtonClick
        Controlador.txtnrDocumento1_ButtonClick()
    End Sub

    '@VBPG_DISABLE
    Private Sub txtnrDocumento_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtnrDocumento0.Leave, txtnrDocumento1.Leave
        ' Shared by both document-number boxes. sender identifies which box lost focus.
        Controlador.txtnrDocumento_Leave(sender, e)
    End Sub

End Class
