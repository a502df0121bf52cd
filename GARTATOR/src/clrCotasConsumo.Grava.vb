' Saves and resets a form for per-location consumption quotas. sbbButtonBar_Grava checks the
' location, its parent level and the user's rights. It then walks the pending entries in locResumo
' inside one transaction. Each flagged entry becomes an UPDATE, INSERT or DELETE on CotasConsumo,
' and each is followed by a log row in CotasConsumoAutorizacao. Year comes from mskAno and month
' from cboMes, except that inserts with chkTodosMeses checked cover months 1 to 12.
' sbbButtonBar_Limpa puts every control, grid and the locResumo and locHistorico arrays back to
' their starting state, and Grava calls supLimpaForm once it has finished.
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports VBLibrary
Imports VisualBasic6_Support
Partial Public Class clrCotasConsumo
    Inherits SUControlador


    ''' <summary>
    ''' Has two error phases: faults during validation go to TrataTransaction, and faults after the
    ''' transaction starts go to TrataErro.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        ' The level check further down reads locNivel as it stands after the supTiraMascara call,
        ' which receives it as an argument.
        Dim locNivel As Short
        ' Stays open until EndSub, and each early exit after it is opened closes it first.
        Dim clsRS As DAORecordset
        Dim clsRSSequencia As DAORecordset

        On Error GoTo TrataTransaction

        Dim locLocalSemMascara As String
        Dim locInd As Integer

        locLocalSemMascara = ""

        ' Each failed precondition leaves without opening a recordset, so clsRS needs no closing
        ' on these paths.
        If Not supPermiteGravacao(Form, False, True) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(txtcdLocalizacao) Then
            Exit Sub
        End If

        '*** Verifica se o nível escolhido não existe mais ***'

        locLocalSemMascara = supTiraMascara(txtcdLocalizacao.Text, locNivel)
        ' The unmasked code is moved down one level before the lookup, so the query checks the
        ' level above the typed location, as the "Nível superior excluído" message reports.
        locLocalSemMascara = supDesceNivelMascara(locLocalSemMascara, glbMascLocal)

        glbSQL = "SELECT * FROM Localizacao "
        ' Single quotes are doubled so a quote inside the code cannot end the SQL literal.
        glbSQL = glbSQL & " WHERE Localizacao.cdLocalizacao = '" & Replace(Trim(locLocalSemMascara), "'", "''") & "'"

        ' When locations are kept per year, the lookup is limited to the year typed in mskAno; Val
        ' gives 0 for non-numeric text.
        If glbInControlaOrgaoAno Then
            glbSQL = glbSQL & " AND dtAno = " & Val(mskAno.Text)
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAORecordset, glbPlataforma, clsRS) Then Exit Sub

        ' The save is blocked only when no row is found and locNivel is above 1; a missing row at
        ' level 1 or below lets the save go on.
        If clsRS.RecordCount = 0 Then

            If locNivel > 1 Then
                supSMsgBox("Nível superior excluído!", vbExclamation)
                supVoltaCampo(txtdsLocalizacao)
                clsRS.Close()
                Exit Sub
            End If

        End If

        ' The hourglass is turned off again on the authorization-denied path here and at EndSub.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            clsRS.Close()
            Exit Sub
        End If

        ' From here on, errors are handled by supVerificaErro's decision rather than by a plain
        ' message.
        On Error GoTo TrataErro

        ' Every statement in the loop shares this transaction, and any failed statement rolls back
        ' and jumps to EndSub, which skips the commit.
        supBeginTrans()

        ' Starts at 1, so slot 0 is never processed; after Limpa's ReDim locResumo(0) the upper
        ' bound is 0 and the loop runs zero times.
        For locContador = 1 To VB6ArrayMethods.UBound6(locResumo, 1)

            ' An entry with an empty tpMovimento has no pending change and is skipped entirely.
            If locResumo(locContador).tpMovimento <> "" Then

                ' "A" changes only the selected month. Entries with control "M" set qtCota and are
                ' matched by cdMaterial, while entries with "C" set vlCota and are matched by
                ' cdClasseReduzido.
                If locResumo(locContador).tpMovimento = "A" Then

                    glbSQL = "UPDATE CotasConsumo SET"
                    If locResumo(locContador).tpControle = "M" Then
                        glbSQL = glbSQL & " qtCota = " & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse)
                        glbSQL = glbSQL & " WHERE "
                        glbSQL = glbSQL & " cdLocalReduzido = " & locResumo(locContador).cdLocalReduzido
                        glbSQL = glbSQL & " AND cdMaterial = " & locResumo(locContador).cdClasse
                        glbSQL = glbSQL & " AND nrAno = " & Val(mskAno.Text)
                        ' The month is the ItemData of the chosen combo item, not its position in
                        ' the list.
                        glbSQL = glbSQL & " AND nrMes = " & cboMes.ItemData(cboMes.ListIndex)
                    ElseIf locResumo(locContador).tpControle = "C" Then
                        glbSQL = glbSQL & " vlCota = " & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse)
                        glbSQL = glbSQL & " WHERE "
                        glbSQL = glbSQL & " cdLocalReduzido = " & locResumo(locContador).cdLocalReduzido
                        glbSQL = glbSQL & " AND cdClasseReduzido = " & locResumo(locContador).cdClasseReduzido
                        glbSQL = glbSQL & " AND nrAno = " & Val(mskAno.Text)
                        glbSQL = glbSQL & " AND nrMes = " & cboMes.ItemData(cboMes.ListIndex)
                    End If

                ElseIf locResumo(locContador).tpMovimento = "I" Then

                    ' With all months checked, an insert writes twelve quota rows (nrMes 1 to 12),
                    ' each followed at once by its own log row.
                    If chkTodosMeses.Value = 1 Then

                        For glbInd = 1 To 12
                            glbSQL = "INSERT INTO CotasConsumo ("
                            glbSQL = glbSQL & "cdLocalReduzido, cdLocalizacao, nrMes, nrAno, cdMaterial,"
                            glbSQL = glbSQL & " qtCota, qtConsumido, cdClasseReduzido, cdClassificacao,"
                            glbSQL = glbSQL & " vlCota, vlConsumido) VALUES ("
                            glbSQL = glbSQL & locResumo(locContador).cdLocalReduzido & ", "
                            ' cdLocalizacao stores the unmasked typed code, not the one-level-up
                            ' code used for the existence check.
                            glbSQL = glbSQL & """" & supDuplicaAspas(supTiraMascara(txtcdLocalizacao.Text, locNivel)) & """, "
                            glbSQL = glbSQL & glbInd & ", " & Val(mskAno.Text) & ", "
                            If locResumo(locContador).tpControle = "M" Then
                                glbSQL = glbSQL & locResumo(locContador).cdClasse & ", "
                                glbSQL = glbSQL & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse) & ", "
                                ' Matches the column list in order: qtConsumido 0,
                                ' cdClasseReduzido 0, cdClassificacao a single space, and vlCota
                                ' and vlConsumido 0.
                                glbSQL = glbSQL & "0, 0, ' ', 0, 0)"
                            ElseIf locResumo(locContador).tpControle = "C" Then
                                ' These zeros fill cdMaterial, qtCota and qtConsumido.
                                ' cdClassificacao then gets the quoted cdClasse, and vlConsumido
                                ' is 0.
                                glbSQL = glbSQL & "0, 0, 0,"
                                glbSQL = glbSQL & locResumo(locContador).cdClasseReduzido & ", "
                                glbSQL = glbSQL & """" & supDuplicaAspas(locResumo(locContador).cdClasse) & """, "
                                glbSQL = glbSQL & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse) & ", 0)"
                            End If
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAORecordsetExec, glbPlataforma) Then
                                supRollback()
                                GoTo EndSub
                            End If

                            ' The log key is the highest nrSequencia plus one, or 1 on an empty
                            ' table. For example, a top value of 41 gives 42. It is read again for
                            ' every row, so rows inserted earlier in this transaction are counted.
                            locString = "SELECT TOP 1 CotasConsumoAutorizacao.nrSequencia"
                            locString = locString & " FROM CotasConsumoAutorizacao"
                            locString = locString & " ORDER BY CotasConsumoAutorizacao.nrSequencia DESC"

                            If Not supCreateRecordset(locString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAORecordset, glbPlataforma, clsRSSequencia) Then
                                supRollback()
                                GoTo EndSub
                            End If

                            If clsRSSequencia.EOF Then
                                locInd = 1
                            Else
                                locInd = clsRSSequencia("nrSequencia").Value + 1
                            End If

                            clsRSSequencia.Close()

                            locString = "INSERT INTO CotasConsumoAutorizacao "
                            locString = locString & "(nrSequencia, cdUsuario, dtMovimento, "
                            locString = locString & " cdLocal, cdMaterial, qtMaterial, cdClasse,"
                            locString = locString & " vlClasse, nrAno, nrMes, tpMovimento) VALUES ("
                            locString = locString & locInd & ", "
                            locString = locString & glbCdUsuario & ", "
                            ' Only the date is logged, written as a #mm/dd/yyyy# literal, so the
                            ' month comes first whatever the regional settings are.
                            locString = locString & "#" & VB6Methods.Format6(Now, "mm/dd/yyyy", 0, 0) & "#, "
                            locString = locString & """" & supDuplicaAspas(supTiraMascara(txtcdLocalizacao.Text, locNivel)) & """, "

                            ' This is an Else rather than ElseIf, so any control other than "M" is
                            ' logged with cdMaterial and qtMaterial set to 0, and with the class
                            ' code and value filled in.
                            If locResumo(locContador).tpControle = "M" Then
                                locString = locString & locResumo(locContador).cdClasse & ", "
                                locString = locString & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse) & ", "
                                locString = locString & "' ', "
                                locString = locString & "0, "
                            Else
                                locString = locString & "0, "
                                locString = locString & "0 , "
                                locString = locString & """" & supDuplicaAspas(locResumo(locContador).cdClasse) & """, "
                                locString = locString & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse) & ", "
                            End If

                            locString = locString & Val(mskAno.Text) & ", "
                            ' The log month follows the loop counter, so each of the twelve log
                            ' rows matches its quota row.
                            locString = locString & glbInd & ", "
                            locString = locString & """" & supDuplicaAspas(locResumo(locContador).tpMovimento) & """)"

                            If Not supCreateRecordset(locString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAORecordsetExec, glbPlataforma) Then
                                supRollback()
                                GoTo EndSub
                            End If
                        Next

                    Else

                        ' Only builds the statement; it runs in the shared block below, together
                        ' with its log row, for the month chosen in cboMes.
                        glbSQL = "INSERT INTO CotasConsumo ("
                        glbSQL = glbSQL & "cdLocalReduzido, cdLocalizacao, nrMes, nrAno, cdMaterial,"
                        glbSQL = glbSQL & " qtCota, qtConsumido, cdClasseReduzido, cdClassificacao,"
                        glbSQL = glbSQL & " vlCota, vlConsumido) VALUES ("
                        glbSQL = glbSQL & locResumo(locContador).cdLocalReduzido & ", "
                        glbSQL = glbSQL & """" & supDuplicaAspas(supTiraMascara(txtcdLocalizacao.Text, locNivel)) & """, "
                        glbSQL = glbSQL & cboMes.ItemData(cboMes.ListIndex) & ", " & Val(mskAno.Text) & ", "
                        If locResumo(locContador).tpControle = "M" Then
                            glbSQL = glbSQL & locResumo(locContador).cdClasse & ", "
                            glbSQL = glbSQL & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse) & ", "
                            glbSQL = glbSQL & "0, 0, ' ', 0, 0)"
                        ElseIf locResumo(locContador).tpControle = "C" Then
                            glbSQL = glbSQL & "0, 0, 0,"
                            glbSQL = glbSQL & locResumo(locContador).cdClasseReduzido & ", "
                            glbSQL = glbSQL & """" & supDuplicaAspas(locResumo(locContador).cdClasse) & """, "
                            glbSQL = glbSQL & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse) & ", 0)"
                        End If

                    End If

                ElseIf locResumo(locContador).tpMovimento = "E" Then

                    ' "E" removes the quota row for the selected month only, even when the entry
                    ' was first inserted for all twelve months.
                    glbSQL = "DELETE * FROM CotasConsumo"

                    If locResumo(locContador).tpControle = "M" Then
                        glbSQL = glbSQL & " WHERE "
                        glbSQL = glbSQL & " cdLocalReduzido = " & locResumo(locContador).cdLocalReduzido
                        glbSQL = glbSQL & " AND cdMaterial = " & locResumo(locContador).cdClasse
                        glbSQL = glbSQL & " AND nrAno = " & Val(mskAno.Text)
                        glbSQL = glbSQL & " AND nrMes = " & cboMes.ItemData(cboMes.ListIndex)
                    ElseIf locResumo(locContador).tpControle = "C" Then
                        glbSQL = glbSQL & " WHERE "
                        glbSQL = glbSQL & " cdLocalReduzido = " & locResumo(locContador).cdLocalReduzido
                        glbSQL = glbSQL & " AND cdClasseReduzido = " & locResumo(locContador).cdClasseReduzido
                        glbSQL = glbSQL & " AND nrAno = " & Val(mskAno.Text)
                        glbSQL = glbSQL & " AND nrMes = " & cboMes.ItemData(cboMes.ListIndex)
                    End If

                End If

                ' Except for inserts with all months checked, the statement built above runs here
                ' for the selected month only, followed by one log entry for it. With all months
                ' checked, the inserts and their log entries were already written inside the
                ' twelve-month loop.
                If chkTodosMeses.Value = 0 Or locResumo(locContador).tpMovimento <> "I" Then

                    ' A failure here rolls back every row already written in this save, including
                    ' rows from earlier entries.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAORecordsetExec, glbPlataforma) Then
                        supRollback()
                        GoTo EndSub
                    End If

                    locString = "SELECT TOP 1 CotasConsumoAutorizacao.nrSequencia"
                    locString = locString & " FROM CotasConsumoAutorizacao"
                    locString = locString & " ORDER BY CotasConsumoAutorizacao.nrSequencia DESC"

                    If Not supCreateRecordset(locString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAORecordset, glbPlataforma, clsRSSequencia) Then
                        supRollback()
                        GoTo EndSub
                    End If

                    If clsRSSequencia.EOF Then
                        locInd = 1
                    Else
                        locInd = clsRSSequencia("nrSequencia").Value + 1
                    End If

                    clsRSSequencia.Close()

                    ' The log row is written for updates and deletes as well as inserts, with
                    ' tpMovimento telling them apart.
                    locString = "INSERT INTO CotasConsumoAutorizacao "
                    locString = locString & "(nrSequencia, cdUsuario, dtMovimento, "
                    locString = locString & " cdLocal, cdMaterial, qtMaterial, cdClasse,"
                    locString = locString & " vlClasse, nrAno, nrMes, tpMovimento) VALUES ("
                    locString = locString & locInd & ", "
                    locString = locString & glbCdUsuario & ", "
                    locString = locString & "#" & VB6Methods.Format6(Now, "mm/dd/yyyy", 0, 0) & "#, "
                    locString = locString & """" & supDuplicaAspas(supTiraMascara(txtcdLocalizacao.Text, locNivel)) & """, "

                    If locResumo(locContador).tpControle = "M" Then
                        locString = locString & locResumo(locContador).cdClasse & ", "
                        locString = locString & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse) & ", "
                        locString = locString & "' ', "
                        locString = locString & "0, "
                    Else
                        locString = locString & "0, "
                        locString = locString & "0 , "
                        locString = locString & """" & supDuplicaAspas(locResumo(locContador).cdClasse) & """, "
                        locString = locString & supConverteNumeroFormatoAmericano(locResumo(locContador).vlClasse) & ", "
                    End If

                    locString = locString & Val(mskAno.Text) & ", "
                    ' Unlike in the twelve-month loop, the log month here is always the one
                    ' selected in cboMes.
                    locString = locString & cboMes.ItemData(cboMes.ListIndex) & ", "
                    locString = locString & """" & supDuplicaAspas(locResumo(locContador).tpMovimento) & """)"

                    If Not supCreateRecordset(locString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DAORecordsetExec, glbPlataforma) Then
                        supRollback()
                        GoTo EndSub
                    End If

                End If

            End If

        Next locContador

        ' Reached only when every flagged entry has run without a failed statement.
        supCommitTrans()

' Reached both after the commit and after a rollback, so the form is cleared and pending edits are
' lost either way.
EndSub:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        clsRS.Close()
        supLimpaForm(Form)
        Exit Sub

' supVerificaErro's answer decides the path: 1 runs the failing statement again, 2 clears the form
' and leaves, and anything else leaves with the form as it is.
TrataErro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Form)
                Exit Sub
            Case Else
                Exit Sub
        End Select

' Covers only the steps before the transaction begins: shows the translated error and leaves.
TrataTransaction:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Puts the form back to its starting state, with the save and print buttons disabled, no
    ''' pending entries and the main tab page locked.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        On Error GoTo TrataErro

        txtcdLocalizacao.Clear()
        txtdsLocalizacao.Clear()
        lblCodigoReduzido2.Caption = ""

        chkSoHistorico.Value = 0
        ' The "month only" filter starts checked and "history only" starts unchecked.
        chkSoMes.Value = 1
        chkTodosMeses.Value = 0
        ' The all-months box is turned on again here because other code can disable it.
        chkTodosMeses.Enabled = True

        lblReduzido.Visible = False
        lblCodigoReduzido.Caption = ""
        lblCodigoReduzido.Visible = False
        sbbButtonBar.Buttons("Grava").Enabled = False
        sbbButtonBar.Buttons("Imprime").Enabled = False
        txtcdLocalizacao.Enabled = True

        ' Selects the current month by position, assuming January is item 0; in October this gives
        ' index 9.
        cboMes.ListIndex = Month(Now()) - 1

        ' When years are controlled, the year is editable, defaults to the current year and gets
        ' focus. Otherwise it is disabled and set to 0, so saves then use nrAno = 0, and focus
        ' goes to the month.
        If glbInControlaOrgaoAno Then
            mskAno.Enabled = True
            mskAno.Text = Year(Now)
            supVoltaCampo(mskAno)
        Else
            mskAno.Enabled = False
            mskAno.Text = 0
            supVoltaCampo(cboMes)
        End If

        lblReduzido.Visible = False
        lblCodigoReduzido.Caption = ""
        lblCodigoReduzido.Visible = False
        sbbButtonBar.Buttons("Grava").Enabled = False

        ' Clears the reduced class code kept between the product and classification fields.
        locClasseReduzido = 0
        lblMensagem.Caption = ""
        lblControleMaterial.Caption = ""
        mskcdProduto.Clear()
        txtDaProduto.Clear()
        txtQuantidade.Clear()
        lblControleClasse.Caption = ""
        TxtCdClassificacao.Clear()
        TxtDsClassificacao.Clear()
        txtValor.Clear()
        lblReduzido2.Visible = False
        lblCodigoReduzido2.Caption = ""
        lblCodigoReduzido2.Visible = False

        ' ReDim to 0 leaves only slot 0, which the save loop never visits, so nothing is pending.
        ReDim locResumo(0)
        ReDim locHistorico(0)
        trgResumo.Clear()
        tgrHistorico.Clear()

        ' Goes back to the first tab and disables the tab control until other code turns it on
        ' again.
        picPaginaPrincipal.Tab = 0
        picPaginaPrincipal.Enabled = False

        Exit Sub

' Any fault while resetting only shows the translated message; the form may then be partly
' cleared.
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Sub
        Resume

    End Sub

End Class
