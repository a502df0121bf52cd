Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6Types
Imports VBLibrary.VB6Global
Imports VisualBasic6_Support
Imports VisualBasic6_Support.VisualBasic6Support
Imports VisualBasic6_Support.VisualBasic6File
Imports VisualBasic6_Support.VisualBasic6INI
Imports SULibrary.modSUSQL
Imports [AS].Comum.modXLIB
Imports SULibrary.modSULIB
Imports SUControls
Imports SULibrary
Imports SUControls.SUControlTypes
Imports SULibrary.SUTypes
''' <summary>
''' Controller for the managing-unit (Unidade Gestora) form. Each unit is keyed by its four-digit
''' code together with a vigência date, so one code can hold several periods. Leave handlers
''' validate fields and, once code and date are both known, load the stored period and lock the key.
''' sbbButtonBar_Grava re-checks everything, writes one row in a transaction and clears the form.
''' Most methods pass queries and lookup settings through the shared glb* globals, so each call
''' overwrites glbSQL.
''' </summary>
Public Class clrUnidadeGestora
    Inherits SUControlador

    'Dimensoes -------------------------------------------------------------------------------
    Dim locPrimeiraVez As Short
    ''' <summary>
    ''' sbbButtonBar_Grava sets this to 0 before saving and to -1 only when it builds an INSERT (-1
    ''' is the value VB gives True); after the commit it decides whether the "cadastrada" message is
    ''' shown.
    ''' </summary>
    Dim locInclui As Short
    ''' <summary>
    ''' Filled at load from funIntegradoCP; mskExercicio_Leave calls the function again rather than
    ''' reading this field.
    ''' </summary>
    Dim glfIntegradoCP As Boolean
    Dim glfUG As String = ""
    ''' <summary>
    ''' Controls of the form this controller drives; the handlers below read and write them
    ''' directly.
    ''' </summary>
    Public Property cboSituacao As ISUComboBox
    Public Property mskcdUG As ISUMask
    Public Property mskExercicio As ISUMask
    Public Property cboTipoInstituicao As ISUComboBox
    Public Property mskNrCNPJ As ISUMask
    Public Property txtdsUG As ISUMask
    Public Property txtcdUGTCE As ISUMask
    Public Property Label2 As ISULabel
    Public Property sbbButtonBar As ISUButtonBar

    ''' <summary>
    ''' Guards reactivation: when the user picks Ativado, it refuses if the same code already has an
    ''' active period with another vigência.
    ''' </summary>
    Public Sub cboSituacao_Leave()

        Try

            If Not supValidaCampo(cboSituacao) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(cboSituacao) Then
                Exit Sub
            End If

            ' Index 0 is "Ativado", matching idSituacao 0 in the table because Form_Load adds
            ' Ativado first; choosing Desativado needs no check.
            If cboSituacao.ListIndex = 0 Then

                ' No recordset argument is passed, so the result lands in the shared glbSnapShot,
                ' which is read and closed below.
                glbSQL = "Select cdUnidadeGestora, dsUnidadeGestora, dtVigencia from UNIDADEGESTORA where cdUnidadeGestora = " & mskcdUG.Text & " and idSituacao = 0"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then

                    supVoltaCampo(cboSituacao)
                    Exit Sub

                End If

                If Not glbSnapShot.EOF Then

                    ' A matching vigência means the active row found is this very period, which
                    ' may stay active; any other date is a different period of the same code.
                    If glbSnapShot("dtVigencia").Value <> CDate6(mskExercicio.Text) Then

                        supSMsgBox("Ja existe uma Unidade Gestora com o código " & Format6(glbSnapShot("cdUnidadeGestora").Value, "0000", 0, 0) & " ativa. Para poder ativar essa, primeiro deve-se desativar a Unidade Gestora " & Format6(glbSnapShot("cdUnidadeGestora").Value, "0000", 0, 0) & " - " & glbSnapShot("dsUnidadeGestora").Value & ".", MB_ICONEXCLAMATION)
                        supVoltaCampo(cboSituacao)
                        ' Puts the choice back to Desativado so the form does not keep the refused
                        ' state.
                        cboSituacao.ListIndex = 1

                    End If

                End If

                glbSnapShot.Close()

            End If

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Only requires a choice here; the mapping from index to stored type is applied in Grava.
    ''' </summary>
    Public Sub cboTipoInstituicao_Leave()

        Try

            If Not supValidaCampo(cboTipoInstituicao) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(cboTipoInstituicao) Then
                Exit Sub
            End If

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Opens the generic lookup over all units, ordered by description. glbCampo, glbNomeColunas
    ''' and glbTamanhoColunas give the columns and widths, and glbRetorno names the two fields
    ''' returned, code and vigência, which come back in glbItemSelect joined by "@".
    ''' </summary>
    Public Sub mskcdUG_ButtonClick()

        Try

            DoEvents6()
            Screen6.MousePointer = MousePointerConstants.vbHourglass

            glbTituloConsulta = "Unidade Gestora"

            glbNomeTabela = "UnidadeGestora"
            glbCampo = "cdUnidadeGestora @dsUnidadeGestora dtVigencia idSituacao"

            glbNomeColunas = "[Código] [Descrição] [Vigência] [Situação] "
            glbTamanhoColunas = "[6] [36] [10] [10]"

            glbRetorno = "cdUnidadeGestora dtVigencia"

            ' The code is left-padded in SQL to four digits so the list shows it as the form does
            ' (12 becomes 0012); idSituacao is shown as text, 0 as Ativado and anything else as
            ' Desativado.
            glbSQL = "SELECT RIGHT('0000' + CAST(cdUnidadeGestora as VARCHAR(4)),4) AS cdUnidadeGestora, dsUnidadeGestora, dtVigencia,"
            glbSQL = glbSQL & " CASE WHEN idSituacao = 0 THEN"
            glbSQL = glbSQL & " 'Ativado'"
            glbSQL = glbSQL & " Else"
            glbSQL = glbSQL & " 'Desativado'"
            glbSQL = glbSQL & " END As idSituacao"
            glbSQL = glbSQL & " FROM UnidadeGestora "
            glbSQL = glbSQL & " ORDER by dsUnidadeGestora"

            glbConnect = glbDataBaseODBC.Connect

            supConsultaTabela2("", glbSQL, 0, Nothing)

            Screen6.MousePointer = MousePointerConstants.vbDefault
            supVoltaCampo(mskcdUG)

            ' An empty glbItemSelect means the lookup was closed without a choice, and the fields
            ' stay as they were.
            If glbItemSelect <> "" Then
                ' Splits at the first "@": the text before it is the code, padded again to four
                ' digits, and the rest goes to the date field; "7@abc" has "@" at position 2, so
                ' Left takes 1 character ("7", shown as 0007) and Right takes 5 - 2 = 3 ("abc").
                mskcdUG.Text = Format6(Left(glbItemSelect, InStr(glbItemSelect, "@") - 1), "0000", 0, 0)
                mskExercicio.Text = Right(glbItemSelect, Len6(glbItemSelect) - InStr(glbItemSelect, "@"))
                ' Cleared so a later lookup does not see this choice.
                glbItemSelect = Null6

                DoEvents6()
                ' Two Tab keystrokes move focus forward from the code field, where supVoltaCampo
                ' just put it, so the fields' Leave handlers run as if the user had tabbed on and
                ' the chosen period can load.
                SendKeys("{TAB}", False)
                SendKeys("{TAB}", False)

            End If

        Catch excError As Exception

            Screen6.MousePointer = MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    Private Sub mskCNPJ_Change()

    End Sub

    Private Sub mskCNPJ_Leave()
        supValidaCampo(mskNrCNPJ)
    End Sub

    ''' <summary>
    ''' Same lookup as mskcdUG_ButtonClick but limited to the periods of the code already typed,
    ''' letting the user pick one of its vigência dates; without a code it only asks for one.
    ''' </summary>
    Public Sub mskExercicio_ButtonClick()

        If Not String.IsNullOrEmpty(mskcdUG.Text) Then

            glbTituloConsulta = "Unidade Gestora"

            glbNomeTabela = "UnidadeGestora"
            glbCampo = "cdUnidadeGestora @dsUnidadeGestora dtVigencia idSituacao"

            glbNomeColunas = "[Código] [Descrição] [Vigência] [Situação]"
            glbTamanhoColunas = "[6] [36] [10] [10]"

            glbRetorno = "cdUnidadeGestora dtVigencia "

            glbSQL = "SELECT RIGHT('0000' + CAST(cdUnidadeGestora as VARCHAR(4)),4) AS cdUnidadeGestora, dsUnidadeGestora, dtVigencia, "
            glbSQL = glbSQL & " CASE WHEN idSituacao = 0 THEN"
            glbSQL = glbSQL & " 'Ativado'"
            glbSQL = glbSQL & " Else"
            glbSQL = glbSQL & " 'Desativado'"
            glbSQL = glbSQL & " END As idSituacao"
            glbSQL = glbSQL & " FROM UnidadeGestora "

            glbSQL = glbSQL & " WHERE cdUnidadeGestora = " & mskcdUG.Text
            glbSQL = glbSQL & " ORDER by dsUnidadeGestora"

            ' On the DBNET platform the connect string is left empty; other platforms use the ODBC
            ' database's.
            If glbPlataforma = Plataforma.DBNET Then
                glbConnect = ""
            Else
                glbConnect = glbDataBaseODBC.Connect
            End If

            supConsultaTabela2("", glbSQL, 0, Nothing)

            Screen6.MousePointer = MousePointerConstants.vbDefault
            supVoltaCampo(mskExercicio)

            If glbItemSelect <> "" Then

                mskcdUG.Text = Format6(Left(glbItemSelect, InStr(glbItemSelect, "@") - 1), "0000", 0, 0)
                mskExercicio.Text = Right(glbItemSelect, Len6(glbItemSelect) - InStr(glbItemSelect, "@"))
                glbItemSelect = Null6
                ' A single Tab here, since focus starts on the date field.
                SendKeys("{TAB}", False)

            End If

        Else

            supSMsgBox("Este campo tem conteúdo obrigatório.", MB_ICONEXCLAMATION)
            supVoltaCampo(mskcdUG)

        End If

    End Sub

    ''' <summary>
    ''' Validates the date, then loads the stored period with this code and vigência into the form.
    ''' When no row is found, the fields keep what was typed and Grava will insert.
    ''' </summary>
    Public Sub mskExercicio_Leave()

        Dim rsTmp As DAORecordset
        Dim dtVigencia As Date

        Try

            If Not supValidaCampo(mskExercicio) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdUG.Text) Then

                supSMsgBox("Este campo tem conteúdo obrigatório.", MB_ICONEXCLAMATION)
                supVoltaCampo(mskcdUG)
                Exit Sub

            Else

                If Not supCampoPreenchido(mskExercicio) Then
                    Exit Sub
                End If

                ' supValidaData also parses the text into dtVigencia; the query below reuses the
                ' text through supRetornaDataSQL.
                If Not supValidaData(mskExercicio, dtVigencia) Then
                    Exit Sub
                End If

                Screen6.MousePointer = MousePointerConstants.vbHourglass

                glbSQL = "SELECT * FROM UNIDADEGESTORA "
                glbSQL = glbSQL & " WHERE dtVigencia = " & supRetornaDataSQL(mskExercicio.Text)
                glbSQL = glbSQL & " AND cdUnidadeGestora = " & mskcdUG.Text

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rsTmp) Then

                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    supVoltaCampo(mskcdUG)
                    Exit Sub

                End If

                If Not rsTmp.EOF Then

                    cboSituacao.ListIndex = rsTmp("idSituacao").Value
                    ' Stored types run 1 to 9 and the combo is zero-based, so type 3 selects index
                    ' 2, "3 - Autarquia"; Grava adds the 1 back.
                    cboTipoInstituicao.ListIndex = rsTmp("idTipoInstituicao").Value - 1

                    txtdsUG.Text = rsTmp("dsUnidadeGestora").Value

                    txtcdUGTCE.Text = rsTmp("cdUnidadeGestoraTCE").Value

                    ' Grava writes 0 when the CNPJ is left empty, so a 0 read here is shown as a
                    ' blank field.
                    If rsTmp("nrCNPJ").Value = 0 Then
                        mskNrCNPJ.Clear()
                    Else
                        mskNrCNPJ.Text = rsTmp("nrCNPJ").Value
                    End If

                    ' Locking the key keeps the edit on the loaded period; sbbButtonBar_Limpa
                    ' re-enables both fields.
                    mskcdUG.Enabled = False
                    mskExercicio.Enabled = False

                    ' For a deactivated period, checks whether any movement dated after its
                    ' vigência exists in a warehouse whose cdUnidadeGestora is this code. If one
                    ' does, the situação combo and its label are disabled, so the period cannot be
                    ' reactivated on this form.
                    If cboSituacao.ListIndex <> 0 Then

                        glbSQL = "select TOP 1 0 from MOVIMENTO"
                        glbSQL = glbSQL & " INNER JOIN ALMOXARIFADO"
                        glbSQL = glbSQL & " ON ALMOXARIFADO.cdAlmoxarifado = MOVIMENTO.cdAlmoxarifado"
                        glbSQL = glbSQL & " WHERE cdUnidadeGestora = " & mskcdUG.Text & " and dtMovimento > " & supRetornaDataSQL(mskExercicio.Text)

                        ' The first recordset is closed before rsTmp is reused for the second
                        ' query; the close after the block then closes whichever one is open.
                        rsTmp.Close()

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rsTmp) Then

                            Screen6.MousePointer = MousePointerConstants.vbDefault
                            supVoltaCampo(mskExercicio)
                            Exit Sub

                        End If

                        If Not rsTmp.EOF Then
                            cboSituacao.Enabled = False
                            Label2.Enabled = False
                        End If

                    End If

                End If

                rsTmp.Close()

                ' funIntegradoCP is True when UNIDADEGESTORACM is a view; only otherwise does this
                ' handler show and enable Grava, each according to supPermiteGravacao.
                If Not (funIntegradoCP()) Then

                    sbbButtonBar.Buttons("Grava").Visible = supPermiteGravacao(Me.Form, True, False)
                    sbbButtonBar.Buttons("Grava").Enabled = supPermiteGravacao(Me.Form, True, False)

                End If

                Screen6.MousePointer = MousePointerConstants.vbDefault

            End If

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' An empty CNPJ is accepted; a filled one must pass supValidaCGC, and focus goes back to the
    ''' field until it does.
    ''' </summary>
    Public Sub mskNrCNPJ_Leave()

        Try

            If Not supValidaCampo(mskNrCNPJ) Then
                Exit Sub
            End If

            If mskNrCNPJ.Text <> "" Then

                If supValidaCGC(mskNrCNPJ) = False Then
                    supSMsgBox("CNPJ inválido.", MB_ICONEXCLAMATION)
                    supVoltaCampo(mskNrCNPJ)
                    Exit Sub
                End If

            End If

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Saves the period in one transaction. Checks run in order: write permission, required code,
    ''' description, situação, type, the TCE code for RJ and user authorization. Then the business
    ''' rules run: only one direct-administration unit, and no new vigência while the latest one is
    ''' active. Each failure shows a message and stops before anything is written. The period is
    ''' then looked up by code and date to choose UPDATE or INSERT on UNIDADEGESTORACM.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        Dim rsTmp As DAORecordset
        Dim dtULtimaVigenciaUG As Date
        Dim blnTransacao As Boolean

        ' Errors jump to vbError, which rolls back only while blnTransacao is set, that is,
        ' between supBeginTrans and supCommitTrans.
        On Error GoTo vbError

        If Not supPermiteGravacao(Form, False, True) Then
            Exit Sub
        End If

        If Trim(mskcdUG.Text) = "" Then
            supSMsgBox("Este campo tem conteúdo obrigatório.", MB_ICONEXCLAMATION)
            supVoltaCampo(mskcdUG)
            Exit Sub
        End If

        If Not supCampoPreenchido(txtdsUG) Then
            Exit Sub
        End If

        If cboSituacao.ListIndex = -1 Then

            supSMsgBox("Valor inválido.", MB_ICONEXCLAMATION)
            supVoltaCampo(cboSituacao)
            Exit Sub

        End If

        If cboTipoInstituicao.ListIndex = -1 Then

            supSMsgBox("Este campo tem conteúdo obrigatório.", MB_ICONEXCLAMATION)
            supVoltaCampo(cboTipoInstituicao)
            Exit Sub

        End If

        ' Only RJ requires the TCE code; Form_Load shows the field only there, and the SQL below
        ' writes the column only there too.
        If glbPrefeitura.sgUF = "RJ" Then
            If Trim(txtcdUGTCE.Text) = "" Then
                supSMsgBox("Este campo tem conteúdo obrigatório!", MB_ICONEXCLAMATION)
                supVoltaCampo(txtcdUGTCE)
                Exit Sub
            End If
        End If

        If cboTipoInstituicao.ListIndex = -1 Then

            supSMsgBox("Valor inválido.", MB_ICONEXCLAMATION)
            supVoltaCampo(cboTipoInstituicao)
            Exit Sub

        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Exit Sub
        End If

        locInclui = 0 'inicializacao

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Index 0 is type 1, direct administration. Suppose 0001 is stored as type 1 and 0005 is
        ' being saved with index 0: 5 differs from 1 and 1 is not -1, so the save is refused.
        ' Saving 0001 itself passes, and so does any save when no type-1 unit is found (-1).
        If cboTipoInstituicao.ListIndex = 0 AndAlso (Not (CDbl(mskcdUG.Text) = funBuscaUGAdministracaoDireta()) And funBuscaUGAdministracaoDireta() <> -1) Then

            supSMsgBox("Já existe uma Unidade Gestora cadastrada como Administração Direta. ", MB_ICONEXCLAMATION)
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub

        Else

            ' The latest vigência stored for this code, or the starting default of
            ' funUltimaVigenciaUG when there is none, which the second test below excludes.
            dtULtimaVigenciaUG = funUltimaVigenciaUG(CShort(mskcdUG.Text))

            ' A date later than the latest stored one opens a new period, and that is refused
            ' while the latest period is still active (funSituacaoUnidadeGestora returns 0). Dates
            ' not after it, including edits of existing periods, skip this rule.
            If CDate(mskExercicio.Text) > dtULtimaVigenciaUG And dtULtimaVigenciaUG > #12/30/1899# Then
                If funSituacaoUnidadeGestora(CShort(mskcdUG.Text), dtULtimaVigenciaUG) = 0 Then

                    supSMsgBox("Já existe uma Unidade Gestora ativa com este código. Efetue a desativação da mesma para o cadastro de uma nova vigência.", MB_ICONEXCLAMATION)
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub

                End If
            End If

        End If

        supBeginTrans()
        blnTransacao = True

        ' The key lookup runs inside the transaction; a row found means an existing period to
        ' update, and none means a new one.
        glbSQL = "SELECT * FROM UNIDADEGESTORA "
        glbSQL = glbSQL & " WHERE dtVigencia = " & supRetornaDataSQL(mskExercicio.Text)
        glbSQL = glbSQL & "   AND cdUnidadeGestora = " & mskcdUG.Text
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rsTmp) Then

            Screen6.MousePointer = MousePointerConstants.vbDefault
            supRollback()
            Exit Sub

        End If

        If Not rsTmp.EOF Then

            ' Turning an active period (idSituacao 0) into Desativado (index 1) is refused while
            ' funVerificaUtilizacaoUG finds movements in warehouses linked to this code; the
            ' rollback comes before the message, with nothing written.
            If rsTmp("idSituacao").Value = 0 And cboSituacao.ListIndex = 1 Then
                If funVerificaUtilizacaoUG() Then

                    rsTmp.Close()
                    supRollback()
                    supSMsgBox("Desativação não permitida. Unidade Gestora está sendo utilizada. " & vbCr & "Efetue a transferência de localização dos itens vinculados à esta Unidade Gestora.", MB_ICONEXCLAMATION)
                    Screen6.MousePointer = MousePointerConstants.vbDefault
                    Exit Sub

                End If
            End If

            ' The lookup reads UNIDADEGESTORA while this statement writes UNIDADEGESTORACM; the
            ' description goes between double quotes after supDuplicaAspas is applied to its text.
            glbSQL = "UPDATE UNIDADEGESTORACM SET "
            glbSQL = glbSQL & "  dsUnidadeGestora = " & Chr(34) & supDuplicaAspas(txtdsUG.Text) & Chr(34)
            glbSQL = glbSQL & ", idTipoInstituicao = " & cboTipoInstituicao.ListIndex + 1
            ' ListIndex is written directly as idSituacao (0 Ativado, 1 Desativado), while the
            ' type gets +1.
            glbSQL = glbSQL & ", idSituacao = " & cboSituacao.ListIndex

            ' An empty CNPJ is stored as 0, which mskExercicio_Leave reads back as a blank field.
            glbSQL = glbSQL & ", NRCNPJ = " & If(String.IsNullOrEmpty(mskNrCNPJ.Text), 0, mskNrCNPJ.Text)

            If glbPrefeitura.sgUF = "RJ" Then
                glbSQL = glbSQL & ", cdUnidadeGestoraTCE = " & txtcdUGTCE.Text
            End If

            glbSQL = glbSQL & " WHERE dtVigencia = " & supRetornaDataSQL(mskExercicio.Text)
            glbSQL = glbSQL & "  AND cdUnidadeGestora = " & mskcdUG.Text

        Else

            glbSQL = "INSERT INTO UNIDADEGESTORACM"
            glbSQL = glbSQL & " (dtVigencia, cdUnidadeGestora, dsUnidadeGestora, idTipoInstituicao, idSituacao, NRCNPJ"
            If glbPrefeitura.sgUF = "RJ" Then
                glbSQL = glbSQL & ", cdUnidadeGestoraTCE"
            End If
            glbSQL = glbSQL & ") "
            glbSQL = glbSQL & " VALUES ("
            glbSQL = glbSQL & supRetornaDataSQL(mskExercicio.Text)
            glbSQL = glbSQL & ", " & mskcdUG.Text
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(txtdsUG.Text) & Chr(34)
            glbSQL = glbSQL & ", " & cboTipoInstituicao.ListIndex + 1
            glbSQL = glbSQL & ", " & cboSituacao.ListIndex
            glbSQL = glbSQL & ", " & If(String.IsNullOrEmpty(mskNrCNPJ.Text), 0, mskNrCNPJ.Text)

            If glbPrefeitura.sgUF = "RJ" Then
                glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(txtcdUGTCE.Text) & Chr(34)
            End If
            glbSQL = glbSQL & " ) "

            ' Marks an insert so the confirmation message is shown after the commit.
            locInclui = -1

        End If

        ' Runs the built statement through supCreateRecordset in Execute mode; a False result
        ' rolls back and leaves the form as it was.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Execute, glbPlataforma) Then
            rsTmp.Close()
            supRollback()
            Screen6.MousePointer = MousePointerConstants.vbDefault
            Exit Sub
        End If

        rsTmp.Close()

        ' blnTransacao is cleared right after the commit so a later error does not try to roll
        ' back a finished transaction.
        supCommitTrans()
        blnTransacao = False

        If locInclui = -1 Then
            supSMsgBox("Unidade Gestora cadastrada sob o código " & mskcdUG.Text & ".", MB_ICONINFORMATION)
        End If

        Screen6.MousePointer = MousePointerConstants.vbDefault

        supLimpaForm(Form)

        Exit Sub

vbError:

        Screen6.MousePointer = MousePointerConstants.vbDefault
        If blnTransacao Then supRollback()
        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Resets the form for a new key. It clears the text fields and deselects both combos. It also
    ''' disables Grava until mskExercicio_Leave enables it again, and unlocks the fields that
    ''' loading a period disabled.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            mskcdUG.Clear()
            txtdsUG.Clear()
            txtcdUGTCE.Clear()
            mskExercicio.Clear()
            mskNrCNPJ.Clear()
            sbbButtonBar.Buttons("Grava").Enabled = False
            cboTipoInstituicao.ListIndex = -1
            cboSituacao.ListIndex = -1
            mskcdUG.Enabled = True
            mskExercicio.Enabled = True
            cboSituacao.Enabled = True
            Label2.Enabled = True
            Screen6.MousePointer = MousePointerConstants.vbDefault
            supVoltaCampo(mskcdUG)

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    'controladores ao formulario -------------------------------------------------------------

    Public Sub Form_Load()

        Try

            subInicializaForm(Me.Form)

            supCentralizaForm(Me.Form)

            ' Item order matters: the leading number of each entry is ListIndex + 1, the
            ' idTipoInstituicao value Grava writes and mskExercicio_Leave reads.
            cboTipoInstituicao.AddItem("1 - Adm.Direta - Prefeitura", -1)
            cboTipoInstituicao.AddItem("2 - Câmara Municipal", -1)
            cboTipoInstituicao.AddItem("3 - Autarquia", -1)
            cboTipoInstituicao.AddItem("4 - Fundação", -1)
            cboTipoInstituicao.AddItem("5 - Empresa Pública", -1)
            cboTipoInstituicao.AddItem("6 - Soc.Economia Mista", -1)
            cboTipoInstituicao.AddItem("7 - Fundo", -1)
            cboTipoInstituicao.AddItem("8 - Orgão Estadual", -1)
            cboTipoInstituicao.AddItem("9 - Orgão Federal", -1)

            ' Ativado must stay first and Desativado second, because ListIndex is stored directly
            ' as idSituacao.
            cboSituacao.AddItem("Ativado", -1)
            cboSituacao.AddItem("Desativado", -1)

            ' For RJ the TCE-code field is shown and given a numeric mask, in line with Grava
            ' requiring it there.
            If glbPrefeitura.sgUF = "RJ" Then
                Me.txtcdUGTCE.Visible = True
                Me.txtcdUGTCE.Text = "Código TCE"
                Me.txtcdUGTCE.DataType = SUMaskDataType.mtpNUMBER_2
                Me.txtcdUGTCE.Mask = "######0"
            End If


            ' The Short flag takes True as -1; Form_Paint compares it with True, so the form is
            ' cleared on the first paint only.
            locPrimeiraVez = True

            glfIntegradoCP = funIntegradoCP()

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    Public Sub Form_Paint()

        Try

            ' The flag is cleared before supLimpaForm, so any repaint during the clearing finds it
            ' False.
            If locPrimeiraVez = True Then
                locPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    ''' <summary>
    ''' Requires a code and pads it to four digits (12 becomes 0012), the form in which the lookups
    ''' show it.
    ''' </summary>
    Public Sub mskcdUG_Leave()

        Try

            If Not supValidaCampo(mskcdUG) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdUG.Text) Then

                supSMsgBox("Este campo tem conteúdo obrigatório.", MB_ICONEXCLAMATION)
                supVoltaCampo(mskcdUG)
                Exit Sub

            Else

                mskcdUG.Text = Format6(mskcdUG.Text, "0000", 0, 0)

            End If

            Screen6.MousePointer = MousePointerConstants.vbDefault

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    Public Sub txtcdUGTCE_Leave()

        Try

            If Not supValidaCampo(txtcdUGTCE) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(txtcdUGTCE) Then
                Exit Sub
            End If

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    Public Sub txtdsUG_Leave()

        Try

            If Not supValidaCampo(txtdsUG) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(txtdsUG) Then
                Exit Sub
            End If

        Catch excError As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
            Exit Sub

        End Try

    End Sub

    'Funcoes -----------------------------------------------------------------------------------------

    Private Function funIntegradoCP() As Boolean

        Dim rsTmp As DAORecordset

        On Error GoTo vbError

        funIntegradoCP = False

        ' Looks up UNIDADEGESTORACM in SQL Server's SYSOBJECTS catalog, where XTYPE "V" marks a
        ' view. The function returns False when the object is not a view or the query fails.
        glbSQL = "SELECT XTYPE FROM SYSOBJECTS WHERE name = 'UNIDADEGESTORACM'"

        ' Not applied to a True result gives False, and False equals 0, so this branch runs only
        ' when the recordset was created.
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rsTmp)) = 0 Then

            funIntegradoCP = Trim(rsTmp("XTYPE").Value) = "V"
            rsTmp.Close()

        End If

        Exit Function

vbError:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        Exit Function

    End Function


    ''' <summary>
    ''' Tells whether the unit is in use by counting MOVIMENTO rows whose warehouse is linked to the
    ''' typed code through UNIDADEGESTORAxALMOXARIFADO, the link table the warehouse screen's save
    ''' maintains. It returns True when the count is above zero; a failed query or an error returns
    ''' False.
    ''' </summary>
    Public Function funVerificaUtilizacaoUG() As Boolean

        Dim rsTmp As DAORecordset

        On Error GoTo vbError

        funVerificaUtilizacaoUG = False

        glbSQL = " SELECT COUNT(*) as Quantidade FROM MOVIMENTO "
        glbSQL = glbSQL & " WHERE cdAlmoxarifado in (SELECT cdAlmoxarifado "
        glbSQL = glbSQL & "                          FROM UNIDADEGESTORAxALMOXARIFADO "
        glbSQL = glbSQL & "                          WHERE UNIDADEGESTORAxALMOXARIFADO.cdUnidadeGestora = " & mskcdUG.Text & " )  "


        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rsTmp)) = 0 Then

            If Not rsTmp.EOF Then funVerificaUtilizacaoUG = rsTmp("Quantidade").Value > 0
            rsTmp.Close()

        End If

        Exit Function

vbError:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        Exit Function

    End Function

    ''' <summary>
    ''' Returns the latest vigência stored for the code, or the value it starts with when the code
    ''' has no rows (MAX gives null) or the query fails.
    ''' </summary>
    Public Function funUltimaVigenciaUG(ByVal parcdUG As Short) As Date

        Dim rsTmp As DAORecordset

        funUltimaVigenciaUG = #12/30/1899#

        On Error GoTo vbError

        glbSQL = " SELECT MAX(dtVigencia) dtVigencia FROM UNIDADEGESTORA "
        glbSQL = glbSQL & " WHERE cdUnidadeGestora = " & parcdUG
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rsTmp)) = 0 Then
            If IsNull(rsTmp("dtVigencia")) Then funUltimaVigenciaUG = #12/30/1899# : rsTmp.Close() : Exit Function
            funUltimaVigenciaUG = CDate(rsTmp("dtVigencia").Value)
            rsTmp.Close()
        Else
            Exit Function
        End If

        Exit Function

vbError:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        Exit Function
    End Function

    ''' <summary>
    ''' Returns 0 only when the period with this code and date exists and is active, since the query
    ''' keeps only idSituacao 0 rows; every other case, including errors, returns the default 1.
    ''' </summary>
    Public Function funSituacaoUnidadeGestora(ByVal parcdUG As Short, ByVal pardtVigencia As Date) As Short

        Dim rsTmp As DAORecordset

        funSituacaoUnidadeGestora = 1

        On Error GoTo vbError

        glbSQL = " SELECT idSituacao FROM UNIDADEGESTORA "
        glbSQL = glbSQL & " WHERE cdUnidadeGestora = " & parcdUG
        glbSQL = glbSQL & "   AND dtVigencia = " & supRetornaDataSQL(pardtVigencia)
        glbSQL = glbSQL & "   AND idSituacao = 0"
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rsTmp)) = 0 Then
            If Not rsTmp.EOF Then funSituacaoUnidadeGestora = rsTmp("idSituacao").Value
            rsTmp.Close()
        End If

        Exit Function

vbError:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        Exit Function

    End Function

    ''' <summary>
    ''' Returns the code of a unit of type 1 (direct administration), leaving out codes 9999 and
    ''' 9998, or -1 when there is none or the query fails; with several, the first row read is
    ''' returned.
    ''' </summary>
    Public Function funBuscaUGAdministracaoDireta() As Short

        Dim rsTmp As DAORecordset

        funBuscaUGAdministracaoDireta = -1

        On Error GoTo vbError

        glbSQL = " SELECT DISTINCT cdUnidadeGestora FROM UNIDADEGESTORA "
        glbSQL = glbSQL & " WHERE idTipoInstituicao = 1 "
        glbSQL = glbSQL & "   AND cdUnidadeGestora <> 9999 "
        glbSQL = glbSQL & "   AND cdUnidadeGestora <> 9998 "
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, rsTmp)) = 0 Then
            If Not rsTmp.EOF Then funBuscaUGAdministracaoDireta = rsTmp("cdUnidadeGestora").Value
            rsTmp.Close()
        End If

        Exit Function

vbError:

        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
        Exit Function

    End Function

    ''' <summary>
    ''' Passes the bound form to SUControlador, whose Form the handlers use for permission checks
    ''' and clearing.
    ''' </summary>
    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

End Class
