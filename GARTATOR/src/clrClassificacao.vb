' Drives a form that edits material classifications, each identified by a masked code and holding
' a description. Leaving the code field pads the code with zeros to the mask and loads the record
' into the shared clsClassificacaoMaterial object, which every handler reads or writes. Saving and
' deleting run inside a transaction, and they commit only after the update log succeeds, then
' clear the form. Limpa replaces the shared object, so Form_Load must call it before anything
' reads Mascara.
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports [AS].Atualizacao
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports CM.Comum

Public Class clrClassificacao
    Inherits SUControlador

    ''' <summary>
    ''' Recreated on every Limpa and released on unload, so a record loaded earlier never carries
    ''' over into a new entry.
    ''' </summary>
    Private clsClassificacaoMaterial As clsClassificacaoMaterial
    ''' <summary>
    ''' Set in Form_Load and cleared on the first paint, so the form is cleared exactly once after
    ''' it is first drawn.
    ''' </summary>
    Private locPrimeiraVezPaint As Boolean
    ''' <summary>
    ''' True only during the Limpa call made from Form_Load, which keeps that call from moving
    ''' focus.
    ''' </summary>
    Private locPrimeiraVez As Boolean


    ' *** CONSTRUTOR DA CLASSE ***
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ' *** SUBSTITUTOS PARA EVENTOS WITHEVENTS ***

    Public WithEvents sbbButtonBar As ISUButtonBar
    ''' <summary>
    ''' Filled from the loaded record, and its value reaches the shared object only through its
    ''' Leave handler.
    ''' </summary>
    Public WithEvents mskDsClassificacao As ISUMask
    Public WithEvents mskCdClassificacao As ISUMask
    Public WithEvents lblReduzido As ISULabel
    Public WithEvents lblCodigoReduzido As ISULabel


    Sub sbbButtonBar_Exclui()
        On Error GoTo trata_erro
        Dim locMsgErro As String = ""

        If Not supPermiteExclusao(Form, False, True) Then
            Exit Sub
        End If

        ' If the integrity check fails, nothing is deleted and focus goes back to the description.
        If Not clsClassificacaoMaterial.VerificaIntegridade(True) Then
            supVoltaCampo(mskDsClassificacao)
            Exit Sub
        End If

        If Not supConfirmaExclusao() Then
            supVoltaCampo(mskDsClassificacao)
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then
            Exit Sub
        End If

        supBeginTrans()

        ' When Exclui fails, it fills locMsgErro, which is shown after the rollback.
        If Not clsClassificacaoMaterial.Exclui(locMsgErro) Then
            supRollback()
            supSMsgBox(locMsgErro, vbExclamation + vbOKOnly)
            Exit Sub
        End If

        ' If the log call returns False, the code drops into trata_erro, which rolls back the open
        ' transaction and shows the translated Err message.
        If supLogAtualizacao(My.Forms.mdiPrincipal.mnuClasseMaterial, "EXC CLASSIFICACAO" & _
                           "-cdClassificacao:" & mskCdClassificacao.Text) Then
            supCommitTrans()

            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

            supLimpaForm(Form)
            Exit Sub
        End If
' Any runtime error after supBeginTrans rolls back through glbInTransacao, so a partial delete is
' never committed.
trata_erro:
        If glbInTransacao Then
            supRollback()
        End If
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume
    End Sub

    Sub sbbButtonBar_Grava()
        On Error GoTo trata_erro
        Dim locMsgErro As String = ""

        If Not supPermiteGravacao(Form, False, True) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskDsClassificacao) Then
            Exit Sub
        End If

        ' Once the description is filled, the object's level check on the code must pass before
        ' authorization is checked and the transaction starts.
        If Not clsClassificacaoMaterial.ConsisteNivelSuperior(mskCdClassificacao.Text) Then
            Exit Sub
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass
        supBeginTrans()

        If Not clsClassificacaoMaterial.Grava(locMsgErro) Then
            supRollback()
            supSMsgBox(locMsgErro, vbExclamation + vbOKOnly)
            Exit Sub
        End If

        ' Exclui is enabled only when a record with a reduced code above zero was loaded. For
        ' example, a loaded record with reduced code 7 logs "ALT CLASSIFICACAO-cdClassificacao:…",
        ' and any other save logs "INC …".
        If supLogAtualizacao(My.Forms.mdiPrincipal.mnuClasseMaterial, If(sbbButtonBar.Buttons("Exclui").Enabled, "ALT", "INC") & _
                                 " CLASSIFICACAO-cdClassificacao:" & mskCdClassificacao.Text) Then
            supCommitTrans()

            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

            supLimpaForm(Form)
            Exit Sub
        End If
trata_erro:
        If glbInTransacao Then
            supRollback()
        End If
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume
    End Sub

    Sub mskCdClassificacao_ButtonClick()
        On Error GoTo trata_erro

        clsClassificacaoMaterial.ConsultaTabela()

        ' After the lookup dialog, a non-empty global selection is formatted with the mask. Tab
        ' then moves focus out of the field, which runs the Leave lookup for that code.
        If glbItemSelect <> "" Then
            mskCdClassificacao.Text = supEditaMascara(glbItemSelect, clsClassificacaoMaterial.Mascara)
            SendKeys("{TAB}", False)
        End If
        Exit Sub
trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume
    End Sub

    Sub sbbButtonBar_Limpa()

        On Error GoTo trata_erro

        ' A fresh object starts the entry, and it takes its Sistema from the global system before
        ' any lookup.
        clsClassificacaoMaterial = Nothing
        clsClassificacaoMaterial = New clsClassificacaoMaterial
        clsClassificacaoMaterial.Sistema = glbSistema

        mskCdClassificacao.Clear()
        mskDsClassificacao.Clear()

        lblReduzido.Visible = False
        lblCodigoReduzido.Caption = ""
        lblCodigoReduzido.Visible = False

        ' Both actions stay disabled until a code is accepted in mskCdClassificacao_Leave.
        sbbButtonBar.Buttons("Grava").Enabled = False
        sbbButtonBar.Buttons("Exclui").Enabled = False

        mskCdClassificacao.Enabled = True
        ' The first call comes from Form_Load before the form is shown, so it skips moving focus.
        If Not locPrimeiraVez Then supVoltaCampo(mskCdClassificacao)

        locPrimeiraVez = False

        Exit Sub
trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        Exit Sub
        Resume
    End Sub

    Sub Form_Load()


        On Error GoTo trata_erro

        supAtribuiPermissaoBotoes(Form)
        supCentralizaForm(Form)

        locPrimeiraVez = True
        locPrimeiraVezPaint = True

        sbbButtonBar_Limpa()

        ' The mask comes from the object created by the Limpa call above, and it is applied to the
        ' control only outside the desktop environment.
        If Not supAmbienteDesktop() Then mskCdClassificacao.Mask = clsClassificacaoMaterial.Mascara

        Exit Sub
trata_erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbExclamation + vbOKOnly)
        Exit Sub
        Resume
    End Sub

    Sub Form_Paint()
        Try
            If locPrimeiraVezPaint Then
                locPrimeiraVezPaint = False
                supLimpaForm(Form)
            End If
        Catch excErro As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub


    Sub Form_Unload(ByRef Cancel As Short)

        clsClassificacaoMaterial = Nothing

    End Sub


    '4MUNICIPIO
    Sub mskCdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            ' Shift+Insert (Shift = 1) and Delete are swallowed by zeroing KeyCode, and the
            ' character with code 255 is sent in their place.
            If KeyCode = Keys.Insert And Shift = 1 Then
                KeyCode = 0
                SendKeys(VB6VariantMethods.Chr6(255), False)
            End If

            If KeyCode = Keys.Delete Then
                KeyCode = 0
                SendKeys(VB6VariantMethods.Chr6(255), False)
            End If
        Catch excErro As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    '4MUNICIPIO
    Sub mskCdClassificacao_KeyPress(ByRef KeyAscii As Short)
        Try
            ' Each keystroke is filtered against the object's mask.
            supDigitaMascara(mskCdClassificacao, KeyAscii, clsClassificacaoMaterial.Mascara)
        Catch excErro As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Sub mskCdClassificacao_Leave()
        Try
            If Not supValidaCampo(mskCdClassificacao) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskCdClassificacao) Then
                Exit Sub
            End If

            ' The code is padded with "0" to the material classification mask before lookup.
            mskCdClassificacao.Text = supCompletaMascara(mskCdClassificacao.Text, clsClassificacaoMaterial.Mascara, "0")

            ' When the load succeeds, the code is locked so the record key can't change while it
            ' is being edited. When it fails, focus goes back to the code field.
            If clsClassificacaoMaterial.InicializaContainer(mskCdClassificacao.Text) Then
                mskDsClassificacao.Text = clsClassificacaoMaterial.dsClassificacao
                mskCdClassificacao.Enabled = False

                sbbButtonBar.Buttons("Grava").Enabled = True

                ' Deletion is offered only for a record whose reduced code is above zero, and that
                ' code is shown. Otherwise only saving is enabled.
                If clsClassificacaoMaterial.cdClasseReduzido > 0 Then
                    lblCodigoReduzido.Caption = VB6Methods.Str6(clsClassificacaoMaterial.cdClasseReduzido)
                    lblReduzido.Visible = True
                    lblCodigoReduzido.Visible = True
                    sbbButtonBar.Buttons("Exclui").Enabled = True
                End If
            Else
                supVoltaCampo(mskCdClassificacao)
            End If
        Catch excErro As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Sub mskDsClassificacao_Leave()
        Try
            If Not supValidaCampo(mskDsClassificacao) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskDsClassificacao) Then
                Exit Sub
            End If

            ' The text is copied into the object only when it passes validation and is filled, and
            ' Grava saves the object rather than the control.
            clsClassificacaoMaterial.dsClassificacao = mskDsClassificacao.Text
        Catch excErro As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

End Class
