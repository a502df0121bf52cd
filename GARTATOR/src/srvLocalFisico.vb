' Maintains a hierarchical table of physical locations (LocalFisico), where each row holds an
' unmasked code, a sequential reduced code, a nature flag, a level number and a description.
' Leaving the code field checks the typed code against the global mask glbMascLocalFisico and
' checks the parent level. It then loads the matching row into the shared recordset snpLocalFisico
' and enables Grava, plus Exclui when the row exists. Grava inserts or updates inside a
' transaction and flags the parent "S". Exclui reads the row that Leave loaded, refuses when
' products, sublevels or balances exist, deletes, and sets the parent back to "A" once it has no
' children left.
Option Strict Off
Option Explicit On

Imports SULibrary
Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum

Public Class srvLocalFisico

    ''' <summary>
    ''' Passed to the shared sup* helpers for permissions, clearing, centering, help and closing.
    ''' </summary>
    Public form As Object

    'TEXTBOXES
    Public txtcdLocalFisico As SUControls.ISUMask
    'BOTOES
    Public sbbButtonBar As SUControls.ISUButtonBar
    Public txtdsLocalFisico As SUControls.ISUMask
    'LABELS
    Public lblReduzido As SUControls.ISULabel
    Public lblCodigoReduzido As SUControls.ISULabel

    ''' <summary>
    ''' Opened by txtcdLocalFisico_Leave on the exact typed code and left open; Exclui reads its
    ''' inNatureza and codes, and Form_Unload closes it.
    ''' </summary>
    Private snpLocalFisico As DAORecordset
    ''' <summary>
    ''' Receives the EOF result of the last exact-code lookup, so a non-zero value means the typed
    ''' code was not yet stored.
    ''' </summary>
    Private locDeveGravar As Short
    ''' <summary>
    ''' Lets Form_Paint clear the form on the first paint only.
    ''' </summary>
    Private locPrimeiraVez As Boolean = True

    ''' <summary>
    ''' Deletes the row loaded by Leave, after permission, confirmation, product and dependency
    ''' checks, then reverts the parent's nature when it has no children left.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        Dim locNivel As Short
        Dim localNovoLocalFisico As String

        Dim locSnpProduto As DAORecordset
        Dim locSnpLocalFisico As DAORecordset

        On Error GoTo TrataErro
        localNovoLocalFisico = ""
        If Not supPermiteExclusao(form, , True) Then Exit Sub

        If Not supConfirmaExclusao() Then
            supVoltaCampo(txtdsLocalFisico)
            Exit Sub
        End If

        ' Only existence matters, so TOP 1 is enough; products point to the location by its
        ' reduced code shown in the label.
        glbSQL = "SELECT TOP 1 * FROM Produto WHERE cdLocalFisico = " & lblCodigoReduzido.Caption
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Snapshot, glbPlataforma, locSnpProduto) Then Exit Sub

        If Not locSnpProduto.EOF Then
            locSnpProduto.Close()
            supSMsgBox("Não podem ser excluídos os locais físicos que possuem produtos cadastrados!", MsgBoxStyle.Exclamation)
            supVoltaCampo(txtdsLocalFisico)
            Exit Sub
        End If
        locSnpProduto.Close()

        localNovoLocalFisico = supTiraMascara(txtcdLocalFisico.Text, locNivel)

        ' A row flagged "S" is blocked while it still has children; any other row is blocked while
        ' Saldo or SaldoLocalFisico reference its reduced code.
        If snpLocalFisico.Item("inNatureza").Value = "S" Then
            If PesquisaSubNiveis(snpLocalFisico.Item("cdLocalFisico").Value) Then
                supSMsgBox("Não podem ser excluídos os locais físicos que possuem subníveis cadastrados!", MsgBoxStyle.Exclamation)
                supVoltaCampo(txtdsLocalFisico)
                Exit Sub
            End If
        Else
            If PesquisaSaldo(snpLocalFisico.Item("cdLocalFisicoReduzido").Value) Or PesquisaSaldoLocalFisico(snpLocalFisico.Item("cdLocalFisicoReduzido").Value) Then
                supSMsgBox("Não podem ser excluídos os locais físicos que possuem movimentações cadastradas!", MsgBoxStyle.Exclamation)
                supVoltaCampo(txtdsLocalFisico)
                Exit Sub
            End If
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub

        ' From here errors go to TrataErroTrans, where supVerificaErro's result either retries the
        ' failing statement (1), clears the form (2) or just exits.
        On Error GoTo TrataErroTrans
        supBeginTrans()

        ' The row is located by reduced code, the same key used for products and balances.
        glbSQL = "DELETE FROM LocalFisico WHERE "
        glbSQL &= "cdLocalFisicoReduzido = " & Trim(lblCodigoReduzido.Caption)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Executa, glbPlataforma) Then
            supRollback()
            GoTo Finaliza
        End If

        ' Derives the parent's code from the unmasked code. After the delete, PesquisaSubNiveis
        ' counts the parent plus any remaining children. A result of False therefore means no
        ' children are left, and the parent goes back to "A".
        localNovoLocalFisico = supDesceNivelMascara(supTiraMascara(txtcdLocalFisico.Text, locNivel), glbMascLocalFisico)
        glbSQL = "SELECT * FROM LocalFisico "
        glbSQL &= " WHERE LocalFisico.cdLocalFisico = '" & Replace(Trim(localNovoLocalFisico), "'", "''") & "'"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Snapshot, glbPlataforma, locSnpLocalFisico) Then
            supRollback()
            Exit Sub
        End If
        ' A top-level row has no parent row to find, so nothing is updated.
        If locSnpLocalFisico.RecordCount > 0 Then
            If Not PesquisaSubNiveis(locSnpLocalFisico.Item("cdLocalFisico").Value) Then
                glbSQL = "UPDATE LocalFisico SET "
                glbSQL &= "inNatureza = """ & supDuplicaAspas("A") & """"

                glbSQL &= " WHERE "
                glbSQL &= "cdLocalFisico = '" & Replace(Trim(localNovoLocalFisico), "'", "''") & "'"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Executa, glbPlataforma) Then
                    supRollback()
                    locSnpLocalFisico.Close()
                    GoTo Finaliza
                End If
            End If
        End If
        locSnpLocalFisico.Close()

        ' The log is written inside the transaction, so a failed log entry also undoes the delete
        ' and the parent update.
        If Not supLogAtualizacao(mdiPrincipal.mnuLocalFisico, "EXC LOCALFISICO:" & txtcdLocalFisico.Text) Then
            supRollback()
        Else
            supCommitTrans()
        End If

' Reached after a commit, after a log rollback and after a failed statement, so the form is reset
' in each of these cases.
Finaliza:
        supLimpaForm(form)

        Exit Sub

TrataErroTrans:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(form)
                Exit Sub
            Case Else
                Exit Sub
        End Select

' Errors raised before the transaction starts only show the translated message.
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        Exit Sub
        Resume

    End Sub

    ''' <summary>
    ''' Inserts a new location or updates the description of the loaded one, flagging the parent as
    ''' having sublevels, all in one transaction.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locNivel As Short
        Dim locLocalFisico As String
        Dim locSnpLocalFisico As DAORecordset


        On Error GoTo TrataErro

        locLocalFisico = ""

        If Not supPermiteGravacao(form, , True) Then Exit Sub
        If Not supCampoPreenchido(txtdsLocalFisico) Then Exit Sub

        ' Parent code of the typed code, used both to re-check the parent and as the target of the
        ' "S" update.
        locLocalFisico = supDesceNivelMascara(supTiraMascara(txtcdLocalFisico.Text, locNivel), glbMascLocalFisico)

        glbSQL = "SELECT * FROM LocalFisico "
        glbSQL &= " WHERE LocalFisico.cdLocalFisico = '" & Replace(Trim(locLocalFisico), "'", "''") & "'"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Snapshot, glbPlataforma, locSnpLocalFisico) Then
            Exit Sub
        End If

        ' The parent existed when Leave ran; if it is gone now and the code is below level 1,
        ' saving is refused.
        If locSnpLocalFisico.RecordCount = 0 Then
            If locNivel > 1 Then
                supSMsgBox("Nível superior excluído!", MsgBoxStyle.Exclamation)
                supVoltaCampo(txtdsLocalFisico)
                locSnpLocalFisico.Close()
                Exit Sub
            End If
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            locSnpLocalFisico.Close()
            Exit Sub
        End If

        On Error GoTo TrataErroTrans

        supBeginTrans()

        ' Marks the parent as having sublevels before the child is written. On failure, TrocaNivel
        ' closes and clears without inserting.
        If locNivel > 1 Then
            glbSQL = "UPDATE LocalFisico SET "
            glbSQL &= "inNatureza = """ & supDuplicaAspas("S") & """"

            glbSQL &= " WHERE "
            glbSQL &= "cdLocalFisico = '" & Replace(Trim(locLocalFisico), "'", "''") & "'"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Executa, glbPlataforma) Then
                supRollback()
                GoTo TrocaNivel
            End If
        End If

        ' Chooses between insert and update by Exclui's state, which Leave enables only when the
        ' code already exists and Limpa disables. A new row gets the unmasked code, the next
        ' reduced code, nature "A" and the level. For example, with a current maximum reduced code
        ' of 41, it gets 42.
        If Not sbbButtonBar.Buttons.Item("Exclui").Enabled Then
            glbSQL = "INSERT INTO LocalFisico ("
            glbSQL &= "cdLocalFisico, "
            glbSQL &= "cdLocalFisicoReduzido, "
            glbSQL &= "inNatureza, "
            glbSQL &= "nrNivel, "
            glbSQL &= "dsLocalFisico) "
            glbSQL &= "VALUES ("
            glbSQL &= """" & supDuplicaAspas(supTiraMascara(txtcdLocalFisico.Text, locNivel)) & """"
            glbSQL &= ", " & CStr(FunProcuraProximoCodigo())
            glbSQL &= ", """ & supDuplicaAspas("A") & """"
            glbSQL &= ", " & CStr(locNivel)
            glbSQL &= ", """ & supDuplicaAspas(txtdsLocalFisico.Text) & """"
            glbSQL &= ")"
        Else
            ' An existing row only has its description changed, located by reduced code.
            glbSQL = "UPDATE LocalFisico SET "
            glbSQL &= "dsLocalFisico = """ & supDuplicaAspas(txtdsLocalFisico.Text) & """"

            glbSQL &= " WHERE "
            glbSQL &= "cdLocalFisicoReduzido = " & Trim(lblCodigoReduzido.Caption)
        End If
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Executa, glbPlataforma) Then
            supRollback()
        Else
            ' Tags the log "ALT" for an update and "INC" for an insert, using the same Exclui
            ' state that chose the statement.
            If Not supLogAtualizacao(mdiPrincipal.mnuLocalFisico, (If(sbbButtonBar.Buttons.Item("Exclui").Enabled, "ALT", "INC") & " LOCALFISICO:" & txtcdLocalFisico.Text)) Then
                supRollback()
            Else
                supCommitTrans()
            End If
        End If

' Common exit for success, rollback and a failed parent update: closes the parent lookup and
' resets the form.
TrocaNivel:
        locSnpLocalFisico.Close()

        supLimpaForm(form)

        Exit Sub

' Same handling as in Exclui: retry on 1, reset the form on 2, otherwise leave.
TrataErroTrans:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(form)
                Exit Sub
            Case Else
                Exit Sub
        End Select

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

    End Sub

    ''' <summary>
    ''' Opens the shared lookup. When glbItemSelect comes back non-empty, formats it with the mask
    ''' and sends Tab so focus leaves the field and its Leave validation runs.
    ''' </summary>
    Public Sub txtcdLocalFisico_ClickButton()
        On Error GoTo TrataErro
        funConsultaTabela(45, "", False)
        If glbItemSelect <> "" Then
            txtcdLocalFisico.Text = supEditaMascara(CStr(glbItemSelect), glbMascLocalFisico)
            Call SendKeys("{TAB}", False)
        End If
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Restores the initial state: both buttons are disabled, the reduced code is hidden and the
    ''' code field is unlocked and focused. Because Exclui is off, a later Grava would insert.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        On Error GoTo TrataErro
        txtcdLocalFisico.Clear()
        txtdsLocalFisico.Clear()

        lblReduzido.Visible = False
        lblCodigoReduzido.Caption = ""
        lblCodigoReduzido.Visible = False
        sbbButtonBar.Buttons.Item("Grava").Enabled = False
        sbbButtonBar.Buttons.Item("Exclui").Enabled = False

        txtcdLocalFisico.Enabled = True
        supVoltaCampo(txtcdLocalFisico)

        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Sub

    Public Sub Form_Load()
        On Error GoTo TrataErro
        ' This replaces the preceding handler, so errors in the rest of Form_Load are skipped and
        ' TrataErro is not reached.
        On Error Resume Next
        funMudaHelp(form)
        supAtribuiPermissaoBotoes(form)

        ' Without a mask no code can be validated or split into levels, so the form closes.
        If glbMascLocalFisico = "" Then
            supSMsgBox("Máscara de Local Físico não cadastrada!", MsgBoxStyle.Exclamation)
            supFechaForm(form)
            Exit Sub
        End If

        supCentralizaForm(form)
        ' The mask is applied to the control itself only outside the desktop environment;
        ' keystrokes still go through supDigitaMascara.
        If Not supAmbienteDesktop() Then
            txtcdLocalFisico.Mask = glbMascLocalFisico
        End If
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Sub

    Public Sub Form_Paint()
        On Error GoTo TrataErro
        If locPrimeiraVez Then
            locPrimeiraVez = False
            supLimpaForm(form)
        End If
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Releases the recordset Leave left open; it stays Nothing if no code was ever looked up.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)
        On Error GoTo TrataErro
        If Not snpLocalFisico Is Nothing Then
            Call snpLocalFisico.Close()
        End If
        Exit Sub
TrataErro:
        supTrataErro(Err, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the highest reduced code plus one, or 1 when the table is empty (MAX yields Null),
    ''' or 0 when the query fails or errors. For example, a maximum of 41 gives 42.
    ''' </summary>
    Private Function FunProcuraProximoCodigo() As Integer
        Dim snpLocalFisico As DAORecordset

        On Error GoTo TrataErro
        If Not supCreateRecordset("SELECT MAX(cdLocalFisicoReduzido) AS PROXIMO FROM LocalFisico", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Snapshot, glbPlataforma, snpLocalFisico) Then
            FunProcuraProximoCodigo = 0
            Exit Function
        End If
        If Not IsNull(snpLocalFisico.Item("Proximo").Value) Then
            FunProcuraProximoCodigo = snpLocalFisico.Item("Proximo").Value + 1
        Else
            FunProcuraProximoCodigo = 1
        End If
        Call snpLocalFisico.Close()
        Exit Function
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        FunProcuraProximoCodigo = 0
    End Function

    ''' <summary>
    ''' Returns a Short used as a Boolean: non-zero when any Saldo row's cdLocalFisico equals the
    ''' given reduced code. A failed query or error counts as no balance.
    ''' </summary>
    Private Function PesquisaSaldo(ByVal codReduzido As Integer) As Short

        Dim snpSaldo As DAORecordset

        On Error GoTo TrataErro

        glbSQL = "SELECT cdLocalFisico FROM Saldo "
        glbSQL &= " WHERE cdLocalFisico = " & CStr(codReduzido)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Snapshot, glbPlataforma, snpSaldo) Then
            PesquisaSaldo = False
            Exit Function
        End If
        If snpSaldo.EOF Then
            PesquisaSaldo = False
        Else
            PesquisaSaldo = True
        End If
        Call snpSaldo.Close()

        Exit Function

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        PesquisaSaldo = False

    End Function

    ''' <summary>
    ''' Same test as PesquisaSaldo, against SaldoLocalFisico.cdLocalFisicoReduzido.
    ''' </summary>
    Private Function PesquisaSaldoLocalFisico(ByVal codReduzido As Integer) As Short

        Dim snpSaldoLocalFisico As DAORecordset

        On Error GoTo TrataErro

        glbSQL = "SELECT cdLocalFisicoReduzido FROM SaldoLocalFisico "
        glbSQL &= " WHERE cdLocalFisicoReduzido = " & CStr(codReduzido)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Snapshot, glbPlataforma, snpSaldoLocalFisico) Then
            PesquisaSaldoLocalFisico = False
            Exit Function
        End If
        If snpSaldoLocalFisico.EOF Then
            PesquisaSaldoLocalFisico = False
        Else
            PesquisaSaldoLocalFisico = True
        End If
        Call snpSaldoLocalFisico.Close()

        Exit Function

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        PesquisaSaldoLocalFisico = False

    End Function

    ''' <summary>
    ''' Counts the rows whose code starts with the given code, which includes the row itself. Only a
    ''' count above 1 means a descendant exists; for example, "01" with "0101" stored gives 2 and
    ''' True. Failures return False.
    ''' </summary>
    Private Function PesquisaSubNiveis(ByVal parLocalFisico As String) As Short

        Dim snpLocalFisico As DAORecordset

        On Error GoTo TrataErro

        glbSQL = "SELECT Count(cdLocalFisico) AS nrFilhos FROM LocalFisico "
        glbSQL &= " WHERE cdLocalFisico LIKE '" & Replace(Trim(parLocalFisico), "'", "''") & "*'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Snapshot, glbPlataforma, snpLocalFisico) Then
            PesquisaSubNiveis = False
            Exit Function
        End If
        If snpLocalFisico.Item("nrFilhos").Value > 1 Then
            PesquisaSubNiveis = True
        Else
            PesquisaSubNiveis = False
        End If
        Call snpLocalFisico.Close()

        Exit Function

TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
        PesquisaSubNiveis = False

    End Function

    ''' <summary>
    ''' Swallows the Delete key and sends Chr(255) instead, so the deletion reaches KeyPress and is
    ''' handled by supDigitaMascara like any other keystroke.
    ''' </summary>
    Public Sub txtcdLocalFisico_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error GoTo TrataErro
        If KeyCode = Keys.Delete Then
            KeyCode = 0
            Call SendKeys(VB6VariantMethods.Chr6(255), False)
        End If
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Every keystroke in the code field is filtered against the mask by supDigitaMascara, which
    ''' may change KeyAscii.
    ''' </summary>
    Public Sub txtcdLocalFisico_KeyPress(ByRef KeyAscii As Short)
        On Error GoTo TrataErro
        Call supDigitaMascara(txtcdLocalFisico, KeyAscii, glbMascLocalFisico)
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' Validates the typed code, checks its parent, then loads the row if present and moves the
    ''' form into edit mode.
    ''' </summary>
    Public Sub txtcdLocalFisico_Leave()
        Dim locNivel As Short
        Dim locLocalFisico As String
        Dim i As Short

        On Error GoTo TrataErro

        locLocalFisico = ""

        If Not supValidaCampo(txtcdLocalFisico) Then Exit Sub

        If Not supCampoPreenchido(txtcdLocalFisico) Then Exit Sub

        ' Pads the entry with "0" to fit the mask; a result still longer than the mask is
        ' rejected.
        txtcdLocalFisico.Text = supCompletaMascara(txtcdLocalFisico.Text, glbMascLocalFisico, "0")

        If VB6Methods.Len6(txtcdLocalFisico.Text) > VB6Methods.Len6(glbMascLocalFisico) Then
            supSMsgBox("Código do Local Físico não corresponde à máscara!", MsgBoxStyle.Exclamation)
            supVoltaCampo(txtcdLocalFisico)
            Exit Sub
        End If
        ' Checks each character against its mask position: "#" needs a digit, "X" a digit or
        ' uppercase letter, "A" an uppercase letter, and "." a literal dot. Any other mask
        ' character accepts anything. A full pass leaves i one past the length; a mismatch exits
        ' early. For example, mask "##.##" with "01.A2" stops at i = 4, which is rejected below.
        For i = 1 To VB6Methods.Len6(txtcdLocalFisico.Text)
            Select Case Mid(glbMascLocalFisico, i, 1)
                Case "#"
                    If InStr("0123456789", Mid(txtcdLocalFisico.Text, i, 1)) Then
                    Else
                        Exit For
                    End If
                Case "X"
                    If InStr("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(txtcdLocalFisico.Text, i, 1)) Then
                    Else
                        Exit For
                    End If
                Case "A"
                    If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(txtcdLocalFisico.Text, i, 1)) Then
                    Else
                        Exit For
                    End If
                Case "."
                    If Mid(txtcdLocalFisico.Text, i, 1) = "." Then
                    Else : Exit For
                    End If
            End Select
        Next i
        If i <= VB6Methods.Len6(txtcdLocalFisico.Text) Then
            supSMsgBox("Código do Local Físico não corresponde à máscara!", MsgBoxStyle.Exclamation)
            supVoltaCampo(txtcdLocalFisico)
            Exit Sub
        End If

        ' Looks up the parent level of the typed code.
        locLocalFisico = supDesceNivelMascara(supTiraMascara(txtcdLocalFisico.Text, locNivel), glbMascLocalFisico)

        glbSQL = "SELECT * FROM LocalFisico "
        glbSQL &= " WHERE LocalFisico.cdLocalFisico = '" & Replace(Trim(locLocalFisico), "'", "''") & "'"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Snapshot, glbPlataforma, snpLocalFisico) Then
            supVoltaCampo(txtcdLocalFisico)
            Exit Sub
        End If
        ' Below level 1 the parent must already exist.
        If snpLocalFisico.RecordCount = 0 Then
            If locNivel > 1 Then
                supSMsgBox("Nível superior não cadastrado!", MsgBoxStyle.Exclamation)
                supVoltaCampo(txtcdLocalFisico)
                snpLocalFisico.Close()
                Exit Sub
            End If
        Else
            ' A parent still flagged "A" that already has balances cannot receive children.
            If snpLocalFisico.Item("inNatureza").Value = "A" Then
                If PesquisaSaldo(snpLocalFisico.Item("cdLocalFisicoReduzido").Value) Or PesquisaSaldoLocalFisico(snpLocalFisico.Item("cdLocalFisicoReduzido").Value) Then
                    supSMsgBox("Já existem movimentações cadastradas para o nível superior!", MsgBoxStyle.Exclamation)
                    supVoltaCampo(txtcdLocalFisico)
                    snpLocalFisico.Close()
                    Exit Sub
                End If
            End If
        End If
        snpLocalFisico.Close()

        ' Looks up the exact code. snpLocalFisico is left open here because Exclui reads it later.
        glbSQL = "SELECT * FROM LocalFisico "
        glbSQL &= " WHERE LocalFisico.cdLocalFisico = '" & Replace(supTiraMascara(txtcdLocalFisico.Text, locNivel), "'", "''") & "'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.TipoRecordset_Snapshot, glbPlataforma, snpLocalFisico) Then
            supVoltaCampo(txtcdLocalFisico)
            Exit Sub
        End If

        locDeveGravar = snpLocalFisico.EOF

        ' For an existing code, loads the description, shows the reduced code and enables Exclui,
        ' which makes Grava update instead of insert.
        If Not snpLocalFisico.EOF Then
            txtdsLocalFisico.Text = snpLocalFisico.Item("dsLocalFisico").Value

            sbbButtonBar.Buttons.Item("Exclui").Enabled = True
            lblCodigoReduzido.Caption = VB6Methods.Str6(snpLocalFisico.Item("cdLocalFisicoReduzido").Value)
            lblReduzido.Visible = True
            lblCodigoReduzido.Visible = True

        End If
        ' Grava is enabled whether the code is new or existing. Locking the code field keeps the
        ' loaded row matching the code until Limpa runs.
        sbbButtonBar.Buttons.Item("Grava").Enabled = True

        txtcdLocalFisico.Enabled = False
        supVoltaCampo(txtdsLocalFisico)

        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>
    ''' The description is required; an empty value returns focus to the field.
    ''' </summary>
    Public Sub txtdsLocalFisico_Leave()
        On Error GoTo TrataErro

        If Not supValidaCampo(txtdsLocalFisico) Then Exit Sub

        If Not supCampoPreenchido(txtdsLocalFisico) Then
            supVoltaCampo(txtdsLocalFisico)
            Exit Sub
        End If
        Exit Sub
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)
    End Sub

End Class
