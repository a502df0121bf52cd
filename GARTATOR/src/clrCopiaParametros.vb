' Runs a dialog where the operator picks a user code and returns it to the caller through the
' shared modXLIB.glbParametro. OK writes the typed code there, and Cancel writes "0"; both then
' close the form. The caller sets Tag to the receiving user's code before the dialog is used.
' Leaving the code field checks that the user exists and differs from that receiver. The lookup
' button fills the field from a table query and then sends TAB, so focus moves on and the same
' Leave check runs on the chosen code.
Imports System.Windows.Forms
Imports SULibrary
Imports SUControls
Imports System
Imports [AS].Comum

Public Class clrCopiaParametros
    Inherits SUControlador
    Private _cmdCancelar As ISUCommandButton
    Public Property cmdCancelar() As ISUCommandButton
        Get
            cmdCancelar = _cmdCancelar
        End Get
        Set(ByVal value As ISUCommandButton)
            _cmdCancelar = value
        End Set
    End Property
    Private _cmdOK As ISUCommandButton
    Public Property cmdOK() As ISUCommandButton
        Get
            cmdOK = _cmdOK
        End Get
        Set(ByVal value As ISUCommandButton)
            _cmdOK = value
        End Set
    End Property
    Private _mskcdUsuario As ISUMask
    Public Property mskcdUsuario() As ISUMask
        Get
            mskcdUsuario = _mskcdUsuario
        End Get
        Set(ByVal value As ISUMask)
            _mskcdUsuario = value
        End Set
    End Property
    ''' <summary>
    ''' Code of the receiving user, compared numerically against the selected code when the code
    ''' field is left.
    ''' </summary>
    Private _Tag As String
    Public Property Tag() As String
        Get
            Tag = _Tag
        End Get
        Set(ByVal value As String)
            _Tag = value
        End Set
    End Property
    Public Sub cmdCancelar_Click()
        Try
            ' "0" tells the caller that no user was chosen.
            modXLIB.glbParametro = "0"
            modSULIB.supFechaForm(Form)
        Catch ex As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub cmdOK_Click()
        Try
            ' Whatever the field holds is returned as typed.
            modXLIB.glbParametro = mskcdUsuario.Text
            modSULIB.supFechaForm(Form)
        Catch ex As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub Form_Load()
        Try
            modSULIB.supTornaLabelTransparente(Form)
            modSULIB.supAtribuiPermissaoBotoes(Form)
        Catch ex As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mskcdUsuario_ButtonClick()
        Try
            ' The query reports its choice through the shared modSULIB.glbItemSelect, and an empty
            ' value means nothing was picked.
            modXLIB.funConsultaTabela(63, "", False)
            If modSULIB.glbItemSelect <> "" Then
                mskcdUsuario.Text = modSULIB.glbItemSelect
                ' Clears the shared selection so a later query does not reuse this pick.
                modSULIB.glbItemSelect = VBLibrary.VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If
        Catch ex As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub mskcdUsuario_Leave()
        Try
            ' Leaving the field by clicking Cancel skips all validation, so the dialog can be
            ' dismissed with a bad or empty code.
            If Form.ActiveControl6 Is cmdCancelar Then
                Exit Sub
            End If
            If Not modSULIB.supValidaCampo(mskcdUsuario) Then
                Exit Sub
            End If
            If Not modSULIB.supCampoPreenchido(mskcdUsuario) Then
                Exit Sub
            End If
            ' An empty description means no row in Usuario has this cdUsuario.
            mskcdUsuario.Description = modXLIB.funRetornoDescricao(mskcdUsuario.Text, "Usuario", "cdUsuario", "nmUsuario")
            If mskcdUsuario.Description <> "" Then
                ' Val compares numbers rather than text, so "007" matches a Tag of "7".
                If Val(mskcdUsuario.Text) = Val(Tag) Then
                    modSULIB.supSMsgBox("O usuário selecionado deve ser diferente do usuário receptor!", vbExclamation)
                    modSULIB.supVoltaCampo(mskcdUsuario)
                End If
            Else
                modSULIB.supSMsgBox("Usuário não encontrado!", vbExclamation)
                modSULIB.supVoltaCampo(mskcdUsuario)
            End If
        Catch ex As Exception
            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
End Class
