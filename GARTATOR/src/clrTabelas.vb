' Maintains four simple code-and-description tables (movement reasons, categories, warehouses and
' projects) through one form, and txtTipoTabela's text decides which one. txtTipoTabela_Change
' must run first, as Form_Load ensures, because it fills the loc* table name, key column,
' description column and lookup code that the load, lookup and delete routines use to build their
' SQL. Typing or picking a code and leaving the field loads an existing row, or starts a new one,
' and unlocks the buttons. Exclui checks references first and then deletes inside one transaction.
' The warehouse type has extra fields and its own checks on transfer, managing unit and stock
' parameters.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports [AS].Comum


Imports CM.Comum.modCMLIB
Imports Torravo.CM.modRotinas
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports System.Math
Imports VisualBasic6_Support

Partial Public Class clrTabelas
    Inherits SUControlador

    ''' <summary>
    ''' These controls are bound by the form. Only txtTipoTabela, mskcdTabela, dsTabela and
    ''' sbbButtonBar are used for every table type; the rest are shown only for ALMOXARIFADO.
    ''' </summary>
    Public Property txtTipoTabela As ISUMask
    Public Property mskcdTabela As ISUMask
    Public Property dsTabela As ISUMask
    Public Property mskUnidadeGestora As ISUMask
    Public Property chkTransferencia As ISUCheckBox
    Public Property sbbButtonBar As ISUButtonBar
    Public Property mskdtBloqueio As ISUMask
    ''' <summary>
    ''' These are month counts for the warehouse stock parameters. A stored 0 is shown as an empty
    ''' field, and Val of an empty field reads back as 0.
    ''' </summary>
    Public Property mskNumeroMesesEstoqueMaximo As ISUMask
    Public Property mskNumeroMesesEstoqueMinimo As ISUMask
    Public Property mskNumeroMesesCalculoMediaConsumo As ISUMask
    Public Property fraParametrosControle As ISUFrame

    ''' <summary>
    ''' Holds the row found by mskcdTabela_Leave and stays open until Form_Unload, so its fields are
    ''' read directly while the form is filled.
    ''' </summary>
    Private snpTabela As DAORecordset
    ''' <summary>
    ''' Opened on the PermissaoAlmoxarifado table by txtTipoTabela_Change and closed in Form_Unload.
    ''' </summary>
    Private snpPermissaoAcesso As DAORecordset
    Private snpCTRL As DAORecordset

    ''' <summary>
    ''' The lookup code passed to funConsultaTabela, set per table type in txtTipoTabela_Change.
    ''' </summary>
    Private locCodigoHelp As Int16
    ''' <summary>
    ''' The table caption, table name, key column and description column are concatenated straight
    ''' into SQL by CalculaSequencia, mskcdTabela_Leave and the delete log, so they must be set
    ''' before any of those run.
    ''' </summary>
    Private locDescricaoNomeTabela As String = ""
    Private locNomeCampoCodigo As String = ""
    Private locNomeCampoDescricao As String = ""
    Private locNomeTabela As String = ""
    ''' <summary>
    ''' Holds an extra statement that runs inside the delete transaction. Exclui resets it on every
    ''' call, so only the warehouse case fills it.
    ''' </summary>
    Private locSQL As String = ""

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    '=========================================================================================
    '                                                         TRATAMENTO REGRAS DO SISTEMA
    '=========================================================================================

    Private Function funValidaUG() As Boolean

        ' Returns False when a warehouse's stored managing unit may not be replaced by the one
        ' typed in. A warehouse with no row, a null unit or the value -1 (which mskcdTabela_Leave
        ' shows as an empty field) is accepted, and so is typing the same unit again.
        Dim snpVerificaUG As DAORecordset

        On Error GoTo Trata_Erro

        funValidaUG = False

        glbSQL = "SELECT cdUnidadeGestora "
        glbSQL = glbSQL & " FROM Almoxarifado "
        glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & Val(mskcdTabela.Text)
        If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpVerificaUG) Then Exit Function

        If Not (snpVerificaUG.EOF) Then


            ' Se possui uma UG de Compras, não pode ser alterada...
            If Not (IsNull(snpVerificaUG("cdUnidadeGestora"))) Then

                ' Se a UG do almoxarifado estiver sendo alterada dos almoxarifado...
                If (snpVerificaUG("cdUnidadeGestora").Value <> -1) And (snpVerificaUG("cdUnidadeGestora").Value <> Val(mskUnidadeGestora.Text)) Then

                    ' A change is blocked if the warehouse has any row in MOVIMENTOCONTABILCP. The
                    ' same recordset variable is reused for each query.
                    glbSQL = "SELECT COUNT(*) QUANTIDADE "
                    glbSQL = glbSQL & " FROM MOVIMENTOCONTABILCP "
                    glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & Val(mskcdTabela.Text)
                    If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpVerificaUG) Then Exit Function

                    ' Verificar se é possível alterar a UG do almoxarifado...
                    If snpVerificaUG("Quantidade").Value > 0 Then

                        Call supSMsgBox("Não é possível alterar a Unidade Gestora deste Almoxafarifado. Existem Pedidos de Compra cadastrados com Requisição no LC.", vbExclamation)

                        Exit Function

                    End If

                    ' A change is also blocked by purchase orders of this warehouse with
                    ' nrPesquisa above zero. Both checks show the same message.
                    glbSQL = "SELECT COUNT(*) QUANTIDADE "
                    glbSQL = glbSQL & " FROM PEDIDO   "
                    glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & Val(mskcdTabela.Text)
                    glbSQL = glbSQL & "   AND nrPesquisa > 0"
                    If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpVerificaUG) Then Exit Function

                    ' Verificar se é possível alterar a UG do almoxarifado...
                    If snpVerificaUG("Quantidade").Value > 0 Then

                        Call supSMsgBox("Não é possível alterar a Unidade Gestora deste Almoxafarifado. Existem Pedidos de Compra cadastrados com Requisição no LC.", vbExclamation)

                        Exit Function

                    End If

                End If

            End If

        End If

        snpVerificaUG.Close()

        ' This point is reached only when no check refused the change. The code then falls through
        ' into the handler below, where Err.Number is 0 and no message appears.
        funValidaUG = True

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Function

    '=========================================================================================
    '                                                                    TRATAMENTO CALL PRIMATA
    '=========================================================================================

    Private Function CalculaSequencia() As Boolean

        ' Proposes the next key as the current MAX plus one and writes it into mskcdTabela. An
        ' empty table yields "1". If the maximum is 41, the field gets 42.
        Dim snpVerificaCodigo As DAORecordset

        On Error GoTo Trata_Erro

        CalculaSequencia = False

        ' The table name is bracketed and the column is not, so both come from the loc* fields set
        ' by txtTipoTabela_Change.
        If Not supCreateRecordset("SELECT MAX(" & locNomeCampoCodigo & ") AS PROXIMO FROM [" & locNomeTabela & "] ", rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpVerificaCodigo) Then Exit Function

        If Not (IsNull(snpVerificaCodigo("Proximo"))) Then

            ' 9999 is treated as the ceiling. At that maximum the function returns False and
            ' leaves the field unchanged.
            If Val(snpVerificaCodigo("Proximo").Value) = 9999 Then

                Call supSMsgBox("A numeração automática atingiu o seu limite máximo." & Chr(13) & "Operação cancelada.", vbExclamation)

                CalculaSequencia = False

                Exit Function

            End If

            mskcdTabela.Text = Val(snpVerificaCodigo("Proximo").Value) + 1

        Else

            mskcdTabela.Text = "1"

        End If

        snpVerificaCodigo.Close()

        CalculaSequencia = True

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Function

    ''' <summary>
    ''' Enforces the rules on the warehouse transfer flag. At most one warehouse may be flagged, and
    ''' the flag cannot change once the warehouse has movements. Unsetting it is also refused while
    ''' TRANSFERENCIAFUTURAENVIO has any row at all.
    ''' </summary>
    Public Sub chkTransferencia_Click()

        Dim snpDepositoTransferencia As DAORecordset

        On Error GoTo Trata_Erro

        ' Runs only after a code has been typed, so clearing the form, which sets Value to 0, does
        ' not run the checks.
        If mskcdTabela.Text.Equals("") Then Exit Sub

        ' The tag marks a Click caused by this handler reverting Value itself. That Click is
        ' consumed without checks and the tag cleared, so the revert does not re-run the
        ' validation.
        If chkTransferencia.Tag = "#IGNORAR#" Then

            chkTransferencia.Tag = String.Empty

            Exit Sub

        End If

        If chkTransferencia.Value = 1 Then

            ' inTransferencia = -1 is the stored true value. The current warehouse is excluded, so
            ' re-checking its own flag does not count as a second warehouse.
            glbSQL = "SELECT cdAlmoxarifado FROM Almoxarifado WHERE inTransferencia = -1 "

            If mskcdTabela.Text <> "" Then

                glbSQL = glbSQL & " AND cdAlmoxarifado <> " & Val(mskcdTabela.Text)

            End If

            If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpDepositoTransferencia) Then Exit Sub

            If Not (snpDepositoTransferencia.EOF) Then

                Call supSMsgBox("Já existe um almoxarifado para Transferência.", vbExclamation)

                Call snpDepositoTransferencia.Close()

                Call supVoltaCampo(sbbButtonBar)

                chkTransferencia.Tag = "#IGNORAR#"

                chkTransferencia.Value = 0

                Exit Sub

            End If

            ' Exclui is enabled only after mskcdTabela_Leave found an existing row. The movement
            ' check therefore applies only to saved warehouses, never to new codes.
            If sbbButtonBar.Buttons("Exclui").Enabled = True Then

                glbSQL = "SELECT TOP 1 * FROM Movimento WHERE cdAlmoxarifado = " & Val(mskcdTabela.Text)

                If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpDepositoTransferencia) Then Exit Sub

                If Not (snpDepositoTransferencia.EOF) Then

                    Call supSMsgBox("O almoxarifado já possui movimentação.", vbExclamation)

                    Call snpDepositoTransferencia.Close()

                    chkTransferencia.Tag = "#IGNORAR#"

                    chkTransferencia.Value = 0

                    Call supVoltaCampo(sbbButtonBar)

                    Exit Sub

                End If

            End If

        Else

            ' This query has no warehouse filter: any pending future transfer blocks unsetting the
            ' flag.
            glbSQL = "SELECT * FROM TRANSFERENCIAFUTURAENVIO"
            If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpDepositoTransferencia) Then Exit Sub

            If Not (snpDepositoTransferencia.EOF) Then

                Call supSMsgBox("Almoxarifado já possui transferências. Alteração não permitida.", vbExclamation)

                Call snpDepositoTransferencia.Close()

                chkTransferencia.Tag = "#IGNORAR#"

                ' Reverting to 1 restores the checked state. The tag set just above keeps the
                ' resulting Click from checking again.
                chkTransferencia.Value = 1

                Call supVoltaCampo(sbbButtonBar)

                Exit Sub

            End If

            If sbbButtonBar.Buttons("Exclui").Enabled = True Then

                glbSQL = "SELECT TOP 1 * FROM Movimento WHERE cdAlmoxarifado = " & Val(mskcdTabela.Text)

                If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpDepositoTransferencia) Then Exit Sub

                If Not (snpDepositoTransferencia.EOF) Then

                    Call supSMsgBox("O almoxarifado já possui movimentação.", vbExclamation)

                    Call snpDepositoTransferencia.Close()

                    chkTransferencia.Tag = "#IGNORAR#"

                    chkTransferencia.Value = 1

                    Call supVoltaCampo(sbbButtonBar)

                    Exit Sub

                End If

            End If

        End If

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Sub

    ''' <summary>
    ''' Opens the lookup for the current table type. A picked code is written to the field and TAB
    ''' moves focus off it, which runs mskcdTabela_Leave to load the row.
    ''' </summary>
    Public Sub mskcdTabela_ButtonClick()

        On Error GoTo Trata_Erro

        Call funConsultaTabela(locCodigoHelp, "", False)

        If glbItemSelect <> "" Then

            mskcdTabela.Text = CStr(glbItemSelect)

            Call SendKeys("{TAB}", False)

        End If

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Sub

    ''' <summary>
    ''' Fills the shared glb* settings read by the generic lookup dialog: the title, the column list
    ''' with widths, and the column whose value is returned.
    ''' </summary>
    Public Sub mskUnidadeGestora_ButtonClick()

        On Error GoTo Trata_Erro

        glbTituloConsulta = "Unidade Gestora"

        glbNomeTabela = ""

        glbCampo = "cdUnidadeGestora @dsUnidadeGestora dtVigencia"
        glbNomeColunas = "[Código] [Nome] [A partir De]"
        glbTamanhoColunas = "9 40 12"

        glbRetorno = "cdUnidadeGestora"

        ' The code is zero-padded to four characters for display, so unit 7 is listed as "0007".
        ' Val turns it back into 7 when it is validated.
        glbSQL = "SELECT RIGHT('0000' + CAST(cdUnidadeGestora AS VARCHAR(4)), 4) AS cdUnidadeGestora, dsUnidadeGestora, dtVigencia "
        glbSQL = glbSQL & " FROM UnidadeGestora UG "
        glbSQL = glbSQL & " WHERE idSituacao = 0"

        ' Keeps only active units (idSituacao = 0), and for each unit only the row with its latest
        ' dtVigencia, so a unit with several validity periods appears once.
        glbSQL = glbSQL & "  AND UG.dtVigencia = (SELECT Max(UG2.dtVigencia)"
        glbSQL = glbSQL & "                  FROM   UNIDADEGESTORA UG2"
        glbSQL = glbSQL & "                  WHERE  UG2.cdUnidadeGestora = UG.cdUnidadeGestora"
        glbSQL = glbSQL & "                 )"

        glbSQL = glbSQL & " ORDER BY cdUnidadeGestora"

        ' utilização de método de consulta de tabela ainda em VB6
        glbConnect = glbDataBaseODBC.Connect

        Call supConsultaTabela2("", glbSQL, 0, Nothing)

        If Not (IsNull(glbItemSelect)) Then

            mskUnidadeGestora.Text = CStr(glbItemSelect)

            ' glbItemSelect is reset to Null after use so that a later cancelled lookup does not
            ' reuse this selection in the IsNull test.
            glbItemSelect = VB6VariantMethods.Null6

            Call SendKeys("{TAB}", False)

        End If

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Sub

    Public Sub mskUnidadeGestora_Leave()

        On Error GoTo Trata_Erro

        If supValidaCampo(mskUnidadeGestora) = False Then Exit Sub

        If supNumericoPreenchido(mskUnidadeGestora, True) = False Then Exit Sub

        If mskUnidadeGestora.Text <> "" Then

            ' First the unit must exist and be valid on its own; then funValidaUG checks whether
            ' this warehouse may switch to it. Either failure returns focus to the field.
            If Not modCMUG.funValidaUnidadeGestora(CInt(Val(mskUnidadeGestora.Text)), False) Then

                Call supVoltaCampo(mskUnidadeGestora)

                Exit Sub

            End If

            ' The description is filled only after both checks pass, so a rejected unit keeps its
            ' previous description.
            If Not funValidaUG Then

                Call supVoltaCampo(mskUnidadeGestora)

                Exit Sub

            End If

            mskUnidadeGestora.Description = modCMUG.FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)

        End If

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Sub

    ''' <summary>
    ''' Deletes the loaded record in two phases. First it checks per type for references that forbid
    ''' deleting and reports one message. Only then, with authorization granted, it runs the delete,
    ''' the log entry and any warehouse cleanup in one transaction.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()

        Dim snpConfereExclusao As DAORecordset

        On Error GoTo Trata_Erro

        Dim locMsgRetorno As String = ""

        locSQL = ""

        ' Permission and user confirmation come before any database check. Declining puts focus
        ' back on the description.
        If supPermiteExclusao(Me.Form, False, True) = False Then Exit Sub

        If supConfirmaExclusao() = False Then

            Call supVoltaCampo(dsTabela)

            Exit Sub

        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Select Case txtTipoTabela.Text

            Case "MOTIVO"

                ' FunXRefMotivo returning False means movements still use this reason.
                If Not FunXRefMotivo(Val(mskcdTabela.Text)) Then

                    locMsgRetorno = "Existe(m) movimento(s) com este motivo. Exclusão não permitida."

                End If

            Case "CATEGORIA"

                ' Integridade com a tabela Fornecedor
                glbSQL = "SELECT * FROM CategoriaFornecedor WHERE cdCategoria = " & Val(mskcdTabela.Text)

                If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpConfereExclusao) Then Exit Sub

                If Not (snpConfereExclusao.EOF) Then

                    locMsgRetorno = "Existe(m) fornecedor(es) com esta categoria. Exclusão não permitida."

                End If

                snpConfereExclusao.Close()

            Case "ALMOXARIFADO"

                ' Integridade com a tabela Movimento
                glbSQL = "SELECT cdAlmoxarifado FROM Movimento WHERE cdAlmoxarifado = " & Val(mskcdTabela.Text)

                If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpConfereExclusao) Then Exit Sub

                If Not (snpConfereExclusao.EOF) Then

                    locMsgRetorno = "Exclusão não permitida. Existe(m) movimento(s) para este almoxarifado."

                End If

                snpConfereExclusao.Close()

                glbSQL = "SELECT * FROM Almoxarifado WHERE cdAlmoxarifado = " & Val(mskcdTabela.Text)

                If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpConfereExclusao) Then Exit Sub

                If Not (snpConfereExclusao.EOF) Then

                    ' A null inTransferencia counts as not flagged. A flagged warehouse cannot be
                    ' deleted while TRANSFERENCIAFUTURAENVIO holds any row.
                    If CBool(If(IsNull(snpConfereExclusao("inTransferencia")), 0, snpConfereExclusao("inTransferencia").Value)) Then

                        glbSQL = "SELECT * FROM TRANSFERENCIAFUTURAENVIO"
                        If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpConfereExclusao) Then Exit Sub
                        If Not (snpConfereExclusao.EOF) Then

                            locMsgRetorno = "Almoxarifado já possui transferências. Exclusão não permitida."

                        End If

                    End If

                End If

                snpConfereExclusao.Close()

            Case "PROJETO"

                glbSQL = "SELECT * FROM Requisicao WHERE cdProjeto = " & Val(mskcdTabela.Text)

                If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpConfereExclusao) Then Exit Sub

                If Not (snpConfereExclusao.EOF) Then

                    locMsgRetorno = "Existe(m) Requisição(ões) de materiais com este projeto. Exclusão não permitida."

                End If

                snpConfereExclusao.Close()

        End Select

        ' A warehouse can collect both a movement message and a transfer message; the later check
        ' overwrites the earlier one, so only one is shown.
        If Trim(locMsgRetorno) <> "" Then

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            Call supSMsgBox(locMsgRetorno, vbExclamation)

            Exit Sub

        End If

        If supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") = False Then Exit Sub

        ' From here, errors go to Trata_Erro1, which can retry or clear the form while the
        ' transaction is open.
        On Error GoTo Trata_Erro1

        supBeginTrans()

        Select Case txtTipoTabela.Text

            Case "MOTIVO"

                glbSQL = "DELETE FROM Motivo WHERE "
                glbSQL = glbSQL & "cdMotivo = " & Val(mskcdTabela.Text)

            Case "CATEGORIA"

                glbSQL = "DELETE FROM Categoria WHERE "
                glbSQL = glbSQL & "cdCategoria = " & Val(mskcdTabela.Text)

            Case "ALMOXARIFADO"

                glbSQL = "DELETE FROM Almoxarifado WHERE "
                glbSQL = glbSQL & "cdAlmoxarifado = " & Val(mskcdTabela.Text)

                ' Each warehouse may own a table named CTRLMULTIUSUARIO followed by its code. For
                ' code 12 that is CTRLMULTIUSUARIO12, dropped only if sysobjects lists it.
                locSQL = "IF EXISTS(SELECT name FROM sysobjects WHERE name = 'CTRLMULTIUSUARIO" & Val(mskcdTabela.Text) & "')"
                locSQL &= " DROP TABLE CTRLMULTIUSUARIO" & Val(mskcdTabela.Text)

            Case "PROJETO"

                glbSQL = "DELETE FROM Projeto WHERE "
                glbSQL = glbSQL & "cdProjeto = " & Val(mskcdTabela.Text)

        End Select

        If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadWrite, glbPlataforma) Then

            Call supRollback()
            GoTo Limpa_Form

        End If

        ' The log text combines the table name, the numeric code and the description escaped for
        ' SQL. A failed log write rolls back the delete as well.
        If supLogAtualizacao(mdiPrincipal.mnuSobre, "EXC " & locNomeTabela & ": " & Val(mskcdTabela.Text) & " - " & clsSQL.StringToSQL(dsTabela.Text, False)) = False Then

            Call supRollback()
            GoTo Limpa_Form

        End If

        If locSQL <> "" Then
            If Not supCreateRecordset(locSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadWrite, glbPlataforma) Then

                Call supRollback()
                GoTo Limpa_Form

            End If
        End If

        ' Removes the access permissions tied to the deleted warehouse in the same transaction, so
        ' a failure here undoes the delete and the table drop too.
        If txtTipoTabela.Text = "ALMOXARIFADO" Then
            glbSQL = "DELETE FROM PermissaoAlmoxarifado WHERE cdAlmoxarifado = " & Val(mskcdTabela.Text)
            If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadWrite, glbPlataforma) Then

                Call supRollback()

                GoTo Limpa_Form

            End If
        End If

        Call supCommitTrans()

' Reached after a commit or a rollback; the form is cleared either way.
Limpa_Form:

        Call supLimpaForm(Me.Form)

        Exit Sub

Trata_Erro1:

        ' supVerificaErro decides the outcome: 1 retries the failing statement with Resume, 2
        ' clears the form, and any other result leaves the form as it was.
        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                Call supLimpaForm(Me.Form)

                Exit Sub

            Case Else

                Exit Sub

        End Select

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

        Exit Sub

        Resume

    End Sub

    ' Retorna True caso tenha sido informado parâmetros inválidos para o Almoxarifado
    Private Function InformouParametrosInvalidos() As Boolean

        ' True when the three warehouse month counts are only partly filled: an average period
        ' without any stock limit, or a stock limit without an average period. For example,
        ' average 6 with max 0 and min 0 gives True, average 0 with max 3 gives True, average 6
        ' with max 3 and min 0 gives False, and all zero gives False.
        Return (Val(mskNumeroMesesCalculoMediaConsumo.Text) > 0 And Val(mskNumeroMesesEstoqueMaximo.Text) = 0 And Val(mskNumeroMesesEstoqueMinimo.Text) = 0) Or
               (Val(mskNumeroMesesCalculoMediaConsumo.Text) = 0 And (Val(mskNumeroMesesEstoqueMaximo.Text) > 0 Or Val(mskNumeroMesesEstoqueMinimo.Text) > 0))

    End Function

    ''' <summary>
    ''' Returns the form to its initial state. Grava and Exclui stay off until mskcdTabela_Leave
    ''' accepts a code, and the code field is unlocked again.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        On Error GoTo Trata_Erro

        mskcdTabela.Clear()
        dsTabela.Clear()
        mskdtBloqueio.Clear()

        chkTransferencia.Value = 0

        mskUnidadeGestora.Clear()

        ' Re-enabled because mskcdTabela_Leave locks the managing unit for warehouses that already
        ' have movements.
        mskUnidadeGestora.Enabled = True

        sbbButtonBar.Buttons("Grava").Enabled = False
        sbbButtonBar.Buttons("Exclui").Enabled = False

        mskcdTabela.Enabled = True

        Call supVoltaCampo(mskcdTabela)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        If txtTipoTabela.Text = "ALMOXARIFADO" Then

            mskNumeroMesesEstoqueMaximo.Text = ""
            mskNumeroMesesEstoqueMinimo.Text = ""
            mskNumeroMesesCalculoMediaConsumo.Text = ""

        End If

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Sub
    '=========================================================================================
    '                      TRATAMENTO CONVERSÃO SU E RECONSTRUCAO DE SISTEMA
    '=========================================================================================

    Public Sub dsTabela_Leave()


        ' Only validates the description and requires it to be filled; saving is handled outside
        ' this controller.
        On Error GoTo Trata_Erro

        If supValidaCampo(dsTabela) = False Then Exit Sub

        If supCampoPreenchido(dsTabela) = False Then Exit Sub

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Sub

    Public Sub Form_Load()

        On Error GoTo Trata_Erro

        ' Sets the table metadata and the form caption before the button permissions are applied.
        Call txtTipoTabela_Change()

        Call supAtribuiPermissaoBotoes(Me.Form)

        Call supCentralizaForm(Me.Form)

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Sub

    ''' <summary>
    ''' Closes the two recordsets kept open across events. Errors here go to supTrataErro instead of
    ''' a message box.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)

        On Error GoTo Trata_Erro

        If Not snpPermissaoAcesso Is Nothing Then

            Call snpPermissaoAcesso.Close()

        End If

        If Not snpTabela Is Nothing Then

            Call snpTabela.Close()

        End If

Trata_Erro:

        If Err.Number <> 0 Then

            Call supTrataErro(Err, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Accepts the typed code. If a row exists it fills the form and enables Exclui; if not, the
    ''' code is taken as a new record. In both cases Grava is enabled, the code is locked and focus
    ''' moves to the description.
    ''' </summary>
    Public Sub mskcdTabela_Leave()

        Dim snpConsultaTabela As DAORecordset
        Dim SQLConsultaTabela As String

        On Error GoTo Trata_Erro

        If supValidaCampo(mskcdTabela) = False Then Exit Sub

        If supCampoPreenchido(mskcdTabela) = False Then Exit Sub

        If supValidaCampo(mskcdTabela) = False Then Exit Sub

        If txtTipoTabela.Text = "ALMOXARIFADO" Then

            ' Code 0 is refused for warehouses only; the user is sent back to the field.
            If mskcdTabela.Text = "0" Then

                Call supVoltaCampo(mskcdTabela)

                Exit Sub

            End If

        End If

        If Not String.IsNullOrEmpty(mskcdTabela.Text) Then

            SQLConsultaTabela = "SELECT * FROM " & locNomeTabela & " WHERE " &
                                 locNomeCampoCodigo & " = " & If(String.IsNullOrEmpty(mskcdTabela.Text), 32000, Val(mskcdTabela.Text))

            If Not supCreateRecordset(SQLConsultaTabela, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpTabela) Then

                Call supVoltaCampo(mskcdTabela)

                Exit Sub

            End If

            If Not (snpTabela.EOF) Then

                If txtTipoTabela.Text = "ALMOXARIFADO" Then

                    ' An existing warehouse is shown only to users with permission for it; without
                    ' it, nothing is loaded.
                    If funPermissaoAlmoxarifado(mskcdTabela.Text) = False Then

                        Call supSMsgBox("Acesso não permitido a este almoxarifado.", vbExclamation)

                        Call supVoltaCampo(mskcdTabela)

                        Exit Sub

                    End If

                    If IsNull(snpTabela("dtBloqueio")) Then

                        mskdtBloqueio.Clear()

                    Else

                        ' The block date is shown as month and year only, as two-digit month
                        ' followed by four-digit year.
                        mskdtBloqueio.Text = VB6Methods.Format6(snpTabela("dtBloqueio").Value, "mmyyyy", 0, 0)

                    End If

                    ' A null flag reads as 0; any nonzero stored value checks the box.
                    chkTransferencia.Value = If(CBool(If(IsNull(snpTabela("inTransferencia")), 0, snpTabela("inTransferencia").Value)), 1, 0)

                    ' -1 is the stored marker for no managing unit and is shown as an empty field.
                    If snpTabela("cdUnidadeGestora").Value = -1 Then

                        mskUnidadeGestora.Clear()

                    Else

                        mskUnidadeGestora.Text = CStr(snpTabela("cdUnidadeGestora").Value)
                        mskUnidadeGestora.Description = modCMUG.FunRetornaDsUnidadeGestora(mskUnidadeGestora.Text)

                    End If

                    If snpTabela("numeroMesesEstoqueMaximo").Value = 0 Then

                        mskNumeroMesesEstoqueMaximo.Text = ""

                    Else

                        mskNumeroMesesEstoqueMaximo.Text = CStr(snpTabela("numeroMesesEstoqueMaximo").Value)

                    End If

                    If snpTabela("numeroMesesEstoqueMinimo").Value = 0 Then

                        mskNumeroMesesEstoqueMinimo.Text = ""

                    Else

                        mskNumeroMesesEstoqueMinimo.Text = CStr(snpTabela("numeroMesesEstoqueMinimo").Value)

                    End If

                    If snpTabela("numeroMesesCalculoMediaConsumo").Value = 0 Then

                        mskNumeroMesesCalculoMediaConsumo.Text = ""

                    Else

                        mskNumeroMesesCalculoMediaConsumo.Text = CStr(snpTabela("numeroMesesCalculoMediaConsumo").Value)

                    End If

                    ' Counts this warehouse's movements from 2013 on that also match a row in
                    ' UNIDADEGESTORAxALMOXARIFADO. Any such movement locks the managing unit
                    ' field; sbbButtonBar_Limpa unlocks it again.
                    SQLConsultaTabela = "SELECT COUNT(MOV.dtMovimento) AS Total FROM "
                    SQLConsultaTabela += " MOVIMENTO Mov, "
                    SQLConsultaTabela += " UNIDADEGESTORAxALMOXARIFADO UnidAlmox "
                    SQLConsultaTabela += " WHERE UnidAlmox.cdAlmoxarifado = Mov.cdAlmoxarifado "
                    SQLConsultaTabela += "   AND Mov.cdAlmoxarifado = " & Val(mskcdTabela.Text)
                    SQLConsultaTabela += "   AND UnidAlmox.cdAlmoxarifado = " & Val(mskcdTabela.Text)
                    SQLConsultaTabela += "   AND YEAR(Mov.dtMovimento) >= 2013 "

                    If Not supCreateRecordset(SQLConsultaTabela, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpConsultaTabela) Then

                        Call supVoltaCampo(mskcdTabela)
                        Exit Sub

                    End If

                    If Not (snpConsultaTabela.EOF) Then

                        If snpConsultaTabela("Total").Value > 0 Then

                            mskUnidadeGestora.Enabled = False

                        End If

                    End If

                    snpConsultaTabela.Close()

                End If

                ' Runs for every table type; the description column comes from
                ' locNomeCampoDescricao.
                dsTabela.Text = CStr(snpTabela(locNomeCampoDescricao).Value)

                sbbButtonBar.Buttons("Exclui").Enabled = True

            End If

        End If

        sbbButtonBar.Buttons("Grava").Enabled = True

        mskcdTabela.Enabled = False

        Call supVoltaCampo(dsTabela)

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Sub

    Public Sub txtTipoTabela_Change()

        On Error GoTo Trata_Erro

        ' The warehouse-only fields are hidden first; only the ALMOXARIFADO case shows them again.
        ' A text matching no case keeps the previous table settings.
        Call subHabilitarCamposAlmoxarifado(False)

        Select Case txtTipoTabela.Text

            Case "MOTIVO"

                locDescricaoNomeTabela = "Motivo da Movimentação"
                locNomeTabela = "Motivo"
                locNomeCampoCodigo = "cdMotivo"
                locNomeCampoDescricao = "dsMotivo"
                locCodigoHelp = 3

            Case "CATEGORIA"

                locDescricaoNomeTabela = "Categoria"
                locNomeTabela = "Categoria"
                locNomeCampoCodigo = "cdCategoria"
                locNomeCampoDescricao = "dsCategoria"
                locCodigoHelp = 8

            Case "ALMOXARIFADO"

                locDescricaoNomeTabela = "Almoxarifado"
                locNomeTabela = "Almoxarifado"
                locNomeCampoCodigo = "cdAlmoxarifado"
                locNomeCampoDescricao = "dsAlmoxarifado"
                locCodigoHelp = 16

                Call subHabilitarCamposAlmoxarifado(True)

            Case "PROJETO"

                locDescricaoNomeTabela = "Projeto"
                locNomeTabela = "Projeto"
                locNomeCampoCodigo = "cdProjeto"
                locNomeCampoDescricao = "dsProjeto"
                locCodigoHelp = 19

        End Select

        Me.Form.Text = locDescricaoNomeTabela

        ' The recordset is opened from a bare table name. If it cannot be opened the form is
        ' neither cleared nor closed.
        glbSQL = "PermissaoAlmoxarifado"

        If Not supCreateRecordset(glbSQL, rdOpenSnapshot, glbDatabase, glbDataBaseODBC, rdModeReadOnly, glbPlataforma, snpPermissaoAcesso) Then

            Exit Sub

        End If

        If Err.Number <> 0 Then

            Call supSMsgBox("Tabela de Permissao ao Almoxarifado inexistente!", vbExclamation)

            Call supFechaForm()

            Exit Sub

        End If

        ' Clearing the form ends with focus on the code field, ready for input.
        Call supLimpaForm(Me.Form)

Trata_Erro:

        If Err.Number <> 0 Then

            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        End If

    End Sub

    ''' <summary>
    ''' Only toggles visibility. The fields keep their values and enabled state, and the frame hides
    ''' the stock parameters as a group.
    ''' </summary>
    Private Sub subHabilitarCamposAlmoxarifado(ByVal parHabilitar As Boolean)

        mskdtBloqueio.Visible = parHabilitar
        chkTransferencia.Visible = parHabilitar
        mskUnidadeGestora.Visible = parHabilitar
        fraParametrosControle.Visible = parHabilitar

    End Sub

End Class
