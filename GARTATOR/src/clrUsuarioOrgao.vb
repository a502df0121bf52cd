' Edits which organizational units (rows of Localizacao) a chosen user may access, optionally per
' fiscal year, along with two user-wide flags stored in UsuarioPermissao. After a user code is
' entered, or a fiscal year when year control is on, funCarregaDados fills the shared array
' locUsuarioOrgao, and the grid reads it back through trgOrgaos_Fetch. Double-clicking the access
' column calls subAlteraLiberacao, which spreads a change down to child units and, when granting,
' up to ancestors. sbbButtonBar_Grava replaces the stored rows inside a transaction. The copy flow
' reloads another user's settings and saves them under the user on screen.
Imports [AS].Comum.modXLIB
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods
Imports VisualBasic6_Support

Public Class clrUsuarioOrgao
    Inherits SUControlador

#Region " Windows Form Designer generated code "
    Public Sub New(ByVal parForm As ISUForm)

        MyBase.New(parForm)

    End Sub

    Public WithEvents mskExercicioFiscal As ISUMask
    Public WithEvents chkImpressaoTotal As ISUCheckBox
    Public WithEvents chkConsultaTotal As ISUCheckBox
    Public WithEvents trgOrgaos As ISUGrid
    Public WithEvents sbbButtonBar As ISUButtonBar
    Public WithEvents mskcdUsuario As ISUMask
    Public WithEvents cmdBloquearDesbloquear As ISUCommandButton
#End Region

    ''' <summary>
    ''' One entry per unit row; cdOrgaoPai holds the reduced code of the parent unit, or 0 when no
    ''' parent row was found, and is what links entries into a tree.
    ''' </summary>
    Friend Structure typUsuarioOrgao
        Dim cdOrgao As String
        Dim cdOrgaoReduzido As Integer
        Dim cdOrgaoPai As Integer
        Dim nmOrgao As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim inLiberado As Boolean
    End Structure

    ''' <summary>
    ''' Filled from index 1 upward, so index 0 is an unused slot and UBound6 equals the number of
    ''' units.
    ''' </summary>
    Dim locUsuarioOrgao() As typUsuarioOrgao

    ''' <summary>
    ''' Sets access for one unit and all of its descendants. When granting, it also marks every
    ''' ancestor as allowed. Example: A (reduced 1, parent 0), B (2, parent 1), C (3, parent 2).
    ''' Granting B recurses into C, calls subAlteraPai on A, and then sets B, so all three become
    ''' allowed. Revoking B clears C and B and leaves A allowed.
    ''' </summary>
    Public Sub subAlteraLiberacao(ByVal parIndice As Integer, ByVal parValor As Boolean)
        Try
            Dim locIndice As Integer
            For locIndice = 1 To UBound6(locUsuarioOrgao, 1)
                ' Each entry whose parent is this unit gets the same value recursively, so
                ' revoking a unit also revokes its whole subtree.
                If locUsuarioOrgao(locIndice).cdOrgaoPai = locUsuarioOrgao(parIndice).cdOrgaoReduzido Then subAlteraLiberacao(locIndice, parValor)
                If parValor And locUsuarioOrgao(locIndice).cdOrgaoReduzido = locUsuarioOrgao(parIndice).cdOrgaoPai Then subAlteraPai(locIndice)
            Next

            ' The unit's own flag is set only after its children and ancestors have been handled.
            locUsuarioOrgao(parIndice).inLiberado = parValor

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Marks a unit as allowed and climbs the parent chain, so a granted unit is never left under a
    ''' blocked ancestor.
    ''' </summary>
    Public Sub subAlteraPai(ByVal parIndice As Integer)
        Try
            locUsuarioOrgao(parIndice).inLiberado = True
            Dim locIndice As Integer
            For locIndice = 1 To UBound6(locUsuarioOrgao, 1)
                If locUsuarioOrgao(locIndice).cdOrgaoReduzido = locUsuarioOrgao(parIndice).cdOrgaoPai Then subAlteraPai(locIndice)
            Next

        Catch ex As Exception

            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds locUsuarioOrgao for the given user and returns True only when every query
    ''' succeeded. The grid and the Grava and Copia buttons are enabled only on success.
    ''' </summary>
    Public Function funCarregaDados(ByVal parCdUsuario As Integer) As Boolean
        Dim locRecUsuarioOrgao As DAORecordset
        Dim locRecLocalizacao As DAORecordset

        funCarregaDados = False

        Try
            glbSQL = "SELECT cdLocalizacao, cdLocalReduzido, dsLocalizacao,"
            ' Produces -1 (True) when this user has a UsuarioOrgao row for the unit in the same
            ' year (year 0 without year control), otherwise 0.
            glbSQL += " IIF(UsuarioOrgao.cdOrgao IS NULL, 0, -1) AS inLiberado FROM Localizacao LEFT JOIN UsuarioOrgao"
            glbSQL += " ON Localizacao.cdLocalizacao = UsuarioOrgao.cdOrgao"
            ' With year control, a permission only counts when it has the unit's own year. Without
            ' it, permissions are kept with year 0, the same value Grava inserts.
            glbSQL += " AND UsuarioOrgao.dtAno = " & If(mskExercicioFiscal.Visible, "Localizacao.dtAno", "0")
            glbSQL += " AND UsuarioOrgao.cdUsuario = " & parCdUsuario
            '
            If mskExercicioFiscal.Visible Then
                ' The year filter is applied only while the year field is visible, which Form_Load
                ' decides from glbInControlaOrgaoAno.
                glbSQL = glbSQL & " WHERE Localizacao.dtAno = " & Val(mskExercicioFiscal.Text)
            End If
            glbSQL += " ORDER BY Localizacao.cdLocalizacao"
            '
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Snapshot, glbPlataforma, locRecUsuarioOrgao) Then Exit Function
            '
            ReDim locUsuarioOrgao(0)
            Do While Not locRecUsuarioOrgao.EOF
                ReDim Preserve locUsuarioOrgao(UBound6(locUsuarioOrgao, 1) + 1)

                locUsuarioOrgao(UBound6(locUsuarioOrgao, 1)).cdOrgao = locRecUsuarioOrgao![cdLocalizacao].Value
                locUsuarioOrgao(UBound6(locUsuarioOrgao, 1)).cdOrgaoReduzido = locRecUsuarioOrgao![cdLocalReduzido].Value
                'Pega o Pai Reduzido
                glbSQL = "SELECT cdLocalReduzido FROM Localizacao"
                ' Looks up the unit whose code supDesceNivelMascara derives from this one using
                ' glbMascLocal. Single quotes are doubled so the code stays a valid SQL literal.
                glbSQL = glbSQL & " WHERE cdLocalizacao = '" & Replace(supDesceNivelMascara(locRecUsuarioOrgao![cdLocalizacao].Value, glbMascLocal), "'", "''") & "'"
                If mskExercicioFiscal.Visible Then
                    glbSQL = glbSQL & " AND Localizacao.dtAno = " & Val(mskExercicioFiscal.Text)
                End If
                ' A failed parent lookup closes the outer recordset and returns False, leaving the
                ' array partly filled.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Snapshot, glbPlataforma, locRecLocalizacao) Then
                    locRecUsuarioOrgao.Close()
                    Exit Function
                End If
                ' When no matching row exists, the parent is recorded as 0.
                If Not locRecLocalizacao.EOF Then locUsuarioOrgao(UBound6(locUsuarioOrgao, 1)).cdOrgaoPai = locRecLocalizacao![cdLocalReduzido].Value Else locUsuarioOrgao(UBound6(locUsuarioOrgao, 1)).cdOrgaoPai = 0

                locRecLocalizacao.Close()

                ' The IIF column gives -1 or 0, which becomes True or False here.
                locUsuarioOrgao(UBound6(locUsuarioOrgao, 1)).inLiberado = locRecUsuarioOrgao![inLiberado].Value
                locUsuarioOrgao(UBound6(locUsuarioOrgao, 1)).nmOrgao = locRecUsuarioOrgao![dsLocalizacao].Value

                locRecUsuarioOrgao.MoveNext()
            Loop

            locRecUsuarioOrgao.Close()

            glbSQL = "SELECT * FROM UsuarioPermissao WHERE cdUsuario = " & parCdUsuario

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Snapshot, glbPlataforma, locRecUsuarioOrgao) Then Exit Function

            ' When the user has no UsuarioPermissao row, both checkboxes keep whatever values they
            ' already had.
            If Not locRecUsuarioOrgao.EOF Then
                chkImpressaoTotal.Value = If(locRecUsuarioOrgao![inImpressaoTotal].Value, 1, 0)
                chkConsultaTotal.Value = If(locRecUsuarioOrgao![inConsultaTotal].Value, 1, 0)
            End If

            locRecUsuarioOrgao.Close()

            ' The row count equals the number of loaded units because slot 0 is not counted.
            trgOrgaos.Rows = UBound6(locUsuarioOrgao, 1)
            trgOrgaos.Refresh(0)

            sbbButtonBar.Buttons("Grava").Enabled = True
            sbbButtonBar.Buttons("Copia").Enabled = True
            chkImpressaoTotal.Enabled = True
            chkConsultaTotal.Enabled = True

            funCarregaDados = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Opens the copy dialog with the current user code in its Tag. The name subCopiaParametros is
    ''' passed to supAbreFormModal, and on the desktop that routine is called directly here.
    ''' </summary>
    Public Sub subExecutaCopiaParametros()
        Dim locCopia As clrCopiaParametros

        locCopia = supInicializaFormModal(Of frmCopiaParametros, clrCopiaParametros)()

        Try

            locCopia.Tag = mskcdUsuario.Text

            supAbreFormModal(locCopia, "subCopiaParametros", True)

            'se estiver no Desktop
            If supAmbienteDesktop() Then
                subCopiaParametros()
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the source user code from glbParametro. Val yields 0 for an empty or non-numeric
    ''' value, in which case nothing is loaded or saved. Because Grava writes under
    ''' mskcdUsuario.Text, the source user's units and flags end up stored for the user shown on
    ''' screen.
    ''' </summary>
    Public Sub subCopiaParametros()
        Try

            Dim locCdUsuario As Integer = Val(glbParametro)
            If locCdUsuario <> 0 Then

                If funCarregaDados(locCdUsuario) Then

                    sbbButtonBar_Grava()

                End If

            End If

            ' Releases the copy form instance whether or not anything was copied.
            My.Forms.frmCopiaParametros = Nothing

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Flips between blocking and allowing every unit. When Tag is "#BLOQUEIA#" all units are
    ''' cleared; any other value, including an empty Tag on first use, allows all units. No cascade
    ''' is needed because every entry is set.
    ''' </summary>
    Public Sub cmdBloquearDesbloquear_Click()

        Try
            Dim locIndice As Integer
            If cmdBloquearDesbloquear.Tag = "#BLOQUEIA#" Then
                cmdBloquearDesbloquear.Tag = "#DESBLOQUEIA#"
                For locIndice = 1 To UBound6(locUsuarioOrgao, 1)
                    locUsuarioOrgao(locIndice).inLiberado = False
                Next
            Else
                cmdBloquearDesbloquear.Tag = "#BLOQUEIA#"
                For locIndice = 1 To UBound6(locUsuarioOrgao, 1)
                    locUsuarioOrgao(locIndice).inLiberado = True
                Next
            End If

            trgOrgaos.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the year field here switches every query and save in this controller to year 0
    ''' without year filtering.
    ''' </summary>
    Public Sub Form_Load()

        Try

            supCentralizaForm(Form)
            supTornaLabelTransparente(Form)
            supAtribuiPermissaoBotoes(Form)

            If glbInControlaOrgaoAno = False Then
                mskExercicioFiscal.Visible = False
            End If

            ' Marks the form so that the first Form_Paint clears it exactly once.
            Form.Tag = "#LIMPA#"

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()

        Try

            ' The tag is reset before clearing so later repaints do not wipe what the user has
            ' entered.
            If Form.Tag = "#LIMPA#" Then
                Form.Tag = ""
                supLimpaForm(Form)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskcdUsuario_ButtonClick()

        Try
            ' Opens lookup 63 and takes the chosen code from glbItemSelect. glbItemSelect is then
            ' reset so a later lookup does not reuse it, and TAB moves focus onward.
            funConsultaTabela(63, "", False)
            If glbItemSelect <> "" Then
                mskcdUsuario.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Validates the user code and fills its description from Usuario. An unknown code shows a
    ''' message and returns focus to the field.
    ''' </summary>
    Public Sub mskcdUsuario_Leave()

        Try

            If Not supValidaCampo(mskcdUsuario) Then Exit Sub

            If Not supCampoPreenchido(mskcdUsuario) Then Exit Sub

            mskcdUsuario.Description = funRetornoDescricao(mskcdUsuario.Text, "Usuario", "cdUsuario", "nmCompletoUsuario")

            If mskcdUsuario.Description <> "" Then
                ' With year control on, loading waits until a year is entered;
                ' mskExercicioFiscal_Leave then calls funCarregaDados.
                If Not mskExercicioFiscal.Visible Then
                    If funCarregaDados(mskcdUsuario.Text) = False Then
                        supVoltaCampo(mskcdUsuario)
                        Exit Sub
                    End If
                End If
            Else
                supSMsgBox("Usuário não encontrado!", vbExclamation)
                supVoltaCampo(mskcdUsuario)
                Exit Sub
            End If

            ' The user code is locked once accepted and stays locked until sbbButtonBar_Limpa
            ' re-enables it.
            mskcdUsuario.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskExercicioFiscal_ButtonClick()

        Try
            ' Opens lookup 64 and moves the selection into the year field, following the same
            ' pattern as the user code button.
            funConsultaTabela(64, String.Empty, True)
            sugConsultaTabelaAS(Form, Nothing, 0.0F, Nothing, "", "", "", False, "", False)
            If glbItemSelect <> "" Then
                mskExercicioFiscal.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                modRotinas.SendKeys("{TAB}", False)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub mskExercicioFiscal_Enter()
        Dim locRecUsuarioOrgao As DAORecordset

        Try

            ' An empty year field defaults to the highest dtAno present in Localizacao.
            If Trim(mskExercicioFiscal.Text) = "" Then
                glbSQL = "SELECT MAX(dtAno) AS Maximo FROM Localizacao"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Snapshot, glbPlataforma, locRecUsuarioOrgao) Then Exit Sub
                If Not locRecUsuarioOrgao.EOF Then
                    mskExercicioFiscal.Text = locRecUsuarioOrgao![Maximo].Value
                End If
                locRecUsuarioOrgao.Close()
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Loads data for the user already entered and the chosen year, then locks the year field. On
    ''' failure, focus returns to the year field.
    ''' </summary>
    Public Sub mskExercicioFiscal_Leave()

        Try
            If Not supValidaCampo(mskExercicioFiscal) Then Exit Sub

            If Not supCampoPreenchido(mskExercicioFiscal) Then Exit Sub

            If funCarregaDados(mskcdUsuario.Text) = False Then
                supVoltaCampo(mskExercicioFiscal)
                Exit Sub
            End If

            mskExercicioFiscal.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current array and flags as the user's complete permission set. The user's rows are
    ''' deleted and reinserted inside one transaction. Failures before the transaction starts go to
    ''' ERRO_GRAVA; failures after it starts go to ERRO_TRANS.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        On Error GoTo ERRO_GRAVA

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        On Error GoTo ERRO_TRANS

        supBeginTrans()

        ' With year control, only the chosen year's rows are deleted, so other years keep their
        ' permissions.
        glbSQL = "DELETE FROM UsuarioOrgao WHERE cdUsuario = " & CInt(mskcdUsuario.Text)
        If mskExercicioFiscal.Visible Then
            glbSQL = glbSQL & " AND dtAno = " & Val(mskExercicioFiscal.Text)
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma) Then GoTo ERRO_TRANS

        ' UsuarioPermissao is deleted per user without a year, because its flags are not kept per
        ' year.
        glbSQL = "DELETE FROM UsuarioPermissao WHERE cdUsuario = " & CInt(mskcdUsuario.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma) Then GoTo ERRO_TRANS

        Dim locIndice As Integer
        ' Only allowed units are stored, so a missing row is what later loads as not allowed.
        For locIndice = 1 To UBound6(locUsuarioOrgao, 1)
            If locUsuarioOrgao(locIndice).inLiberado Then
                glbSQL = "INSERT INTO UsuarioOrgao(cdUsuario, cdOrgao, dtAno)"
                glbSQL = glbSQL & " VALUES("
                glbSQL = glbSQL & CInt(mskcdUsuario.Text)
                glbSQL = glbSQL & ", '" & Replace(locUsuarioOrgao(locIndice).cdOrgao, "'", "''") & "'"
                glbSQL = glbSQL & ", " & If(mskExercicioFiscal.Visible, Val(mskExercicioFiscal.Text), 0)
                glbSQL = glbSQL & ") "
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma) Then GoTo ERRO_TRANS
            End If
        Next

        glbSQL = "INSERT INTO UsuarioPermissao (cdUsuario, inImpressaoTotal, inConsultaTotal)"
        glbSQL = glbSQL & " VALUES("
        glbSQL = glbSQL & CInt(mskcdUsuario.Text)
        ' Checkbox value 1 is stored as -1 (true) and anything else as 0.
        glbSQL = glbSQL & ", " & If(chkImpressaoTotal.Value = 1, -1, 0)
        glbSQL = glbSQL & ", " & If(chkConsultaTotal.Value = 1, -1, 0)
        glbSQL = glbSQL & ") "
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma) Then GoTo ERRO_TRANS

        ' Gives every user still lacking a UsuarioPermissao row one with both flags at 0.
        glbSQL = "INSERT INTO UsuarioPermissao (cdUsuario, inImpressaoTotal, inConsultaTotal)"
        glbSQL = glbSQL & " SELECT cdUsuario, 0 AS inImpressaoTotal, 0 AS inConsultaTotal FROM Usuario"
        glbSQL = glbSQL & " WHERE cdUsuario NOT IN (SELECT cdUsuario FROM UsuarioPermissao)"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, SULibrary.TipoRecordset.Dynaset, glbPlataforma) Then GoTo ERRO_TRANS

        supCommitTrans()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' A successful save clears the form, ready for the next user.
        supLimpaForm(Form)

        Exit Sub

' Reached both by an explicit GoTo after a failed statement, where Err.Number is 0 and the
' transaction is rolled back quietly, and by runtime errors. For runtime errors, supVerificaErro
' returning 1 retries the failing statement with Resume; any other result rolls back.
ERRO_TRANS:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        If Err.Number = 0 Then
            supRollback()
            Exit Sub
        End If
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supRollback()
                Exit Sub
            Case Else
                supRollback()
                Exit Sub
        End Select

ERRO_GRAVA:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

    ''' <summary>
    ''' Returns the form to its initial state: fields unlocked, flags cleared and disabled, the
    ''' array reduced to its unused slot, the grid emptied, and Grava and Copia disabled until data
    ''' is loaded again.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try
            mskcdUsuario.Clear()
            mskcdUsuario.Description = ""
            mskcdUsuario.Enabled = True

            mskExercicioFiscal.Clear()
            mskExercicioFiscal.Enabled = True

            chkConsultaTotal.Value = False
            chkImpressaoTotal.Value = False
            chkConsultaTotal.Enabled = False
            chkImpressaoTotal.Enabled = False

            ReDim locUsuarioOrgao(0)
            trgOrgaos.Rows = 0
            trgOrgaos.Refresh(0)

            sbbButtonBar.Buttons("Grava").Enabled = False
            sbbButtonBar.Buttons("Copia").Enabled = False

            supVoltaCampo(mskcdUsuario)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)

        Try

            If parEvento = "Copia" Then
                subExecutaCopiaParametros()
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Column 4 is the access column. Double-clicking it inverts that unit's state and cascades
    ''' through subAlteraLiberacao; other columns only refresh the grid.
    ''' </summary>
    Public Sub trgOrgaos_DblClick()
        Try

            If trgOrgaos.ColumnIndex = 4 Then
                subAlteraLiberacao(trgOrgaos.RowIndex, Not locUsuarioOrgao(trgOrgaos.RowIndex).inLiberado)
            End If

            trgOrgaos.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies grid cells on demand. Row is used directly as the index into locUsuarioOrgao, whose
    ''' entries start at 1, and column 4 shows access as "SIM" or "NÃO".
    ''' </summary>
    Public Sub trgOrgaos_Fetch(ByRef Row As Int32, ByRef col As Int16, ByRef Value As String) Handles trgOrgaos.Fetch

        Try

            Select Case col

                Case 1 'Orgão
                    Value = locUsuarioOrgao(Row).cdOrgao
                Case 2 'Orgão Reduzido
                    Value = locUsuarioOrgao(Row).cdOrgaoReduzido
                Case 3 'Descrição do Orgão
                    Value = locUsuarioOrgao(Row).nmOrgao
                Case 4 'Acesso
                    If locUsuarioOrgao(Row).inLiberado = True Then
                        Value = "SIM"
                    Else
                        Value = "NÃO"
                    End If
            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

End Class
