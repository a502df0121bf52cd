' Controller for a form that registers an "integrante" by code, name and CPF. It loads, saves or
' deletes a record through one glfIntegrante object that lives as long as the form. Form_Load
' resets that object with Inicializa(0) and hides Grava and Exclui. Leaving the code field loads a
' record and shows the buttons. Grava checks name and CPF before it writes. A successful save or
' delete calls sbbButtonBar_Limpa, which resets the fields, the buttons and the object's ID and
' Codigo so the next entry starts from nothing.
Imports SULibrary
Imports [AS].Comum

Public Class clrCadastroIntegrante
    Inherits SULibrary.SUControlador
    ''' <summary>
    ''' Every handler shares this object, so Grava and Exclui act on whichever record the last
    ''' Inicializa loaded.
    ''' </summary>
    Dim glfIntegrante As New Global.CM.Comum.clsCadastroIntegrante
    Dim locPrimeiraVez As Boolean = True

#Region "CONTROLES"
    Public Property mskCdIntegrante As SUControls.ISUMask
    Public Property txtNome As SUControls.ISUMask
    Public Property mskNrCPF As SUControls.ISUMask
    Public Property sbbButtonBar As SUControls.ISUButtonBar
#End Region

#Region "EVENTOS"
#Region "CONTROLES"
    ''' <summary>
    ''' Only a positive result from the lookup is copied into the field, so a lookup that returns 0
    ''' or less leaves the current code untouched.
    ''' </summary>
    Public Sub mskCdIntegrante_ButtonClick()
        Dim locCodIntegrante As Integer = glfIntegrante.ConsultaF2
        If locCodIntegrante > 0 Then mskCdIntegrante.Text = locCodIntegrante.ToString
    End Sub
    Public Sub mskCdIntegrante_Leave()
        If Not supValidaCampo(mskCdIntegrante) Then Exit Sub

        ' An empty code is turned into 0 before RetornaID. If that lookup fails, the empty field
        ' lets the form carry on as a new entry instead of reporting an unknown code.
        If glfIntegrante.Inicializa(glfIntegrante.RetornaID(IIf(String.IsNullOrEmpty(mskCdIntegrante.Text), 0, mskCdIntegrante.Text))) Then
            Me.txtNome.Text = glfIntegrante.Nome
            Me.mskNrCPF.Text = glfIntegrante.CPF
            Me.sbbButtonBar.Buttons("Exclui").Visible = True
        Else
            ' Only a code that was typed and not found raises the message and returns focus; an
            ' empty code falls through and unlocks Grava for an insert.
            If Not String.IsNullOrEmpty(Me.mskCdIntegrante.Text) Then
                supMsgBox("Integrante não cadastrado.", vbExclamation)
                supVoltaCampo(Me.mskCdIntegrante)
                Exit Sub
            End If
        End If
        ' The code field is locked after a lookup so the loaded record stays fixed until Limpa
        ' enables the field again.
        mskCdIntegrante.Enabled = False
        Me.sbbButtonBar.Buttons("Grava").Visible = True
    End Sub
#End Region

#Region "FORMULÁRIO"
    Public Sub Form_Load()
        On Error GoTo trata
        glfIntegrante.Inicializa(0)

        modXLIB.funMudaHelp(Form)
        supTornaLabelTransparente(Form)
        supAtribuiPermissaoBotoes(Form)
        Me.sbbButtonBar.Buttons("Exclui").Visible = False
        Me.sbbButtonBar.Buttons("Grava").Visible = False
        supCentralizaForm(Form)
        Exit Sub
trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
    End Sub

    Public Sub Form_Paint()
        On Error GoTo TrataFormPaint

        'Somente atualiza dados se for a primeira vez
        If locPrimeiraVez Then
            locPrimeiraVez = False
            supLimpaForm(Form)
        End If
        Exit Sub

TrataFormPaint:
        supSMsgBox(supRetornaErroTraduzido(ERR), vbCritical)
    End Sub

    Public Sub sbbButtonBar_Grava()
        On Error GoTo trata
        If ValidaCampos() = False Then Exit Sub

        glfIntegrante.Nome = txtNome.Text
        glfIntegrante.CPF = mskNrCPF.Text

        ' The form is cleared only when Grava returns True; on failure the typed values stay so
        ' they can be corrected.
        If glfIntegrante.Grava = True Then
            sbbButtonBar_Limpa()
        End If
        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
    End Sub

    Public Sub sbbButtonBar_Limpa()
        sbbButtonBar.Buttons("Grava").Visible = False
        sbbButtonBar.Buttons("Exclui").Visible = False

        Me.mskCdIntegrante.Enabled = True
        Me.mskCdIntegrante.Clear()
        Me.mskNrCPF.Clear()
        Me.txtNome.Clear()

        ' Zeroing ID and Codigo detaches the object from the record just saved or deleted; Nome
        ' and CPF are not reset here and are overwritten by the next Grava or Inicializa.
        glfIntegrante.ID = 0
        glfIntegrante.Codigo = 0
        Call supVoltaCampo(Me.mskCdIntegrante)
    End Sub

    Public Sub sbbButtonBar_Exclui()
        On Error GoTo trata

        If glfIntegrante.Exclui() = True Then sbbButtonBar_Limpa()
        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
    End Sub

    Private Function ValidaCampos() As Boolean
        ValidaCampos = False
        ' AndAlso stops at the first failure, so a blank name means the CPF is not checked and no
        ' CPF message appears.
        If ValidaNome() = True AndAlso ValidaNrCPF() = True Then ValidaCampos = True
    End Function

    Private Function ValidaNrCPF() As Boolean
        ValidaNrCPF = False
        ' A blank CPF returns False without any message, so Grava quietly does nothing until a CPF
        ' is typed.
        If supCampoPreenchido(mskNrCPF) Then
            If supValidaCPF(mskNrCPF) = False Then
                Call supSMsgBox("CPF Inválido.", vbExclamation)
                Call supVoltaCampo(mskNrCPF)
            ElseIf glfIntegrante.ExisteCPF(mskNrCPF.Text) Then
                Call supSMsgBox("CPF informado esta sendo utilizado por outro integrante.", vbExclamation)
                Call supVoltaCampo(mskNrCPF)
            Else
                ValidaNrCPF = True
            End If
        End If
    End Function

    Private Function ValidaNome() As Boolean
        ValidaNome = False
        If supCampoPreenchido(txtNome) Then ValidaNome = True
    End Function

    ''' <summary>
    ''' The Leave handlers validate only to give early feedback and discard the result; Grava runs
    ''' the same checks again through ValidaCampos.
    ''' </summary>
    Public Sub mskNrCPF_Leave()
        If supValidaCampo(mskNrCPF) Then
            Call ValidaNrCPF()
        End If
    End Sub

    Public Sub txtNome_Leave()
        If supValidaCampo(txtNome) Then
            Call ValidaNome()
        End If
    End Sub
#End Region

#End Region

#Region "MÉTODOS"

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

#End Region

End Class
