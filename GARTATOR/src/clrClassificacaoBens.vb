Imports SULibrary
Imports VBLibrary
Imports [AS].Comum
Imports SUControls
Imports VisualBasic6_Support

''' <summary>
''' Form controller for the hierarchical goods classification table Classificacao_Bens. Codes follow
''' the mask in glbMascClasseBens. A row's inNatureza is "S" once a child level has been saved under
''' it and "A" otherwise. Each row gets a sequential numeric cdClasseReduzido that products and
''' integrated items point to.
''' </summary>
Public Class clrClassificacaoBens
    Inherits SUControlador

    ''' <summary>
    ''' Opened by TxtCdClassificacao_Leave and left positioned on the row for the typed code, so
    ''' sbbButtonBar_Exclui reads that row's inNatureza, cdClassificacao and cdClasseReduzido from
    ''' it. Form_Unload closes it.
    ''' </summary>
    Private snpClassificacao As DAORecordset

    ''' <summary>
    ''' True from Form_Load until the first Form_Paint, so the initial supLimpaForm runs only once
    ''' and not on every repaint.
    ''' </summary>
    Private locPrimeiraVez As Boolean

    Public Property TxtCdClassificacao As ISUMask
    Public Property TxtDsClassificacao As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property lblReduzido As ISULabel
    Public Property lblCodigoReduzido As ISULabel

    ''' <summary>
    ''' The checks run in a fixed order: permission, user confirmation, then child or material
    ''' references, then authorization. Only after all of them does the transaction open. Any
    ''' refusal returns focus to the description without touching the database.
    ''' </summary>
    Public Sub sbbButtonBar_Exclui()
        On Error GoTo ErroInicio

        Dim intTam As Short
        Dim locNivel As String = ""


        If Not supPermiteExclusao(Form, False, True) Then
            Exit Sub
        End If
        If Not supConfirmaExclusao() Then
            supVoltaCampo(TxtDsClassificacao)
            Exit Sub
        End If

        locNivel = supTiraMascara(TxtCdClassificacao.Text, intTam)

        ' A parent-type row ("S") is blocked while other codes share its prefix. A leaf row is
        ' blocked while products, or integrated items, reference its reduced code.
        If snpClassificacao("inNatureza").Value = "S" Then
            If PesquisaSubNiveis(snpClassificacao("cdClassificacao").Value) Then
                supSMsgBox("Não podem ser excluídas as classificações que possuem subníveis cadastrados!",
               vbExclamation + vbOKOnly)
                supVoltaCampo(TxtDsClassificacao)
                Exit Sub
            End If
        Else
            If PesquisaBens(snpClassificacao("cdClasseReduzido").Value) Then
                supSMsgBox("Não podem ser excluídas as classificações que possuem bens cadastrados!",
                    vbExclamation + vbOKOnly)
                supVoltaCampo(TxtDsClassificacao)
                Exit Sub
            End If
        End If

        'Verifica Integração com o Protocolo
        If Not funPPXRefClassificacao(snpClassificacao("cdClasseReduzido").Value) Then
            Call supSMsgBox(String.Format("Não é possível excluir. Existem itens cadastrados no {0} que utilizam esta Classificação.", "GARMETIX PP"),
                 vbExclamation + vbOKOnly)
            supVoltaCampo(TxtDsClassificacao)
            Exit Sub
        End If

        ' The authorization check comes after the hourglass is set. A refusal exits here, before
        ' any transaction is begun.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then
            Exit Sub
        End If

        ' From here on, errors go to the Erro handler instead of ErroInicio, because a transaction
        ' is about to be open.
        On Error GoTo Erro

        supBeginTrans()

        ' Only the row with exactly this code is deleted. Descendants cannot exist at this point,
        ' because the subnivel check above refused the deletion.
        glbSQL = "DELETE FROM Classificacao_Bens WHERE "
        glbSQL &= "cdClassificacao = """ & supDuplicaAspas(supTiraMascara(TxtCdClassificacao.Text, intTam)) & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Execucao, glbPlataforma) Then
            supRollback()
            GoTo Saindo
        End If

        Dim snpClassificacaoVerifica As DAORecordset

        ' After the delete, the parent level is looked up. If the parent no longer has
        ' descendants, it is turned back into a leaf ("A"). This reverses the "S" that
        ' sbbButtonBar_Grava set when the child was created.
        locNivel = supDesceNivelMascara(supTiraMascara(TxtCdClassificacao.Text, intTam), glbMascClasseBens)
        glbSQL = "SELECT cdClassificacao FROM Classificacao_Bens "
        glbSQL &= " WHERE cdClassificacao = '" & Replace(Trim(locNivel), "'", "''") & "'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, snpClassificacaoVerifica) Then
            supRollback()
            Exit Sub
        End If
        If snpClassificacaoVerifica.RecordCount > 0 Then
            ' PesquisaSubNiveis counts the parent itself. A False result means the parent is the
            ' only row left with its prefix, so it has no remaining children.
            If Not PesquisaSubNiveis(snpClassificacaoVerifica("cdClassificacao").Value) Then
                glbSQL = "UPDATE Classificacao_Bens SET "
                glbSQL &= "inNatureza = """ & supDuplicaAspas("A") & """"
                glbSQL &= " WHERE cdClassificacao = """ & supDuplicaAspas(locNivel) & """"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Execucao, glbPlataforma) Then
                    supRollback()
                    snpClassificacaoVerifica.Close()
                    GoTo Saindo
                End If
            End If
        End If

        snpClassificacaoVerifica.Close()

        ' The audit log write is part of the same transaction. If logging fails, the delete and
        ' the parent update are both rolled back.
        If Not supLogAtualizacao(mdiPrincipal.mnuClasseBem, "EXC CLASSIFICACAO_BENS:" & TxtCdClassificacao.Text & " - " & TxtDsClassificacao.Text) Then
            supRollback()
            GoTo Saindo
        End If

        supCommitTrans()

Saindo:
        ' Every path through Saindo clears the form, whether the work was committed or rolled
        ' back. The user then starts again from the code field.
        supLimpaForm(Form)

        Exit Sub
Erro:
        ' supVerificaErro's result chooses the recovery. A 1 retries the failing statement with
        ' Resume. A 2 clears the form. Any other value simply leaves the routine.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Form)
                Exit Sub
        End Select
        Exit Sub
ErroInicio:
        ' Errors raised before the transaction starts are only reported to the user.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    ''' <summary>
    ''' Saves the description for the code locked by TxtCdClassificacao_Leave. It inserts a new row
    ''' or updates an existing one, depending on whether Leave found the code.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        On Error GoTo ErroInicio

        Dim snpClassificacaoVerifica As DAORecordset
        Dim intTam As Short
        Dim locNivel As String = ""
        Dim strSQL As String = ""


        If Not supPermiteGravacao(Form, False, True) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(TxtDsClassificacao) Then
            Exit Sub
        End If


        ' The parent code is recomputed and checked again at save time. Another session may have
        ' deleted the parent since the code was validated.
        locNivel = supDesceNivelMascara(supTiraMascara(TxtCdClassificacao.Text, intTam), glbMascClasseBens)

        strSQL = "SELECT cdClassificacao FROM Classificacao_Bens "
        strSQL &= " WHERE cdClassificacao = '" & Replace(Trim(locNivel), "'", "''") & "'"
        If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, snpClassificacaoVerifica) Then
            Exit Sub
        End If
        ' With no parent row, only a top-level code (intTam of 1 or less) may be saved. Deeper
        ' codes are refused.
        If snpClassificacaoVerifica.RecordCount = 0 Then
            If intTam > 1 Then
                supSMsgBox("Nível superior excluído!", vbExclamation + vbOKOnly)
                supVoltaCampo(TxtDsClassificacao)
                snpClassificacaoVerifica.Close()
                Exit Sub
            End If
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            snpClassificacaoVerifica.Close()
            Exit Sub
        End If

        On Error GoTo Erro

        supBeginTrans()

        ' A deeper code marks its parent as "S" inside the same transaction as the insert. A
        ' rollback therefore undoes both changes.
        If intTam > 1 Then
            strSQL = "UPDATE Classificacao_Bens SET "
            strSQL &= "inNatureza = """ & supDuplicaAspas("S") & """"
            strSQL &= " WHERE cdClassificacao = """ & supDuplicaAspas(Trim(locNivel)) & """"

            If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Execucao, glbPlataforma) Then
                supRollback()
                GoTo Saindo
            End If
        End If

        ' The Exclui button is enabled only when TxtCdClassificacao_Leave found an existing row.
        ' So a disabled button means the code is new and gets an INSERT, and an enabled one means
        ' an UPDATE of the description only.
        If Not sbbButtonBar.Buttons("Exclui").Enabled Then
            strSQL = "INSERT INTO Classificacao_Bens ("
            strSQL = strSQL & "cdClassificacao, "
            strSQL = strSQL & "CdClasseReduzido, "
            strSQL = strSQL & "inNatureza, "
            strSQL = strSQL & "nrNivel, "
            strSQL = strSQL & "DsClassificacao) "
            strSQL = strSQL & "VALUES ("
            strSQL = strSQL & """" & supDuplicaAspas(supTiraMascara(TxtCdClassificacao.Text, intTam)) & """"
            ' The new reduced code is one above the current maximum. For example, a table whose
            ' highest cdClasseReduzido is 41 gives 42. New rows always start as leaves ("A"), with
            ' nrNivel taken from intTam.
            strSQL = strSQL & ", " & CStr(FunProcuraProximoCodigo())
            strSQL = strSQL & ", """ & supDuplicaAspas("A") & """"
            strSQL = strSQL & ", " & CStr(intTam)
            strSQL = strSQL & ", """ & supDuplicaAspas(TxtDsClassificacao.Text) & """"
            strSQL = strSQL & ")"
        Else
            strSQL = "UPDATE Classificacao_Bens SET "
            strSQL = strSQL & "DsClassificacao = """ & supDuplicaAspas(TxtDsClassificacao.Text) & """"
            strSQL = strSQL & " WHERE cdClassificacao = """ & supDuplicaAspas(supTiraMascara(TxtCdClassificacao.Text, intTam)) & """"
        End If

        If Not supCreateRecordset(strSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Execucao, glbPlataforma) Then
            supRollback()
            GoTo Saindo
        End If

        ' The same Exclui flag picks the log action: "ALT" for an update, "INC" for an insert.
        If Not supLogAtualizacao(mdiPrincipal.mnuClasseBem, If(sbbButtonBar.Buttons("Exclui").Enabled, "ALT", "INC") & " CLASSIFICACAO_BENS:" & TxtCdClassificacao.Text & " - " & TxtDsClassificacao.Text) Then
            supRollback()
            GoTo Saindo
        End If

        supCommitTrans()

Saindo:
        snpClassificacaoVerifica.Close()

        supLimpaForm(Form)

        Exit Sub
Erro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Form)
                Exit Sub
        End Select
        Exit Sub
ErroInicio:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub


    ''' <summary>
    ''' Opens the lookup. A non-empty glbItemSelect is the chosen code, which is written back in
    ''' mask format. The TAB keystroke moves focus out of the field, so TxtCdClassificacao_Leave
    ''' validates and loads it.
    ''' </summary>
    Public Sub TxtCdClassificacao_ButtonClick()
        Try

            funConsultaTabela(37, "", False)
            If glbItemSelect <> "" Then
                TxtCdClassificacao.Text = supEditaMascara(glbItemSelect, glbMascClasseBens)
                SendKeys("{TAB}", False)
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to its search state. The code field is editable, and Grava and Exclui stay
    ''' disabled until a code is validated in TxtCdClassificacao_Leave.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()
        Try

            TxtCdClassificacao.Clear()
            TxtDsClassificacao.Clear()

            lblReduzido.Visible = False
            lblReduzido.Caption = ""
            lblCodigoReduzido.Caption = ""
            lblCodigoReduzido.Visible = False

            sbbButtonBar.Buttons("Grava").Enabled = False

            sbbButtonBar.Buttons("Exclui").Enabled = False

            TxtCdClassificacao.Enabled = True
            supVoltaCampo(TxtCdClassificacao)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The form cannot work without a classification mask, so it closes itself when
    ''' glbMascClasseBens is blank.
    ''' </summary>
    Public Sub Form_Load()
        Try
            locPrimeiraVez = True

            supAtribuiPermissaoBotoes(Form)

            If Trim(glbMascClasseBens) = "" Then
                supSMsgBox("Máscara de classificação de bens não cadastrada.", vbExclamation)
                supFechaForm(Form)
                Exit Sub
            End If

            supCentralizaForm(Form)

            ' The mask is assigned to the input control only when supAmbienteDesktop returns
            ' False.
            If Not supAmbienteDesktop() Then
                TxtCdClassificacao.Mask = glbMascClasseBens
            End If


        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Paint()
        Try

            If locPrimeiraVez Then
                locPrimeiraVez = False

                supLimpaForm(Form)

            End If
        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub Form_Unload(ByRef Cancel As Short)
        Try

            If snpClassificacao IsNot Nothing Then
                snpClassificacao.Close()
            End If

        Catch e As Exception
            supTrataErro(Err, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 when the query fails or when MAX is null, which happens on an empty table.
    ''' Otherwise it returns the highest existing reduced code plus one.
    ''' </summary>
    Private Function FunProcuraProximoCodigo() As Integer
        Dim snpClassificacao As DAORecordset
        Dim locProximoCodigo As Integer = 1


        Try

            If Not supCreateRecordset("SELECT MAX(cdClasseReduzido) AS PROXIMO FROM Classificacao_Bens", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, snpClassificacao) Then
                Return locProximoCodigo
            End If

            If Not IsNull(snpClassificacao("Proximo")) Then
                locProximoCodigo = snpClassificacao("Proximo").Value + 1
            End If

            snpClassificacao.Close()

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

        Return locProximoCodigo

    End Function

    ''' <summary>
    ''' Returns True when any material references the reduced code. It first checks Produto rows
    ''' with tpMaterial 2. When glbInIntegradoPP is set and none are found, it also checks Item rows
    ''' in the PP database.
    ''' </summary>
    Private Function PesquisaBens(ByVal codReduzido As Integer) As Boolean

        Dim snpClasse As DAORecordset
        Dim locAchou As Boolean = False

        Try

            If Not supCreateRecordset("Select cdClasseReduzido FROM Produto " _
                   & " WHERE cdClasseReduzido = " & codReduzido _
                   & " And tpMaterial = 2", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, snpClasse) Then
                ' A failed query counts as "found", so callers refuse to delete or to add children
                ' instead of proceeding unchecked.
                Return True
            End If

            If snpClasse.EOF Then
                'Verifica Integração com o Protocolo
                If glbInIntegradoPP Then
                    snpClasse.Close()
                    If Not supCreateRecordset("Select cdClassificacao FROM Item WHERE cdClassificacao = " & codReduzido, 0, glbDataBasePP, glbDataBaseODBCPP, TipoRecordset.Leitura, glbPlataforma, snpClasse) Then
                        Return True
                    End If
                    If snpClasse.EOF Then
                        locAchou = False
                    Else
                        locAchou = True
                    End If
                Else
                    locAchou = False
                End If
            Else
                locAchou = True
            End If

            snpClasse.Close()

        Catch e As Exception
            ' An exception also counts as "found", for the same conservative reason.
            locAchou = True
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

        Return (locAchou)

    End Function

    ''' <summary>
    ''' Counts every row whose code starts with parClasse; the pattern uses the '*' wildcard. The
    ''' row itself is included in that count, so only a count above 1 means children exist. For
    ''' example, "01" together with "0101" gives 2, which returns True.
    ''' </summary>
    Private Function PesquisaSubNiveis(ByVal parClasse As String) As Boolean
        Dim snpClasseBens As DAORecordset
        Dim locFilhos As Boolean = False

        Try

            glbSQL = "Select Count(cdClassificacao) As nrFilhos FROM Classificacao_Bens "
            glbSQL &= " WHERE cdClassificacao Like '" & Replace(Trim(parClasse), "'", "''") & "*'"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, snpClasseBens) Then
                ' A failed query is treated as "has children", which blocks the caller's deletion.
                Return True
            End If

            If snpClasseBens("nrFilhos").Value > 1 Then
                locFilhos = True
            Else
                locFilhos = False
            End If

            snpClasseBens.Close()

        Catch e As Exception
            ' An exception likewise reports children, so nothing is deleted or demoted on error.
            locFilhos = True
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

        Return (locFilhos)

    End Function

    Public Sub txtcdClassificacao_Enter()
        Try

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Cancels Shift+Insert and Delete by zeroing KeyCode. Text in the masked code field then
    ''' changes only through the KeyPress routine, which applies the mask.
    ''' </summary>
    Public Sub txtcdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try

            If KeyCode = vbKeyInsert And Shift = vbShiftMask Then
                KeyCode = 0

                SendKeys(Chr6(255), False)
            End If

            If KeyCode = vbKeyDelete Then
                KeyCode = 0

                SendKeys(Chr6(255), False)
            End If

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Every typed character passes through supDigitaMascara, which checks it against
    ''' glbMascClasseBens.
    ''' </summary>
    Public Sub txtcdClassificacao_KeyPress(ByRef KeyAscii As Short)
        Try

            supDigitaMascara(TxtCdClassificacao, KeyAscii, glbMascClasseBens)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates the code against the mask and checks its parent level. It then loads the existing
    ''' row, if any, and decides whether a save will insert or update.
    ''' </summary>
    Public Sub TxtCdClassificacao_Leave()
        Dim intTam As Short
        Dim strCodigoTrim As String = ""

        Try
            Dim i As Short
            Dim varMascara As String


            If Not supValidaCampo(TxtCdClassificacao) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(TxtCdClassificacao) Then
                Exit Sub
            End If

            ' The code is padded to the mask with "0" before the length check and the
            ' per-character check.
            TxtCdClassificacao.Text = supCompletaMascara(TxtCdClassificacao.Text, glbMascClasseBens, "0")

            If Len6(TxtCdClassificacao.Text) > Len6(glbMascClasseBens) Then
                supSMsgBox("Código de Classificação não corresponde à máscara.", vbExclamation)
                supVoltaCampo(TxtCdClassificacao)
                Exit Sub
            End If

            ' Checks each position against its mask character. "#" takes a digit, "X" a digit or
            ' uppercase letter, "A" an uppercase letter, and "." a literal dot; other mask
            ' characters are not checked. For example, mask "##.##" with text "01.A2" stops at
            ' position 4.
            For i = 1 To Len6(TxtCdClassificacao.Text)
                varMascara = Mid(glbMascClasseBens, i, 1)
                Select Case varMascara
                    Case "#"
                        If InStr("0123456789", Mid(TxtCdClassificacao.Text, i, 1)) Then
                            'Ok
                        Else
                            Exit For
                        End If
                    Case "X"
                        If InStr("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(TxtCdClassificacao.Text, i, 1)) Then
                            'Ok
                        Else
                            Exit For
                        End If
                    Case "A"
                        If InStr("ABCDEFGHIJKLMNOPQRSTUVWXYZ", Mid(TxtCdClassificacao.Text, i, 1)) Then
                            'Ok
                        Else
                            Exit For
                        End If
                    Case "."
                        If Mid(TxtCdClassificacao.Text, i, 1) = "." Then
                            'Ok
                        Else
                            Exit For
                        End If
                End Select
            Next i

            ' Exit For leaves i at the failing position, while a full pass leaves it one past the
            ' text length. So i within the text length means a mismatch.
            If i <= Len6(TxtCdClassificacao.Text) Then
                supSMsgBox("Código de Classificação não corresponde à máscara!", vbExclamation)
                supVoltaCampo(TxtCdClassificacao)
                Exit Sub
            End If

            strCodigoTrim = supTiraMascara(TxtCdClassificacao.Text, intTam)

            strCodigoTrim = supDesceNivelMascara(strCodigoTrim, glbMascClasseBens)

            If Not supCreateRecordset("SELECT * FROM Classificacao_Bens " _
                & " WHERE Classificacao_Bens.cdClassificacao = '" & Replace(Trim(strCodigoTrim), "'", "''") & "'", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, snpClassificacao) Then
                supVoltaCampo(TxtCdClassificacao)
                Exit Sub
            End If

            ' A missing parent is allowed only at the top level. If the parent exists and is a
            ' leaf ("A") that already has materials, children cannot be added under it.
            If snpClassificacao.RecordCount = 0 Then
                If intTam > 1 Then
                    supSMsgBox("Nível superior não cadastrado!", vbExclamation + vbOKOnly)
                    supVoltaCampo(TxtCdClassificacao)
                    snpClassificacao.Close()
                    Exit Sub
                End If
            Else
                If snpClassificacao("inNatureza").Value = "A" Then
                    If PesquisaBens(snpClassificacao("cdClasseReduzido").Value) Then
                        supSMsgBox("Já existem materiais cadastrados para o nível superior!", vbExclamation + vbOKOnly)
                        supVoltaCampo(TxtCdClassificacao)
                        snpClassificacao.Close()
                        Exit Sub
                    End If
                End If
            End If

            snpClassificacao.Close()

            ' The second query loads the code's own row into snpClassificacao. That recordset
            ' stays open for sbbButtonBar_Exclui to read.
            If Not supCreateRecordset("SELECT * FROM Classificacao_Bens " _
                & " WHERE Classificacao_Bens.cdClassificacao = '" & Replace(supTiraMascara(TxtCdClassificacao.Text, intTam), "'", "''") & "'", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Leitura, glbPlataforma, snpClassificacao) Then
                supVoltaCampo(TxtCdClassificacao)
                Exit Sub
            End If

            ' When the row is found, the form switches to edit mode: the stored description is
            ' loaded, Exclui is enabled, and the reduced code is shown.
            If Not snpClassificacao.EOF Then
                TxtDsClassificacao.Text = snpClassificacao("dsClassificacao").Value
                sbbButtonBar.Buttons("Exclui").Enabled = True
                lblCodigoReduzido.Caption = Str6(snpClassificacao("cdClasseReduzido").Value)
                lblReduzido.Visible = True
                lblReduzido.Caption = "Reduzido:"
                lblCodigoReduzido.Visible = True
            End If

            sbbButtonBar.Buttons("Grava").Enabled = True

            ' Locking the code field fixes the key used by sbbButtonBar_Grava and
            ' sbbButtonBar_Exclui. Only sbbButtonBar_Limpa unlocks it.
            TxtCdClassificacao.Enabled = False

            supVoltaCampo(TxtDsClassificacao)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub
    Public Sub TxtDsClassificacao_Enter()
        Try

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    Public Sub TxtDsClassificacao_Leave()
        Try

            If Not supValidaCampo(TxtDsClassificacao) Then
                Exit Sub
            End If

            ' The result is not used here. sbbButtonBar_Grava checks again that the description is
            ' filled in before saving.
            supCampoPreenchido(TxtDsClassificacao)

        Catch e As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#Region "Construtor"

    ''' <summary>
    ''' The form passed in becomes the Form that every routine here hands to the sup* helpers.
    ''' </summary>
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

#End Region

End Class
