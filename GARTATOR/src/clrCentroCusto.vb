' Controller for a cost-centre form keyed by fiscal year and code. Form_Load calls
' sbbButtonBar_Limpa, which creates a fresh glfCentroCusto, fills in the current year and puts
' focus on it. Leaving the year loads that year's mask into the object and records the mask's ID.
' Leaving the code pads the code to the mask and loads the record by year and code, which decides
' whether Grava and Exclui are enabled. The year must therefore be handled before the code,
' because KeyPress, Leave and the lookup all read glfCentroCusto.Mascara. Grava and Exclui run the
' change and a log entry in one transaction, roll back if either fails, and clear the form after
' the commit.
Imports SULibrary

Public Class clrCentroCusto
    Inherits SULibrary.SUControlador

#Region "DECLARAÇÕES"
    ''' <summary>
    ''' The object is not created here; sbbButtonBar_Limpa creates it, so every handler relies on
    ''' Form_Load having called Limpa first.
    ''' </summary>
    Dim glfCentroCusto As Global.CM.Comum.clsCentroCusto
    Dim locPrimeiraVez As Boolean
#End Region

#Region "CONTROLES"

    Public Property sbbButtonBar As SUControls.ISUButtonBar
    Public Property mskDsCentroCusto As SUControls.ISUMask
    Public Property mskCdCentroCusto As SUControls.ISUMask
    Public Property mskdsResponsavel As SUControls.ISUMask
    Public Property mskdtAnoExercicio As SUControls.ISUMask

#End Region

#Region "EVENTOS"

#Region "BOTÕES"

    Public Sub sbbButtonBar_Exclui()
        On Error GoTo trata
        Dim locMsg As String = ""

        ' The checks run in this order: permission, referential integrity, user confirmation, then
        ' authorization. A refusal at integrity or confirmation sends focus back to the
        ' description.
        If Not supPermiteExclusao(Form, False) Then Exit Sub

        If Not glfCentroCusto.VerificaIntegridade(True) Then
            supVoltaCampo(mskDsCentroCusto)
            Exit Sub
        End If

        If Not supConfirmaExclusao() Then
            supVoltaCampo(mskDsCentroCusto)
            Exit Sub
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' After this point each exit either rolls back or commits. The trata handler also rolls
        ' back while glbInTransacao is set, so an error in the middle does not leave the
        ' transaction open.
        Call supBeginTrans()

        If Not glfCentroCusto.Exclui(sbbButtonBar.Menu, locMsg) Then
            Call supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Call supSMsgBox(locMsg, vbExclamation)
            Exit Sub
        End If

        ' A failed log write also rolls back the deletion, so a delete is committed only together
        ' with its log entry.
        If Not supLogAtualizacao(mdiPrincipal.mnuClasseMaterial, "EXC CLASSIFICACAO-cdClassificacao:" & mskCdCentroCusto.Text) Then
            Call supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Call supCommitTrans()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Call supLimpaForm(Form)
        Exit Sub

trata:
        If glbInTransacao Then Call supRollback()
        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
        Resume
    End Sub

    Public Sub sbbButtonBar_Grava()
        On Error GoTo trata
        Dim locMsg As String = ""

        If Not supPermiteGravacao(Form) Then Exit Sub

        If Not supCampoPreenchido(mskDsCentroCusto) Then Exit Sub
        If Not glfCentroCusto.ConsisteNivelSuperior(mskCdCentroCusto.Text) Then Exit Sub

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

        ' Val reads only the leading number of the text, so a blank or all-zero code gives 0 and
        ' is rejected even if the mask accepted it.
        If Val(mskCdCentroCusto.Text) <= 0 Then
            supSMsgBox("Valor informado não é válido.", vbExclamation)
            supVoltaCampo(mskCdCentroCusto)
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        glfCentroCusto.Descricao = mskDsCentroCusto.Text
        glfCentroCusto.Nome_Responsavel = mskdsResponsavel.Text
        ' Codigo takes the text exactly as shown, which includes the padding supCompletaMascara
        ' added when the field was left.
        glfCentroCusto.Codigo = mskCdCentroCusto.Text

        Call supBeginTrans()
        If Not glfCentroCusto.Grava(sbbButtonBar.Menu, locMsg) Then
            Call supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Call supSMsgBox(locMsg, vbExclamation)
            Exit Sub
        End If

        ' Exclui is enabled only after mskCdCentroCusto_Leave loaded an existing record, so its
        ' state picks ALT for an edit and INC for a new code.
        If Not supLogAtualizacao(mdiPrincipal.mnuClasseMaterial, IIf(sbbButtonBar.Buttons("Exclui").Enabled, "ALT", "INC") & " CLASSIFICACAO-cdClassificacao:" & mskCdCentroCusto.Text) Then
            Call supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Call supCommitTrans()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Call supLimpaForm(Form)
        Exit Sub

trata:
        If glbInTransacao Then Call supRollback()
        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
        Resume

    End Sub

#End Region

#Region "CONTROLES"

    Public Sub mskCdCentroCusto_ButtonClick()
        On Error GoTo trata

        glfCentroCusto.ConsultaTabela(mskdtAnoExercicio.Text)
        ' A non-empty glbItemSelect after the lookup counts as a choice. The value is formatted
        ' with the year's mask, and TAB moves focus off the field so its Leave handler loads the
        ' record.
        If glbItemSelect <> "" Then
            mskCdCentroCusto.Text = supEditaMascara(glbItemSelect, glfCentroCusto.Mascara)
            Call SendKeys("{TAB}")
        End If
        Exit Sub

trata:
        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
        Resume
    End Sub
    Public Sub sbbButtonBar_Limpa()
        On Error GoTo trata
        ' Replacing the object discards the Mascara and FK_Centro_Custo_Mascara set when the year
        ' was left, which is why the year field is enabled and focused again.
        glfCentroCusto = Nothing
        glfCentroCusto = New Global.CM.Comum.clsCentroCusto
        mskdtAnoExercicio.Enabled = True
        mskdtAnoExercicio.Text = Year(Today)
        mskCdCentroCusto.Clear()
        mskDsCentroCusto.Clear()
        mskdsResponsavel.Clear()
        mskCdCentroCusto.Enabled = True
        mskdtAnoExercicio.Enabled = True
        sbbButtonBar.Buttons("Grava").Enabled = False
        sbbButtonBar.Buttons("Exclui").Enabled = False
        supVoltaCampo(mskdtAnoExercicio)
        ' Form_Load sets locPrimeiraVez to True and then calls this method, so the flag is False
        ' again before the first paint and Form_Paint does not clear the form after a normal load.
        locPrimeiraVez = False
        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
        Resume
    End Sub

#End Region

#Region "FORMULÁRIO"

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

    Public Sub Form_Load()
        On Error GoTo trata

        supAtribuiPermissaoBotoes(Form)
        supCentralizaForm(Form)

        locPrimeiraVez = True

        sbbButtonBar_Limpa()

        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbExclamation)
        Exit Sub
        Resume
    End Sub

    ''' <summary>
    ''' Releases the object when the form unloads; any handler that runs afterwards would have no
    ''' object to use.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        glfCentroCusto = Nothing
    End Sub

    Public Sub mskCdCentroCusto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error GoTo trata

        ' Shift+Insert pastes and Delete removes characters, both outside supDigitaMascara.
        ' Setting KeyCode to 0 cancels each key so the mask layout cannot be broken.
        If KeyCode = vbKeyInsert And Shift = vbShiftMask Then  'Shift + insert
            KeyCode = 0
            SendKeys(VBLibrary.VB6VariantMethods.Chr6(255))              'Não pode passar nada para mascara
        End If

        If KeyCode = vbKeyDelete Then                'Delete
            KeyCode = 0
            SendKeys(VBLibrary.VB6VariantMethods.Chr6(255))              'Não pode passar nada para mascara
        End If

        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
    End Sub

    Public Sub mskCdCentroCusto_KeyPress(ByRef KeyAscii As Short)
        On Error GoTo trata

        'Verifica se tecla não bloqueada pela máscara (tipo = Alt)
        Call supDigitaMascara(mskCdCentroCusto, KeyAscii, glfCentroCusto.Mascara)

        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
    End Sub

    Public Sub mskCdCentroCusto_Leave()
        On Error GoTo trata

        If Not supValidaCampo(mskCdCentroCusto) Then Exit Sub
        If Not supCampoPreenchido(mskCdCentroCusto) Then Exit Sub
        ' This is the same zero rule Grava applies: for example, a code of "0" is rejected here
        ' before any lookup runs.
        If Val(mskCdCentroCusto.Text) <= 0 Then
            supSMsgBox("Valor informado não é válido.", vbExclamation)
            supVoltaCampo(mskCdCentroCusto)
            Exit Sub
        End If

        ' The code is padded to the year's mask before Inicializa, so the key used for the lookup
        ' has the mask's full form.
        mskCdCentroCusto.Text = supCompletaMascara(mskCdCentroCusto.Text, glfCentroCusto.Mascara)

        If glfCentroCusto.Inicializa(mskdtAnoExercicio.Text, mskCdCentroCusto.Text) Then

            mskdtAnoExercicio.Enabled = False
            mskDsCentroCusto.Text = glfCentroCusto.Descricao
            mskdsResponsavel.Text = glfCentroCusto.Nome_Responsavel

            ' Both buttons follow EOF, so a record that is not found leaves them disabled. Typing
            ' a description can still enable Grava through mskDsCentroCusto_Leave, which allows an
            ' insert under the new code.
            sbbButtonBar.Buttons("Grava").Enabled = Not glfCentroCusto.EOF()
            sbbButtonBar.Buttons("Exclui").Enabled = Not glfCentroCusto.EOF()
            mskCdCentroCusto.Enabled = False
        Else
            ' When Inicializa fails, focus returns to the code and the year stays editable.
            supVoltaCampo(mskCdCentroCusto)
        End If

        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
    End Sub

    Public Sub mskDsCentroCusto_Leave()
        On Error GoTo trata

        If Not supValidaCampo(mskDsCentroCusto) Then Exit Sub
        If Not supCampoPreenchido(mskDsCentroCusto) Then Exit Sub

        If Trim(mskDsCentroCusto.Text) <> "" Then sbbButtonBar.Buttons("Grava").Enabled = True

        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
    End Sub

    Public Sub mskdtAnoExercicio_Leave()
        On Error GoTo trata
        Dim fkCentroCustoMascara As New Global.CM.Comum.clsCentroCustoMascara

        If Not supValidaCampo(mskdtAnoExercicio) Then Exit Sub
        If Not supCampoPreenchido(mskdtAnoExercicio) Then Exit Sub

        If Not supCampoPreenchido(mskdtAnoExercicio) Then
            mskdtAnoExercicio.Text = Year(Today)
            supSelecionaCampo(mskdtAnoExercicio)
            supVoltaCampo(mskdtAnoExercicio)
            Exit Sub
        End If

        ' Years below 1900 are rejected; for example, "1899" shows the message and returns focus
        ' to the field.
        If Val(mskdtAnoExercicio.Text) < 1900 Then
            Call supSMsgBox("Ano inválido.", vbExclamation)
            Call supVoltaCampo(mskdtAnoExercicio)
            Exit Sub
        End If

        ' The mask is looked up per year, and the ID of the mask record is kept as the foreign key
        ' that links the cost centre to it.
        glfCentroCusto.Mascara = fkCentroCustoMascara.RetornaMascara(mskdtAnoExercicio.Text)
        glfCentroCusto.FK_Centro_Custo_Mascara = fkCentroCustoMascara.ID
        fkCentroCustoMascara = Nothing

        ' An ID of 0 means no mask was found for that year, so the year stays editable with focus
        ' returned. Otherwise the year is locked until Limpa.
        If glfCentroCusto.FK_Centro_Custo_Mascara = 0 Then
            supVoltaCampo(mskdtAnoExercicio)
            Exit Sub
        End If

        mskdtAnoExercicio.Enabled = False

        Exit Sub

trata:
        supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Exit Sub
    End Sub

#End Region

#End Region

#Region "MÉTODOS"

    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub


#End Region

End Class
