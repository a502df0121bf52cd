' Drives a maintenance form for manufacturer records. Leaving the code field loads a row from
' Fabricante into the masks, or prepares a new record. The button bar's Grava and Exclui handlers
' then write or delete that row inside a transaction that also logs the change. When IntegracaoCM
' or IntegracaoLC is on, a grid lists the manufacturer's material links held in the in-memory
' container glfMaterial; the grid's Fetch, CellValidate, RowInsert and RowDelete handlers read and
' edit that container, and saving replaces the stored links with its rows. The class-level
' recordset snpX and the global glbSQL are reused by several handlers, so each new query
' overwrites the previous one. The expected order is: enter or pick a code, leave the field (which
' locks it and enables Grava), edit, then save or delete, after which supLimpaForm is called.
Option Strict Off
Option Explicit On

Imports [AS].Comum
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VisualBasic6_Support

Partial Public Class clrFabricante
    Inherits SUControlador

    ''' <summary>
    ''' Key field: once its Leave handler runs a query it is disabled, so the code cannot change
    ''' until sbbButtonBar_Limpa enables it again.
    ''' </summary>
    Public WithEvents mskcdFabricante As ISUMask
    ''' <summary>
    ''' Its Grava and Exclui buttons are enabled by the field handlers and turned off again by
    ''' sbbButtonBar_Limpa.
    ''' </summary>
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents mskdsFabricante As ISUMask
    Public WithEvents msknrCNPJ As ISUMask
    Public WithEvents mskEndereco As ISUMask
    Public WithEvents mskSigla As ISUMask
    Public WithEvents mskCEP As ISUMask
    Public WithEvents mskCidade As ISUMask
    Public WithEvents msksgUF As ISUMask
    Public WithEvents msknrTelefone As ISUMask
    Public WithEvents mskContato As ISUMask
    ''' <summary>
    ''' Grid whose cells are read from glfMaterial by row index through trgFabrMat_Fetch; it is
    ''' shown only when an integration flag is on.
    ''' </summary>
    Public WithEvents trgFabrMat As ISUGrid

    ''' <summary>
    ''' Recordset shared by mskcdFabricante_Leave, mskNrCNPJ_Leave, sbbButtonBar_Grava and
    ''' funProximoFabricante; each supCreateRecordset call with it replaces what it held.
    ''' </summary>
    Dim snpX As DAORecordset
    ''' <summary>
    ''' Material links for the current manufacturer, read through the columns TIPO, CDMATERIAL,
    ''' dsMaterial and cdCodigoBarra. It is loaded in mskcdFabricante_Leave, edited through the
    ''' grid, and written back in full by sbbButtonBar_Grava.
    ''' </summary>
    Dim glfMaterial As New clsContainer

    ''' <summary>
    ''' Makes Form_Paint call supLimpaForm on the first paint only.
    ''' </summary>
    Dim locPrimeiraVez As Boolean = True


    Public Sub New(parForm As SUControls.ISUForm)
        MyBase.New(parForm)

    End Sub

    ''' <summary>
    ''' Opens lookup 9 through sugConsultaTabela. A non-empty glbItemSelect means a row was chosen,
    ''' so the code is copied into the field and a TAB is sent to move focus on, which lets the
    ''' field's Leave handler load the record.
    ''' </summary>
    Public Sub mskcdFabricante_ButtonClick()

        Try

            sugConsultaTabela(9, "")
            If glbItemSelect <> "" Then
                mskcdFabricante.Text = glbItemSelect
                SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Proposes the next code only when the field is empty, so a typed or looked-up code is never
    ''' overwritten. For example, if the highest stored code is 41, entering an empty field fills in
    ''' 42.
    ''' </summary>
    Public Sub mskcdFabricante_Enter()

        Try
            If String.IsNullOrEmpty(mskcdFabricante.Text) Then mskcdFabricante.Text = funProximoFabricante()

        Catch ex As Exception
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the record for the typed code or prepares a new one. On a match, every mask is filled
    ''' and the material links are loaded. On no match, only the grid is prepared, and the other
    ''' masks keep whatever they held.
    ''' </summary>
    Public Sub mskcdFabricante_Leave()
        On Error GoTo TrataErro

        If Not supValidaCampo(mskcdFabricante) Then Exit Sub
        If Not supCampoPreenchido(mskcdFabricante) Then Exit Sub

        ' Val turns the text into a number, so the query always compares numerically, for example
        ' '0042' looks up code 42.
        glbSQL = "SELECT * FROM Fabricante WHERE cdFabricante = " & Val(mskcdFabricante.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, snpX) Then supVoltaCampo(mskcdFabricante) : Exit Sub

        ' Locking the code here makes Grava and Exclui act on the code just looked up; Grava is
        ' enabled for new and existing codes alike.
        mskcdFabricante.Enabled = False
        sbbButtonBar.Buttons("Grava").Enabled = True

        If Not snpX.EOF Then

            ' Exclui is enabled only for an existing record; sbbButtonBar_Grava also reads this
            ' button state to label its log entry as ALT or INC.
            sbbButtonBar.Buttons("Exclui").Enabled = True

            ' These two columns are assigned without the null checks used for the remaining
            ' columns.
            mskdsFabricante.Text = snpX("dsFabricante").Value
            msknrCNPJ.Text = snpX("nrCNPJ").Value

            If IsNull(snpX("DsLogradouro")) Then
                mskEndereco.Clear()
            Else
                mskEndereco.Text = snpX("DsLogradouro").Value
            End If

            If IsNull(snpX("sgFabricante")) Then
                mskSigla.Clear()
            Else
                mskSigla.Text = snpX("sgFabricante").Value
            End If

            ' CEP is cleared first and filled only for a non-null, non-zero value, so a stored 0
            ' shows as an empty field.
            mskCEP.Clear()

            If Not IsNull(snpX("nrCEPFabricante")) Then
                If snpX("nrCEPFabricante").Value <> 0 Then
                    mskCEP.Text = snpX("nrCEPFabricante").Value
                End If
            End If

            If IsNull(snpX("nmCidadeFabricante")) Then
                mskCidade.Clear()
            Else
                mskCidade.Text = snpX("nmCidadeFabricante").Value
            End If

            If IsNull(snpX("sgUFFabricante")) Then
                msksgUF.Clear()
            Else
                msksgUF.Text = snpX("sgUFFabricante").Value
            End If

            If IsNull(snpX("nrFoneFabricante")) Then
                msknrTelefone.Clear()
            Else
                msknrTelefone.Text = snpX("nrFoneFabricante").Value
            End If

            If IsNull(snpX("nmPessoaContato")) Then
                mskContato.Clear()
            Else
                mskContato.Text = snpX("nmPessoaContato").Value
            End If

            ' The links are loaded only when an integration flag is on. TIPO is derived in SQL
            ' from tpMaterial: 1 gives 'Material', 2 gives 'Bem Patrimonial', and any other value
            ' gives null because the CASE has no ELSE.
            If glbSistema.IntegracaoCM.Integrado Or glbSistema.IntegracaoLC.Integrado Then
                glbSQL = "SELECT FABRICANTEMATERIAL.*, PRODUTO.dsMaterial, "
                glbSQL = glbSQL & " CASE PRODUTO.tpMaterial WHEN 1 THEN 'Material'"
                glbSQL = glbSQL & "                  WHEN 2 THEN 'Bem Patrimonial' END AS TIPO "
                glbSQL = glbSQL & " FROM FABRICANTEMATERIAL INNER JOIN PRODUTO"
                glbSQL = glbSQL & "   ON FABRICANTEMATERIAL.cdMaterial = PRODUTO.cdMaterial"
                glbSQL = glbSQL & " WHERE cdFabricante = " & Val(mskcdFabricante.Text)
                glfMaterial.LoadFromSQL(glbSQL, Nothing, 0, False)
                ' With links found, the grid is sized to glfMaterial.Count. With none, desktop
                ' gets one blank row to type into, and other environments get no row added here.
                If Not glfMaterial.EOF Then
                    trgFabrMat.Rows = glfMaterial.Count
                Else
                    If supAmbienteDesktop() Then Call IncluiNovaLinha()
                End If
                trgFabrMat.Refresh(0)
            End If

        Else

            If glbSistema.IntegracaoCM.Integrado Or glbSistema.IntegracaoLC.Integrado Then
                ' For a new code the query uses cdFabricante = 0, which gives glfMaterial the same
                ' column set as the query above, with TIPO as an empty string.
                glbSQL = "SELECT FABRICANTEMATERIAL.*, PRODUTO.dsMaterial, '' as TIPO "
                glbSQL = glbSQL & " FROM FABRICANTEMATERIAL INNER JOIN PRODUTO"
                glbSQL = glbSQL & "   ON FABRICANTEMATERIAL.cdMaterial = PRODUTO.cdMaterial"
                glbSQL = glbSQL & " WHERE cdFabricante = 0"
                glfMaterial.LoadFromSQL(glbSQL, Nothing, 0, False)
                If supAmbienteDesktop() Then Call IncluiNovaLinha()
            End If

        End If

        ' Focus moves to the description for both new and existing records.
        supVoltaCampo(mskdsFabricante)

        Exit Sub

TrataErro:
        ' Reports the translated error and leaves the handler; the code field stays disabled if
        ' the failure came after it was locked.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Setting KeyAscii to 0 discards the Enter key in the description field.
    ''' </summary>
    Public Sub mskdsFabricante_KeyPress(ByRef KeyAscii As Short)
        If KeyAscii = vbKeyReturn Then
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Only validates the field; sbbButtonBar_Grava requires the description again before saving.
    ''' </summary>
    Public Sub mskdsFabricante_Leave()

        Try
            If Not supValidaCampo(mskdsFabricante) Then Exit Sub
            If Not supCampoPreenchido(mskdsFabricante) Then Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Checks the CNPJ in three stages: length, supValidaCGC, then whether another manufacturer
    ''' already uses it. Only when all pass is Grava enabled.
    ''' </summary>
    Public Sub mskNrCNPJ_Leave()
        On Error GoTo TrataErro

        If Not supValidaCampo(msknrCNPJ) Then Exit Sub
        If Not supCampoPreenchido(msknrCNPJ) Then Exit Sub

        ' Text shorter than 14 characters after trimming is rejected before supValidaCGC is
        ' called; sbbButtonBar_Grava repeats both tests.
        If VB6Methods.Len6(Trim(msknrCNPJ.Text)) < 14 Then
            supSMsgBox("Número do CNPJ inválido.", vbExclamation)
            supVoltaCampo(msknrCNPJ)
            Exit Sub
        End If

        If Not supValidaCGC(msknrCNPJ) Then
            supSMsgBox("Número do CNPJ inválido.", vbExclamation)
            supVoltaCampo(msknrCNPJ)
            Exit Sub
        End If

        ' The CNPJ is stored and looked up as a number produced by Val, not as text.
        glbSQL = "SELECT * FROM Fabricante WHERE nrCNPJ = " & Val(msknrCNPJ.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, snpX) Then supVoltaCampo(msknrCNPJ) : Exit Sub

        ' A row belonging to the current code is not a conflict, so re-saving a manufacturer with
        ' its own CNPJ passes. The numeric comparison confirms the match before the other
        ' manufacturer is named.
        If Not snpX.EOF Then
            If snpX("CdFabricante").Value <> mskcdFabricante.Text Then
                If Val(snpX("nrCNPJ").Value) = Val(msknrCNPJ.Text) Then
                    supSMsgBox("CNPJ já cadastrado para o Fabricante: " & snpX("CdFabricante").Value & " - " & snpX("dsFabricante").Value & ".", vbExclamation)
                    snpX.Close()
                    supVoltaCampo(msknrCNPJ)
                    Exit Sub
                End If
            End If
        End If

        snpX.Close()

        sbbButtonBar.Buttons("Grava").Enabled = True

        Exit Sub

TrataErro:
        ' The pointer is reset first. EM_ESPERA retries the failing statement, INCONCLUSIVO clears
        ' the form, and any other result from supVerificaErro ends the handler without a message.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case [Erro].EM_ESPERA
                Resume
            Case [Erro].INCONCLUSIVO
                supLimpaForm(Form)
                Exit Sub
        End Select


    End Sub

    ''' <summary>
    ''' Deletes the manufacturer after passing supPermiteExclusao, funVerificaIntegridade for the
    ''' code, and user confirmation. Links in FabricanteMaterial go before the Fabricante row. Both
    ''' deletes and the log entry share one transaction, so a failed log write rolls back both
    ''' deletes.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        On Error GoTo TrataErro

        If Not supPermiteExclusao(Form, False, True) Then Exit Sub

        If Not funVerificaIntegridade(mskcdFabricante.Text) Then
            supVoltaCampo(mskdsFabricante)
            Exit Sub
        End If

        If supConfirmaExclusao() Then

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Authorization is checked only after confirmation; a refusal restores the pointer and
            ' leaves the record untouched.
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault : Exit Sub

            ' From here on, errors go to TrataErro1, which can resume the failing statement inside
            ' the open transaction instead of only showing a message.
            On Error GoTo TrataErro1

            supBeginTrans()

            If glbSistema.IntegracaoCM.Integrado Or glbSistema.IntegracaoLC.Integrado Then
                glbSQL = "DELETE FROM FabricanteMaterial WHERE cdFabricante = " & Val(mskcdFabricante.Text)
                ' Each failed step rolls back and jumps to Fim, which clears the form just as the
                ' path after a commit does.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbUseUpdate, glbPlataforma) Then supRollback() : GoTo Fim
            End If

            glbSQL = "DELETE FROM Fabricante "
            glbSQL = glbSQL & " WHERE cdFabricante = " & Val(mskcdFabricante.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbUseUpdate, glbPlataforma) Then supRollback() : GoTo Fim
            If Not supLogAtualizacao(sbbButtonBar.Menu, "EXC Fabricante:" & mskcdFabricante.Text & " Descrição:" & mskdsFabricante.Text & " CNPJ:" & msknrCNPJ.Text) Then supRollback() : GoTo Fim
            supCommitTrans()

' Reached after both commit and rollback, so the form is cleared either way.
Fim:        supLimpaForm(Form)
        End If

        Exit Sub

TrataErro1:
        ' EM_ESPERA resumes the failing statement, INCONCLUSIVO falls through to clear the form,
        ' and any other result exits with the form as it is.
        Select Case supVerificaErro(Err)
            Case [Erro].EM_ESPERA
                Resume
            Case [Erro].INCONCLUSIVO
            Case Else
                Exit Sub
        End Select

        supLimpaForm(Form)
        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Inserts or updates the manufacturer, depending on whether its code exists. With integration
    ''' on, it then replaces all the manufacturer's material links with the rows of glfMaterial. All
    ''' of this runs in one transaction together with the log entry. The description, CNPJ length
    ''' and supValidaCGC checks are repeated here from the field handlers.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        On Error GoTo TrataErro

        If Not supPermiteGravacao(Form, False, True) Then Exit Sub
        If Not supCampoPreenchido(mskdsFabricante) Then Exit Sub

        If Not supCampoPreenchido(msknrCNPJ) Then Exit Sub
        If VB6Methods.Len6(Trim(msknrCNPJ.Text)) < 14 Then
            supSMsgBox("Número do CNPJ inválido.", vbExclamation)
            supVoltaCampo(msknrCNPJ)
            Exit Sub
        End If

        If Not supValidaCGC(msknrCNPJ) Then
            supSMsgBox("Número do CNPJ inválido.", vbExclamation)
            supVoltaCampo(msknrCNPJ)
            Exit Sub
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

        ' Errors raised after this point, inside the transaction, are handled by TrataErro1.
        On Error GoTo TrataErro1

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        supBeginTrans()

        ' Existence is re-read inside the transaction rather than taken from the button state, so
        ' the choice between UPDATE and INSERT follows the database.
        glbSQL = "SELECT cdFabricante FROM Fabricante WHERE cdFabricante = " & Val(mskcdFabricante.Text)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, snpX) Then supRollback() : GoTo Fim


        If Not snpX.EOF Then
            snpX.Close()

            glbSQL = "UPDATE Fabricante SET "
            ' Text values are wrapped in double quotes (Chr(34)) after supDuplicaAspas is applied
            ' to the content. Numeric columns go through Val, so an empty CEP is written as 0.
            glbSQL = glbSQL & "  dsFabricante = " & Chr(34) & supDuplicaAspas(mskdsFabricante.Text) & Chr(34)
            glbSQL = glbSQL & ", nrCNPJ = " & Val(msknrCNPJ.Text)
            glbSQL = glbSQL & ", nrFoneFabricante = " & Chr(34) & supDuplicaAspas(msknrTelefone.Text) & Chr(34)
            glbSQL = glbSQL & ", nmPessoaContato = " & Chr(34) & supDuplicaAspas(mskContato.Text) & Chr(34)
            glbSQL = glbSQL & ", dsLogradouro = " & Chr(34) & supDuplicaAspas(mskEndereco.Text) & Chr(34)
            glbSQL = glbSQL & ", nrCEPFabricante = " & Val(mskCEP.Text)
            glbSQL = glbSQL & ", sgFabricante = " & Chr(34) & supDuplicaAspas(mskSigla.Text) & Chr(34)
            glbSQL = glbSQL & ", nmCidadeFabricante = " & Chr(34) & supDuplicaAspas(mskCidade.Text) & Chr(34)
            glbSQL = glbSQL & ", sgUFFabricante = " & Chr(34) & supDuplicaAspas(msksgUF.Text) & Chr(34)
            glbSQL = glbSQL & " WHERE cdFabricante = " & Val(mskcdFabricante.Text)

        Else
            snpX.Close()

            glbSQL = "INSERT INTO Fabricante ("
            glbSQL = glbSQL & "   cdFabricante "
            glbSQL = glbSQL & " , dsFabricante "
            glbSQL = glbSQL & " , nrCNPJ "
            glbSQL = glbSQL & " , nrFoneFabricante "
            glbSQL = glbSQL & " , nmPessoaContato "
            glbSQL = glbSQL & " , dsLogradouro "
            glbSQL = glbSQL & " , nrCEPFabricante "
            glbSQL = glbSQL & " , sgFabricante "
            glbSQL = glbSQL & " , nmCidadeFabricante "
            glbSQL = glbSQL & " , sgUFFabricante "
            glbSQL = glbSQL & " ) VALUES ( "
            glbSQL = glbSQL & Val(mskcdFabricante.Text)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(mskdsFabricante.Text) & Chr(34)
            glbSQL = glbSQL & ", " & Val(msknrCNPJ.Text)
            ' On insert, an empty optional field is sent as a single space, and each value is cut
            ' with Mid to 15, 100, 30, 5 and 30 characters. For example, an empty phone becomes "
            ' " and a 20-character phone keeps its first 15. The UPDATE branch sends the texts
            ' uncut and empty ones as empty strings.
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Mid(If(msknrTelefone.Text <> "", msknrTelefone.Text, " "), 1, 15)) & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Mid(If(mskContato.Text <> "", mskContato.Text, " "), 1, 100)) & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Mid(If(mskEndereco.Text <> "", mskEndereco.Text, " "), 1, 30)) & Chr(34)
            glbSQL = glbSQL & ", " & Val(mskCEP.Text)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Mid(If(mskSigla.Text <> "", mskSigla.Text, " "), 1, 5)) & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Mid(If(mskCidade.Text <> "", mskCidade.Text, " "), 1, 30)) & Chr(34)
            ' UF is the one inserted text that is not cut with Mid.
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(If(msksgUF.Text <> "", msksgUF.Text, " ")) & Chr(34)
            glbSQL = glbSQL & " ) "

        End If

        ' Runs whichever statement was built above; a failure rolls back and skips the link
        ' rewrite.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbUseUpdate, glbPlataforma) Then supRollback() : GoTo Fim
        ' The label follows the Exclui button, which mskcdFabricante_Leave enables only for a
        ' found code, so an update logs ALT and an insert logs INC.
        If Not supLogAtualizacao(sbbButtonBar.Menu, If(sbbButtonBar.Buttons("Exclui").Enabled, "ALT", "INC") & " Fabricante:" & mskcdFabricante.Text & " Descrição:" & mskdsFabricante.Text & " CNPJ:" & msknrCNPJ.Text) Then supRollback() : GoTo Fim

        ' Links are saved by deleting every stored row for the code and inserting one row per
        ' container entry. Entries whose CDMATERIAL reads as 0, such as an unfilled row, are
        ' skipped. For example, entries with materials 10, 0 and 25 write two rows.
        If glbSistema.IntegracaoCM.Integrado Or glbSistema.IntegracaoLC.Integrado Then
            glbSQL = "DELETE FROM FabricanteMaterial WHERE cdFabricante = " & Val(mskcdFabricante.Text)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbUseUpdate, glbPlataforma) Then supRollback() : GoTo Fim
            ' MoveFirst is needed because the grid handlers leave glfMaterial.Index at whatever
            ' row they last read.
            glfMaterial.MoveFirst()
            While Not glfMaterial.EOF
                If Val(glfMaterial.FieldByName("CDMATERIAL").AsInteger) <> 0 Then
                    glbSQL = "INSERT INTO FabricanteMaterial ("
                    glbSQL = glbSQL & "cdFabricante, "
                    glbSQL = glbSQL & "cdMaterial, "
                    glbSQL = glbSQL & "cdCodigoBarra) "
                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & Val(mskcdFabricante.Text)
                    glbSQL = glbSQL & ", " & glfMaterial.FieldByName("CDMATERIAL").AsInteger
                    glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(glfMaterial.FieldByName("cdCodigoBarra").AsString) & Chr(34)
                    glbSQL = glbSQL & ")"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbUseUpdate, glbPlataforma) Then supRollback() : GoTo Fim
                End If
                glfMaterial.MoveNext()
            End While
        End If

        supCommitTrans()
        ' Shown after both an insert and an update.
        supSMsgBox("Fabricante cadastrado sob número " & mskcdFabricante.Text & ".", vbInformation)

' Fim is reached after the commit and after any rollback, so the form is cleared in both cases.
Fim:    supLimpaForm(Form)

        Exit Sub

TrataErro1:
        ' Same dispatch as in sbbButtonBar_Exclui: EM_ESPERA resumes the statement, INCONCLUSIVO
        ' clears the form, and any other result exits.
        Select Case supVerificaErro(Err)
            Case [Erro].EM_ESPERA
                Resume
            Case [Erro].INCONCLUSIVO
                supLimpaForm(Form)
                Exit Sub

            Case Else
                Exit Sub

        End Select


TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Returns one more than the highest stored code. It returns 1 when the table is empty (MAX
    ''' gives null) or when the query cannot be created. For example, codes 3, 7 and 12 give 13;
    ''' gaps below the maximum are never reused.
    ''' </summary>
    Public Function funProximoFabricante() As Integer

        funProximoFabricante = 1

        Try

            glbSQL = "SELECT MAX(cdFabricante) AS ProxFabricante FROM Fabricante"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, snpX) Then Exit Function

            If Not snpX.EOF Then
                If Not IsNull(snpX("ProxFabricante")) Then funProximoFabricante = snpX("ProxFabricante").Value + 1
            End If

            snpX.Close()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try


    End Function

    ''' <summary>
    ''' Returns the form to its starting state. The buttons are turned off, the masks are cleared,
    ''' and the grid is emptied when it is shown. The code field is then re-enabled and, because it
    ''' was just cleared, prefilled with the next code through mskcdFabricante_Enter.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Exclui").Enabled = False
            mskcdFabricante.Clear()
            mskdsFabricante.Clear()
            msknrCNPJ.Clear()
            mskEndereco.Clear()
            mskSigla.Clear()
            mskCEP.Clear()
            mskCidade.Clear()
            msksgUF.Clear()
            msknrTelefone.Clear()
            mskContato.Clear()

            If glbSistema.IntegracaoCM.Integrado Or glbSistema.IntegracaoLC.Integrado Then
                trgFabrMat.Rows = 0
                trgFabrMat.Refresh(0)
            End If

            mskcdFabricante.Enabled = True
            Call mskcdFabricante_Enter()
            supVoltaCampo(mskcdFabricante)


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Removes the container entry behind a grid row. If that empties the container, a blank row is
    ''' added through IncluiNovaLinha, so deleting the last row leaves one blank row rather than
    ''' none.
    ''' </summary>
    Private Sub ExcluiLinha(ByVal parRow As Integer)

        Try
            ' Nothing is deleted while the grid's RowIndex is 0 or less.
            If (trgFabrMat.RowIndex > 0) Then
                glfMaterial.Index = parRow
                glfMaterial.Delete()
                If glfMaterial.Count = 0 Then
                    Call IncluiNovaLinha()
                Else
                    trgFabrMat.Rows = glfMaterial.Count
                    trgFabrMat.Refresh(0)
                End If
            End If


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Column 2 of the grid gets a help button, whose click reaches trgFabrMat_ButtonClick. The
    ''' grid is made visible and emptied only when an integration flag is on.
    ''' </summary>
    Public Sub Form_Load()

        Try
            supCentralizaForm(Form)
            supTornaLabelTransparente(Form)
            supAtribuiPermissaoBotoes(Form)
            funMudaHelp(Form)

            trgFabrMat.Column(2).HelpButton = True

            If glbSistema.IntegracaoCM.Integrado Or glbSistema.IntegracaoLC.Integrado Then
                trgFabrMat.Visible = True
                trgFabrMat.Rows = 0
                trgFabrMat.Refresh(0)

            Else
                trgFabrMat.Visible = False
            End If


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Clearing is deferred to the first paint, so supLimpaForm runs once with the form already
    ''' shown.
    ''' </summary>
    Public Sub Form_Paint()

        Try
            If locPrimeiraVez Then
                locPrimeiraVez = False
                supLimpaForm(Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Appends an entry to glfMaterial and resizes the grid to match. Outside desktop, the new
    ''' entry copies the TIPO read at Index = Count, or 'Material' when the container was empty. On
    ''' desktop, TIPO is left as Insert sets it.
    ''' </summary>
    Private Sub IncluiNovaLinha()
        Dim locTipo As String

        Try
            If glfMaterial.Count > 0 Then
                glfMaterial.Index = glfMaterial.Count
                locTipo = glfMaterial.FieldByName("TIPO").AsString
            Else
                locTipo = "Material"
            End If

            glfMaterial.Insert()

            ' Mantém o último Tipo inserido quando NÃO se trata de Desktop
            If Not supAmbienteDesktop() Then glfMaterial.FieldByName("TIPO").AsString = locTipo

            trgFabrMat.Rows = glfMaterial.Count
            trgFabrMat.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' The lookup follows TIPO at glfMaterial's current Index, the row last positioned by Fetch,
    ''' CellValidate or an insert. 'Material' opens paged lookup 4; anything else, including an
    ''' empty TIPO, opens lookup 8.
    ''' </summary>
    Public Sub trgFabrMat_ButtonClick()

        Try
            If glfMaterial.FieldByName("TIPO").AsString = "Material" Then
                sugConsultaTabelaPaginada(Form, 4, False)
            Else
                sugConsultaTabela(8, "")
            End If

            If glbItemSelect <> "" Then
                supTGItemSelect(trgFabrMat)
                SendKeys("{TAB}", False)
                ' Resetting glbItemSelect stops a later lookup from reusing this selection.
                glbItemSelect = VB6VariantMethods.Null6
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Supplies cell text on demand. It moves the shared Index to the requested row and maps
    ''' columns 1 to 4 to TIPO, CDMATERIAL, dsMaterial and cdCodigoBarra; other columns leave Value
    ''' unchanged. Because each call moves Index, code that depends on a position must set it again.
    ''' </summary>
    Public Sub trgFabrMat_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgFabrMat.Fetch
        On Error GoTo TrataErro

        glfMaterial.Index = Row

        Select Case col
            Case 1 : Value = glfMaterial.FieldByName("TIPO").AsString
            Case 2 : Value = glfMaterial.FieldByName("CDMATERIAL").AsInteger
            Case 3 : Value = glfMaterial.FieldByName("dsMaterial").AsString
            Case 4 : Value = glfMaterial.FieldByName("cdCodigoBarra").AsString
        End Select

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Only column 3 gets a tooltip, the full material description read from the hovered row.
    ''' </summary>
    Public Sub trgFabrMat_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String)

        Try
            If col = 3 Then
                glfMaterial.Index = Row
                Value = glfMaterial.FieldByName("dsMaterial").AsString
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Grid insert requests go to IncluiNovaLinha, which keeps glfMaterial and the grid row count
    ''' in step.
    ''' </summary>
    Public Sub trgFabrMat_RowInsert(ByVal Row As Integer)
        Call IncluiNovaLinha()
    End Sub

    ''' <summary>
    ''' Grid delete requests go to ExcluiLinha with the grid's row number.
    ''' </summary>
    Public Sub trgFabrMat_RowDelete(ByVal Row As Integer)
        Call ExcluiLinha(Row)
    End Sub

    ''' <summary>
    ''' Validates a cell edit against glfMaterial and the database before storing it in the
    ''' container. Setting Cancel rejects the edit, and ColumnText is restored from the container so
    ''' the cell shows its prior value. Column 1 accepts a type change only while no material is
    ''' set. Column 2 needs a type and a new code unique in the grid, present in Produto, whose
    ''' tpMaterial matches TIPO. Column 4 needs a bar code unused elsewhere in the grid and not held
    ''' by another material or manufacturer.
    ''' </summary>
    Public Sub trgFabrMat_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgFabrMat.CellValidate
        Dim snpX As DAORecordset


        On Error GoTo TrataErro

        If Not supValidaCampo(trgFabrMat) Then Exit Sub

        glfMaterial.Index = Row

        Select Case col

            Case 1

                If Value <> "" Then
                    ' Once a material is chosen its type is fixed; the message tells the user to
                    ' remove the row with Shift + Delete instead.
                    If (glfMaterial.FieldByName("TIPO").AsString <> Trim(Value)) And (glfMaterial.FieldByName("CDMATERIAL").AsInteger <> 0) Then
                        supSMsgBox("Alteração de Tipo não permitida." & vbCrLf & "Para efetuar a remoção de um material da grade deverá ser utilizado o Shift + Delete.", vbExclamation)
                        trgFabrMat.ColumnText(1) = glfMaterial.FieldByName("TIPO").AsString
                        SendKeys("{HOME}", False)
                        Cancel = True
                        Exit Sub
                    Else
                        glfMaterial.FieldByName("TIPO").AsString = Trim(Value)
                    End If

                Else
                    supSMsgBox("Tipo não selecionado.", vbExclamation)
                    Cancel = True
                    Exit Sub

                End If

            Case 2
                If Value <> "" Then
                    ' A material cannot be entered before the row has a type, since the Produto
                    ' check below depends on it.
                    If String.IsNullOrWhiteSpace(glfMaterial.FieldByName("TIPO").AsString) Then
                        supSMsgBox("Tipo não selecionado.", vbExclamation)
                        trgFabrMat.ColumnText(2) = glfMaterial.FieldByName("CDMATERIAL").AsInteger
                        Cancel = True
                        Exit Sub
                    End If

                    ' A row that already holds a material cannot be pointed at another one; the
                    ' comparison is made as text against the typed value.
                    If (glfMaterial.FieldByName("CDMATERIAL").AsString <> Value) And (glfMaterial.FieldByName("CDMATERIAL").AsInteger <> 0) Then
                        supSMsgBox("Alteração de Material não permitida." & vbCrLf & "Para efetuar a remoção de um material da grade deverá ser utilizado o Shift + Delete.", vbExclamation)
                        trgFabrMat.ColumnText(2) = CStr(glfMaterial.FieldByName("CDMATERIAL").AsInteger)
                        Cancel = True
                        Exit Sub
                    End If

                    ' SaveIndex and LoadIndex bracket Locate because Locate moves Index. Finding
                    ' the code at another index means a duplicate, while finding it at Row is the
                    ' same row being re-entered.
                    glfMaterial.SaveIndex()
                    If (glfMaterial.Locate("CDMATERIAL", Value)) Then
                        If glfMaterial.Index <> Row Then
                            supSMsgBox("Material já informado na grade.", vbExclamation)
                            glfMaterial.LoadIndex()
                            trgFabrMat.ColumnText(2) = CStr(glfMaterial.FieldByName("CDMATERIAL").AsInteger)
                            Cancel = True
                            Exit Sub
                        End If

                    End If
                    glfMaterial.LoadIndex()
                    ' Confirms the code exists and that its tpMaterial agrees with TIPO:
                    ' 'Material' requires MaterialdeConsumo, and any other TIPO requires
                    ' Bempatrimonial.
                    glbSQL = "SELECT cdMaterial, dsMaterial, tpMaterial FROM Produto WHERE cdMaterial = " & Val(Value)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, snpX) Then Exit Sub

                    If snpX.EOF Then
                        snpX.Close()
                        supSMsgBox("Material inexistente.", vbExclamation)
                        trgFabrMat.ColumnText(2) = ""
                        Cancel = True
                        Exit Sub
                    Else
                        If (glfMaterial.FieldByName("TIPO").AsString = "Material") Then
                            If (snpX("tpMaterial").Value <> tpMaterial.MaterialdeConsumo) Then
                                snpX.Close()
                                supSMsgBox("Este código não é de um Material de Consumo.", vbExclamation)
                                trgFabrMat.ColumnText(2) = CStr(glfMaterial.FieldByName("CDMATERIAL").AsInteger)
                                Cancel = True
                                Exit Sub
                            End If

                        Else
                            If snpX("tpMaterial").Value <> tpMaterial.Bempatrimonial Then
                                snpX.Close()
                                supSMsgBox("Este código não é de um Bem Patrimonial.", vbExclamation)
                                trgFabrMat.ColumnText(2) = CStr(glfMaterial.FieldByName("CDMATERIAL").AsInteger)
                                SendKeys("{HOME}", False)
                                Cancel = True
                                Exit Sub

                            End If

                        End If

                    End If

                    ' The code and description reach the container only after every check passes;
                    ' the row is then repainted.
                    glfMaterial.FieldByName("CDMATERIAL").AsInteger = Value
                    glfMaterial.FieldByName("dsMaterial").AsString = snpX("dsMaterial").Value
                    trgFabrMat.Refresh(Row)
                    snpX.Close()
                End If

            Case 4
                ' An empty or blank bar code is stored as typed, with no checks.
                If Trim(Value) = "" Then
                    glfMaterial.FieldByName("cdCodigoBarra").AsString = Value
                Else
                    glfMaterial.SaveIndex()
                    ' First check, inside the grid. The message reads CDMATERIAL and DSMATERIAL
                    ' before LoadIndex, so it names the material of the conflicting row.
                    If glfMaterial.Locate("cdCodigoBarra", (Trim(Value))) Then
                        If glfMaterial.Index <> Row Then
                            supSMsgBox("Código de Barra já vinculado ao material " & glfMaterial.FieldByName("CDMATERIAL").AsInteger & "-" & glfMaterial.FieldByName("DSMATERIAL").AsString & ".", vbExclamation)
                            glfMaterial.LoadIndex()
                            trgFabrMat.ColumnText(4) = glfMaterial.FieldByName("cdCodigoBarra").AsString
                            Cancel = True
                            Exit Sub
                        End If
                    End If
                    glfMaterial.LoadIndex()

                    ' Second check: a bar code already stored in FabricanteMaterial for a
                    ' different material, under any manufacturer, is refused.
                    glbSQL = "SELECT FABRICANTEMATERIAL.cdMaterial, FABRICANTEMATERIAL.cdFabricante, Produto.dsMaterial"
                    glbSQL = glbSQL & " FROM FabricanteMaterial INNER JOIN Produto"
                    glbSQL = glbSQL & "     ON FABRICANTEMATERIAL.cdMaterial = Produto.cdMaterial"
                    glbSQL = glbSQL & " WHERE cdCodigoBarra = " & Chr(34) & supDuplicaAspas(Trim(Value)) & Chr(34)
                    glbSQL = glbSQL & " AND FABRICANTEMATERIAL.cdMaterial <> " & glfMaterial.FieldByName("CDMATERIAL").AsInteger
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, snpX) Then Exit Sub

                    If Not snpX.EOF Then
                        supSMsgBox("Código de Barra já cadastrado para o material abaixo: " & vbCr & vbCr & snpX("cdMaterial").Value & " - " & snpX("dsMaterial").Value & ".", vbExclamation)
                        snpX.Close()
                        trgFabrMat.ColumnText(4) = glfMaterial.FieldByName("cdCodigoBarra").AsString
                        Cancel = True
                        Exit Sub
                    Else
                        snpX.Close()
                        ' Third check: the same bar code with the same material under another
                        ' manufacturer is refused; a match on the current code is accepted.
                        glbSQL = "SELECT FABRICANTEMATERIAL.cdMaterial, FABRICANTEMATERIAL.cdFabricante, FABRICANTE.dsFabricante, Produto.dsMaterial"
                        glbSQL = glbSQL & " FROM FabricanteMaterial INNER JOIN FABRICANTE"
                        glbSQL = glbSQL & "     ON FABRICANTEMATERIAL.cdFabricante = FABRICANTE.cdFabricante"
                        glbSQL = glbSQL & " INNER JOIN Produto"
                        glbSQL = glbSQL & "     ON FABRICANTEMATERIAL.cdMaterial = Produto.cdMaterial"
                        glbSQL = glbSQL & " WHERE cdCodigoBarra = " & Chr(34) & supDuplicaAspas(Trim(Value)) & Chr(34)
                        glbSQL = glbSQL & " AND FABRICANTEMATERIAL.cdMaterial = " & glfMaterial.FieldByName("CDMATERIAL").AsInteger
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenForwardOnly, glbPlataforma, snpX) Then Exit Sub
                        If Not snpX.EOF Then
                            If mskcdFabricante.Text <> snpX("CdFabricante").Value Then
                                supSMsgBox("Código de Barra já cadastrado para o fabricante abaixo: " & vbCr & vbCr & snpX("CdFabricante").Value & " - " & snpX("dsFabricante").Value & ", com o material: " & snpX("cdMaterial").Value & " - " & snpX("dsMaterial").Value & ".", vbExclamation)
                                snpX.Close()
                                trgFabrMat.ColumnText(4) = glfMaterial.FieldByName("cdCodigoBarra").AsString
                                Cancel = True
                                Exit Sub
                            Else
                                snpX.Close()
                            End If
                        Else
                            snpX.Close()
                        End If
                        ' Stored as typed, untrimmed, while all three checks used the trimmed
                        ' text.
                        glfMaterial.FieldByName("cdCodigoBarra").AsString = Value
                    End If
                End If

        End Select

        Exit Sub

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Lets only ASCII letters into the UF field, converted to upper case. Backspace passes
    ''' through, and any other key is discarded by setting KeyAscii to 0. For example, 's' becomes
    ''' 'S' and '1' is dropped.
    ''' </summary>
    Public Sub msksgUF_KeyPress(ByRef KeyAscii As Short)

        Try
            If KeyAscii = vbKeyBack Then Exit Sub
            If InStr("abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ", VB6VariantMethods.Chr6(KeyAscii)) = 0 Then
                KeyAscii = 0
            Else
                KeyAscii = Asc(UCase(Chr(KeyAscii)))
            End If


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

End Class
