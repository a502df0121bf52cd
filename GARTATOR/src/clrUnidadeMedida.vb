' Drives a unit-of-measure maintenance form around one shared clsUnidade record object, which
' sbbButtonBar_Limpa recreates. Leaving the code field loads a record into that object, and each
' field's Leave handler validates its input and copies it back. Grava and Exclui then save or
' delete the object inside a transaction that also writes an audit log entry. Form_Load fills the
' travel-type combo and decides whether the TCE unit field is shown, and the first paint clears
' the form. Handlers that touch clsUnidade rely on Limpa having created it first.
Imports SULibrary
Imports [AS].Comum
Imports VisualBasic6_Support
Imports VBLibrary.VBRUN

Public Class clrUnidadeMedida : Inherits SULibrary.SUControlador
    ''' <summary>
    ''' Record being edited: replaced with a new instance on each Limpa and released on unload,
    ''' filled by the Leave handlers and acted on by Grava and Exclui.
    ''' </summary>
    Private clsUnidade              As [AS].Comum.clsUnidadeMedida
    ''' <summary>
    ''' Set in Form_Load and cleared on the first Form_Paint, so the form is cleared only on its
    ''' first paint.
    ''' </summary>
    Private locPrimeiraVez          As Boolean

    Public WithEvents mskcdUnidadeMedida        As SUControls.ISUMask
    Public WithEvents mskSGUnidadeMedidaTCE     As SUControls.ISUMask
    Public WithEvents sbbButtonBar              As SUControls.ISUButtonBar
    Public WithEvents txtdsUnidadeMedida        As SUControls.ISUMask
    Public WithEvents txtsgUnidadeMedida        As SUControls.ISUMask
    Public WithEvents lblTipoDeslocamentoTCE    As SUControls.ISULabel
    Public WithEvents cboTipoDeslocamentoTCE    As SUControls.ISUComboBox

    ''' <summary>
    ''' The lookup returns its choice through glbItemSelect; writing it into the code field and
    ''' sending Tab moves focus on, so mskcdUnidadeMedida_Leave loads the chosen record.
    ''' </summary>
    Public Sub mskcdUnidadeMedida_ButtonClick()
        Try

            clsUnidade.ConsultaTabela

            supVoltaCampo(Me.mskcdUnidadeMedida)

            If glbItemSelect <> "" Then
                Me.mskcdUnidadeMedida.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch Except As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try
    End Sub

    Public Sub mskSGUnidadeMedidaTCE_ButtonClick()
        Try

            ' The lookup is filtered by the municipality's state and country; a result of Nothing
            ' means nothing was picked, and the field is left unchanged.
            Dim strCodigo As String = funConsultaUnidadeMedidaTCE(glbPrefeitura.sgUF, glbPrefeitura.cdPais, glbPrefeitura.cdUF)

            If Not strCodigo = Nothing Then
                Me.mskSGUnidadeMedidaTCE.Text = strCodigo
                SendKeys("{TAB}", False)
            End If

        Catch Except As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' An empty description means the typed TCE code is unknown, so focus returns to the field;
    ''' otherwise the TCE unit's primary key is stored as the foreign key and the text is shown
    ''' uppercased.
    ''' </summary>
    Public Sub mskSGUnidadeMedidaTCE_Leave()
        If supValidaCampo(Me.mskSGUnidadeMedidaTCE) AndAlso supCampoPreenchido(Me.mskSGUnidadeMedidaTCE) Then
            Me.mskSGUnidadeMedidaTCE.Description = funRetornaDescricaoUnidadeMedidaTCE(Me.mskSGUnidadeMedidaTCE.Text, glbPrefeitura.cdPais, glbPrefeitura.cdUF)
            If Me.mskSGUnidadeMedidaTCE.Description = "" Then
                supVoltaCampo(Me.mskSGUnidadeMedidaTCE)
            Else
                clsUnidade.FK_Unidade_Medida_TCE = funRetornaPKIDSGUnidadeMedidaTCE(Me.mskSGUnidadeMedidaTCE.Text)
                Me.mskSGUnidadeMedidaTCE.Text = UCase(Me.mskSGUnidadeMedidaTCE.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Steps run in this order: delete permission, integrity check, user confirmation, menu
    ''' authorization, then delete plus log in one transaction, so a failed log also undoes the
    ''' delete.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        On Error GoTo TrataErro

        Dim strErro As String

        strErro = ""

        If Not supPermiteExclusao(MyBase.Form, False, True) Then Exit Sub

        If Not clsUnidade.VerificaIntegridade(True, False) Then
            supVoltaCampo(Me.txtdsUnidadeMedida)
            Exit Sub
        End If

        If supConfirmaExclusao() Then

            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub

            Screen6.MousePointer = MousePointerConstants.vbHourglass

            supBeginTrans()

            ' strErro carries a business message from Exclui; TrataErro shows it and clears the
            ' form, while a runtime error with no message leaves the form as it was.
            If Not clsUnidade.Exclui(strErro) Then
                GoTo TrataErro
            End If

            If Not supLogAtualizacao(sbbButtonBar.Menu, "Exc UnidadeMedida - cdUnidadeMedida = " & Me.mskcdUnidadeMedida.Text) Then
                GoTo TrataErro
            End If

            supCommitTrans()

' Reached after a commit, or from TrataErro when strErro is set; either way the form is cleared
' for the next entry.
TerminaRotina:
            '*
            '*  Termina a rotina
            '*

            Screen6.MousePointer = MousePointerConstants.vbDefault
            supLimpaForm(MyBase.Form)

            Exit Sub

' Also the target of On Error for any runtime error in the method; the glbInTransacao check keeps
' errors raised before supBeginTrans from attempting a rollback.
TrataErro:
            '*
            '*  Faz o roolback da transação
            '*

            If glbInTransacao Then supRollback()
            '*
            '*   Termina a rotina
            '*

            Screen6.MousePointer = MousePointerConstants.vbDefault

            If strErro <> "" Then
                supSMsgBox(strErro, vbOKOnly + vbCritical)
                GoTo TerminaRotina
            Else
                supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
            End If

        End If
    End Sub

    ''' <summary>
    ''' The TCE code is required only while its field is visible; Grava and the log entry share one
    ''' transaction, so either failure rolls both back.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        On Error GoTo TrataErro

        Dim strErro As String

        strErro = ""

        If Not supPermiteGravacao(MyBase.Form, False, True) Then Exit Sub

        If Not supCampoPreenchido(txtdsUnidadeMedida) Then Exit Sub
        If Not supCampoPreenchido(txtsgUnidadeMedida) Then Exit Sub
        If Me.mskSGUnidadeMedidaTCE.Visible Then
            If Not supCampoPreenchido(Me.mskSGUnidadeMedidaTCE) Then Exit Sub
        End If

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        supBeginTrans()

        If Not clsUnidade.Grava(strErro) Then
            GoTo TrataErro
        End If

        ' An empty code field marks a new record and tags the log "Inc"; otherwise it is "Alt"
        ' with the existing code, e.g. code 15 logs "Alt UnidadeMedida - cdUnidadeMedida = 15".
        If Not supLogAtualizacao(sbbButtonBar.Menu, _
                                 If(Me.mskcdUnidadeMedida.Text <> "", "Alt ", "Inc ") & _
                                 "UnidadeMedida - cdUnidadeMedida = " & Me.mskcdUnidadeMedida.Text) Then
            GoTo TrataErro
        End If

        supCommitTrans()

        ' For an insert, the field is still empty, so the code assigned during Grava is read back
        ' from clsUnidade and shown to the user.
        If String.IsNullOrEmpty(Me.mskcdUnidadeMedida.Text) Then
            supSMsgBox("Unidade de Medida cadastrada sob o código " & clsUnidade.cdUnidadeMedida & ".", vbInformation)
        End If

TerminaRotina:
        '*
        '*  Termina a rotina
        '*
        Screen6.MousePointer = MousePointerConstants.vbDefault
        supLimpaForm(MyBase.Form)

        Exit Sub

' A business message is shown as a warning and the form is cleared; a runtime error is shown as
' critical and the form is kept so the user can retry.
TrataErro:
        '*
        '*  Faz o roolback da transação
        '*
        If glbInTransacao Then supRollback()
        '*
        '*   Termina a rotina
        '*
        If strErro <> "" Then
            supSMsgBox(strErro, vbOKOnly + vbExclamation)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            supLimpaForm(MyBase.Form)
        Else
            Screen6.MousePointer = MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End If
        Exit Sub

        Resume
    End Sub

    ''' <summary>
    ''' Resets to a new record bound to the current system. Grava and Exclui stay disabled and the
    ''' code field is enabled until mskcdUnidadeMedida_Leave loads a code.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try

            clsUnidade = Nothing
            clsUnidade = New [AS].Comum.clsUnidadeMedida

            clsUnidade.Sistema = glbSistema

            Me.sbbButtonBar.Buttons("Grava").Enabled = False
            Me.sbbButtonBar.Buttons("Exclui").Enabled = False

            Me.mskcdUnidadeMedida.Enabled = True

            Me.lblTipoDeslocamentoTCE.Visible = False
            Me.cboTipoDeslocamentoTCE.Visible = False

            ' The travel-type combo appears only for BA municipalities outside Afol. The system
            ' must be ContasMunicipais, be integrated with AF, or be integrated with CM where CM
            ' itself is integrated with AF.
            If glbPrefeitura.UF = [AS].Comum.enuUF.BA AndAlso glbSistema.Sistema <> [AS].Comum.enuSistemas.Afol Then
                If glbSistema.Sistema = [AS].Comum.enuSistemas.ContasMunicipais Or glbSistema.IntegracaoAF.Integrado Then
                    Me.cboTipoDeslocamentoTCE.Visible = True
                    Me.lblTipoDeslocamentoTCE.Visible = True
                ElseIf glbSistema.IntegracaoCM.Integrado AndAlso glbSistema.IntegracaoCM.IntegracaoAF.Integrado Then
                    Me.cboTipoDeslocamentoTCE.Visible = True
                    Me.lblTipoDeslocamentoTCE.Visible = True
                End If
            End If

            mskcdUnidadeMedida.Clear()
            txtdsUnidadeMedida.Clear()
            txtsgUnidadeMedida.Clear()
            Me.mskSGUnidadeMedidaTCE.Clear()
            ' Index 0 is the blank entry added in Form_Load, whose ItemData is 0.
            Me.cboTipoDeslocamentoTCE.ListIndex = 0

            supVoltaCampo(mskcdUnidadeMedida)

        Catch Except As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try
    End Sub

    Public Sub Form_Load()
        locPrimeiraVez = True

        Try

            supTornaLabelTransparente(MyBase.Form)
            supAtribuiPermissaoBotoes(MyBase.Form)
            supCentralizaForm(MyBase.Form)

            ' ItemData holds the code stored in cdTipoDeslocamentoTCE: 0 for the blank entry, and
            ' 1 to 3 matching each item's leading number.
            Me.cboTipoDeslocamentoTCE.AddItem("", -1)
            Me.cboTipoDeslocamentoTCE.ItemData(Me.cboTipoDeslocamentoTCE.NewIndex) = 0

            Me.cboTipoDeslocamentoTCE.AddItem("01 - Quilômetros", -1)
            Me.cboTipoDeslocamentoTCE.ItemData(Me.cboTipoDeslocamentoTCE.NewIndex) = 1

            Me.cboTipoDeslocamentoTCE.AddItem("02 - Horas", -1)
            Me.cboTipoDeslocamentoTCE.ItemData(Me.cboTipoDeslocamentoTCE.NewIndex) = 2

            Me.cboTipoDeslocamentoTCE.AddItem("03 - Milhas", -1)
            Me.cboTipoDeslocamentoTCE.ItemData(Me.cboTipoDeslocamentoTCE.NewIndex) = 3

            ' The TCE unit field is shown only for RJ. In Almoxarifado it is always shown, in
            ' Licitacoes only when integrated with LC, and in ContasMunicipais only when
            ' integrated with CM and that with LC.
            Me.mskSGUnidadeMedidaTCE.Visible = False

            If glbPrefeitura.UF = enuUF.RJ Then

                Me.mskSGUnidadeMedidaTCE.Caption = "Unidade de Medida - TCE/" & glbPrefeitura.sgUF

                Select Case glbSistema.Sistema
                    Case enuSistemas.ContasMunicipais
                        If glbSistema.IntegracaoCM.Integrado And glbSistema.IntegracaoCM.IntegracaoLC.Integrado Then
                            Me.mskSGUnidadeMedidaTCE.Visible = True
                        End If
                    Case enuSistemas.Licitacoes
                        If glbSistema.IntegracaoLC.Integrado Then
                            Me.mskSGUnidadeMedidaTCE.Visible = True
                        End If
                    Case enuSistemas.Almoxarifado
                        Me.mskSGUnidadeMedidaTCE.Visible = True
                End Select
            End If

        Catch Except As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try

    End Sub

    Public Sub Form_Paint()
        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Me.Form)

            End If

        Catch Except As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try
    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)
        clsUnidade = Nothing
    End Sub

    ''' <summary>
    ''' Val turns empty or non-numeric text into 0. A successful load locks the code field and
    ''' enables Grava. Only when cdUnidadeMedida comes back positive is Exclui enabled and the
    ''' fields filled from the record.
    ''' </summary>
    Public Sub mskcdUnidadeMedida_Leave()
        On Error GoTo Erro_Mask_Change

        If Not supValidaCampo(mskcdUnidadeMedida) Then
            Exit Sub
        End If

        If clsUnidade.InicializaContainer(Val(mskcdUnidadeMedida.Text), True) Then

            Me.mskcdUnidadeMedida.Enabled = False
            Me.sbbButtonBar.Buttons("Grava").Enabled = supPermiteGravacao(MyBase.Form, False, False)

            If clsUnidade.cdUnidadeMedida > 0 Then

                Me.sbbButtonBar.Buttons("Exclui").Enabled = supPermiteExclusao(MyBase.Form, False, False)

                Me.txtdsUnidadeMedida.Text = clsUnidade.dsUnidadeMedida
                Me.txtsgUnidadeMedida.Text = clsUnidade.sgUnidadeMedida

                ' A stored code with no matching combo item falls back to the blank entry.
                If Not funTrataOpcaoComboBox(Me.cboTipoDeslocamentoTCE, clsUnidade.cdTipoDeslocamentoTCE) Then
                    Me.cboTipoDeslocamentoTCE.ListIndex = 0
                End If

                If Me.mskSGUnidadeMedidaTCE.Visible Then
                    ' The stored foreign key is turned back into the displayed TCE code; the
                    ' description is looked up only when a code was found.
                    Me.mskSGUnidadeMedidaTCE.Text = funRetornaSGUnidadeMedidaTCE(clsUnidade.FK_Unidade_Medida_TCE)
                    If Not Me.mskSGUnidadeMedidaTCE.Text = Nothing Then
                        Me.mskSGUnidadeMedidaTCE.Description = funRetornaDescricaoUnidadeMedidaTCE(Me.mskSGUnidadeMedidaTCE.Text, glbPrefeitura.cdPais, glbPrefeitura.cdUF)
                    End If
                End If

            End If
        Else
            supVoltaCampo(mskcdUnidadeMedida)
        End If

        Exit Sub

Erro_Mask_Change:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        Exit Sub

        Resume
    End Sub

    ''' <summary>
    ''' For BA, a description that differs from the one held in clsUnidade must pass
    ''' VerificaIntegridade. On failure the old text is restored and clsUnidade is left unchanged;
    ''' unchanged text skips the check.
    ''' </summary>
    Public Sub txtdsUnidadeMedida_Leave()
        If supValidaCampo(txtdsUnidadeMedida) Then
            If supCampoPreenchido(txtdsUnidadeMedida) Then
                If glbPrefeitura.UF = enuUF.BA AndAlso clsUnidade.dsUnidadeMedida <> Me.txtdsUnidadeMedida.Text Then
                    If Not clsUnidade.VerificaIntegridade(True, True) Then
                        Me.txtdsUnidadeMedida.Text = clsUnidade.dsUnidadeMedida
                        Exit Sub
                    End If
                End If
                clsUnidade.dsUnidadeMedida = Me.txtdsUnidadeMedida.Text
            End If
        End If
    End Sub

    Public Sub txtsgUnidadeMedida_Leave()
        Try

            If supValidaCampo(txtsgUnidadeMedida) Then
                If supCampoPreenchido(txtsgUnidadeMedida) Then
                    ' The sigla must pass funValidaSigla before the BA integrity check; on failure
                    ' focus returns and clsUnidade keeps its old sigla.
                    If Not clsUnidade.funValidaSigla(txtsgUnidadeMedida.Text, True) Then
                        supVoltaCampo(Me.txtsgUnidadeMedida)
                        Exit Sub
                    End If
                    If glbPrefeitura.UF = enuUF.BA AndAlso clsUnidade.sgUnidadeMedida <> Me.txtsgUnidadeMedida.Text Then
                        If Not clsUnidade.VerificaIntegridade(True, True) Then
                            Me.txtsgUnidadeMedida.Text = clsUnidade.sgUnidadeMedida
                            Exit Sub
                        End If
                    End If
                    clsUnidade.sgUnidadeMedida = Me.txtsgUnidadeMedida.Text
                End If
            End If

        Catch Except As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' ListIndex -1 means no selection, so clsUnidade keeps its previous travel-type code.
    ''' </summary>
    Public Sub cboTipoDeslocamentoTCE_Leave()
        If Me.cboTipoDeslocamentoTCE.ListIndex <> -1 Then
            clsUnidade.cdTipoDeslocamentoTCE = Me.cboTipoDeslocamentoTCE.ItemData(Me.cboTipoDeslocamentoTCE.ListIndex)
        End If
    End Sub

    ''' <summary>
    ''' With a positive code, selects the item whose ItemData matches and returns True (-1 as
    ''' Short), or False (0) if none matches. Example: code 2 selects "02 - Horas" at index 2. With
    ''' code 0 or less, returns True when nothing is selected, else the selected ItemData; the blank
    ''' entry gives 0.
    ''' </summary>
    Private Function funTrataOpcaoComboBox(parCombo As SUControls.ISUComboBox, _
                                           parCodigo As Short) As Short
        On Error GoTo Erro_Tratamento

        If parCodigo > 0 Then

            funTrataOpcaoComboBox = False

            For i As Short = 0 To parCombo.ListCount - 1
                If parCombo.ItemData(i) = parCodigo Then
                    parCombo.ListIndex = i
                    funTrataOpcaoComboBox = True
                    Exit Function
                End If
            Next

            Exit Function

        Else

            If parCombo.ListIndex < 0 Then
                funTrataOpcaoComboBox = True
            ElseIf parCombo.ListIndex >= 0 Then
                funTrataOpcaoComboBox = parCombo.ItemData(parCombo.ListIndex)
            End If

            Exit Function

        End If

        Exit Function

Erro_Tratamento:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)

        Exit Function

        Resume
    End Function

    ''' <summary>
    ''' Binds the controller to its form, which the handlers reach through MyBase.Form.
    ''' </summary>
    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

End Class
