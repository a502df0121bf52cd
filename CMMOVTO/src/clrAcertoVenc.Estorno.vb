' Reverses a stock balance adjustment: it checks that the reversal is allowed, then removes the
' adjustment's movement rows and undoes their effects inside one database transaction. Control
' runs in a fixed order: user confirmation, screen loading, read-only checks, authorization and
' accounting validation, and only then the transaction with table locks, deletions, the insert
' into MovimentoEstorno, the log entry, the recalculation and the optional accounting entries.
' State is shared through form fields (warehouse, material, date, document number), the
' class-level quantities glfQtdeMaterial and glfQtdeMaterialReal, the glfControle mode, the
' lot/location array locLoteLocal and the glfEngrenagemCM accounting engine. Every failure inside
' the transaction rolls back before leaving, and the commit is the last step.
Imports SULibrary
Imports VBLibrary
Imports VisualBasic6_Support
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrAcertoVenc
    Inherits SUControlador

    ''' <summary>
    ''' Handles the toolbar's extra events; only "Estorna" does work, and any other event string
    ''' falls through the Select to sair, which clears the form and resets the cursor.
    ''' </summary>
    Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)

        ' Until the transaction starts, unexpected runtime errors go to err_sub, which shows the
        ' translated error and ends without a rollback because nothing has been written yet.
        On Error GoTo err_sub

        Dim resErro As Integer
        Dim resSQL As DAORecordset
        Dim resMov  As DAORecordset
        ' Set when the movement's year is earlier than the reversal year; it is passed to the
        ' accounting validation and to subContabilizaEstorno.
        Dim locInOperador As Boolean
        ' Records whether the new accounting engine is active for the reversal year, so that each
        ' row can be posted in the loop without asking the engine again.
        Dim locNBCasp As Boolean
        ' One instance is reused for every lot row; Inicializa reloads it before each change to
        ' the balance.
        Dim locClsMaterialVenc As New clsMaterialVencimento
        Dim locIndice As Integer
        ' Keeps the nrLancamento of the last row posted under NBCasp; InsereLancamentosAcerto
        ' later receives only this value, so with several rows only the last number is used.
        Dim locNrLancamentoEstorno As Integer

        Dim locSQL As String

        Select Case parEvento


            Case "Estorna"

                ' Any answer other than Yes leaves before any query runs, so cancelling changes
                ' nothing.
                If supFMsgBox("O estorno deste Acerto de Saldo irá alterar o saldo do material." & vbNewLine & vbNewLine & _
                             "Confirma a Estorno?", _
                             CType(vbQuestion + vbYesNo, VBRUN.MsgBoxStyle), 0) <> vbYes Then
                    Exit Sub
                End If

                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

                    ' A False return aborts the reversal before any check or write.
                    If funCarregaTelaDadosEstorno(mskdtMovimento.Text) = False Then
                        Exit Sub
                    End If

                    'Verifica se Estorno é de uma data de um ano anterior
                    locInOperador = False
                    ' Only the years are compared, so a movement in year N reversed in year N+1
                    ' sets the flag, while any two dates in the same year leave it False.
                    If Year(mskdtMovimento.Text) < Year(glbDtEstorno) Then
                        locInOperador = True
                    End If

                    'Limpar Operações Anteriores
                    locSQL = "SELECT cdOperacao, nrLancamento"
                    locSQL = locSQL & " FROM Movimento "
                    locSQL = locSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    locSQL = locSQL & "   AND nrDocumento = " & Chr(34) & supDuplicaAspas(msknrAcerto.Text) & Chr(34)
                    locSQL = locSQL & "   AND cdOperacao in(8, 9)"
                    locSQL = locSQL & "   AND cdMaterial = " & mskcdMaterial.Text

                    ' Finds this document's adjustment rows (operations 8 and 9) for the material;
                    ' the checks below use only the first row's nrLancamento and cdOperacao. The
                    ' helper returns -1 on success.
                    resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, resSQL)
                    If resErro <> -1 Then
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        GoTo canc_prog
                    End If

                    ' Looks for a later adjustment of the same material in the same warehouse:
                    ' same date with a higher nrLancamento, or any later date. Sorting descending
                    ' with top 1 picks the newest one, which is the one named in the message.
                    locSQL = "select top 1 M1.dtMovimento, M1.nrLancamento, M1.nrDocumento"
                    locSQL = locSQL & " from Movimento M1"
                    locSQL = locSQL & " where M1.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    locSQL = locSQL & "   and M1.cdMaterial = " & mskcdMaterial.Text
                    locSQL = locSQL & "   and M1.cdOperacao IN (8, 9)"
                    locSQL = locSQL & "   and ((M1.dtMovimento = " & supRetornaDataSQL(mskdtMovimento.Text) & " and " & _
                    "nrLancamento > " & resSQL.Fields("nrLancamento").Value & ")"
                    locSQL = locSQL & "     or (M1.dtMovimento > " & _
                    supRetornaDataSQL(mskdtMovimento.Text) & "))"
                    locSQL = locSQL & " order by M1.dtMovimento desc, M1.nrLancamento desc"

                    resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, resMov)
                    If resErro <> -1 Then
                        resSQL.Close()
                        GoTo canc_prog
                    End If

                    ' Any later adjustment blocks the reversal, so adjustments can only be
                    ' reversed from newest to oldest.
                    If Not resMov.EOF Then
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                        locSQL = "Não é possível realizar o Estorno do Acerto do Inventário." & Chr(13)
                        locSQL = locSQL & "Existe um Acerto do Inventário para este material gravado com" & _
                                 " o número " & resMov.Fields("nrDocumento").Value
                        locSQL = locSQL & " no dia " & resMov.Fields("dtMovimento").Value & "." & Chr(13)
                        locSQL = locSQL & "Para realizar a estorno de um Acerto de Inventário com data " & _
                                 "anterior ao acima informado, será necessário realizar a exclusão do " & _
                                 "Acerto " & resMov.Fields("nrDocumento").Value & "."

                        supSMsgBox(locSQL, _
                                    vbOKOnly + vbExclamation + vbApplicationModal)

                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

                        resMov.Close()
                        resSQL.Close()
                        GoTo canc_prog
                    End If

                    resMov.Close()

                    ' Operation 8 is handled as an entry, so removing it lowers stock; the
                    ' material balance is checked against glfQtdeMaterial at this position in the
                    ' movement order before anything is deleted.
                    If resSQL.Fields("cdOperacao").Value = 8 Then
                        ' SQL de Entrada
                        If Not funValidaSaldoMaterial_MovimentoEntrada(mskcdAlmoxarifado.Text, CInt(mskcdMaterial.Text), _
                            mskdtMovimento.Text, resSQL.Fields("nrLancamento").Value, _
                            " o estorno do Acerto de Inventário", glfQtdeMaterial) Then

                            resSQL.Close()
                            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                            Exit Sub
                        End If

                        ' The lot/location array is walked from index 1. An empty cdLocalFisico is
                        ' treated as 0 and skipped, so only rows with a positive location code get
                        ' the per-location balance check.
                        If VB6ArrayMethods.UBound6(locLoteLocal, 1) > 0 Then
                            For locIndice = 1 To VB6ArrayMethods.UBound6(locLoteLocal, 1)
                                If CInt(If(locLoteLocal(locIndice).cdLocalFisico = "", 0, locLoteLocal(locIndice).cdLocalFisico)) > 0 Then
                                    If Not funConsisteSaldoLocalFisicoMaterial(mskcdAlmoxarifado.Text, mskcdMaterial.Text, _
                                                                               locLoteLocal(locIndice).cdLocalFisico, _
                                                                               mskdtMovimento.Text, _
                                                                               resSQL.Fields("nrLancamento").Value, _
                                                                               "o Acerto de Inventário", locLoteLocal(locIndice).qtdeMovimentada) Then

                                        ' Unlike the other validation failures, this one also
                                        ' clears the form before leaving.
                                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                                        Call supLimpaForm(Me.Form)
                                        resSQL.Close()
                                        Exit Sub
                                    End If
                                End If
                            Next locIndice
                        End If
                    End If

                    ' This runs for both operations: each row whose tpOperacao contains
                    ' "Acréscimo" and has both a lot and a validity date is checked against the
                    ' lot balance, because reversing it takes that quantity away from the lot.
                    If VB6ArrayMethods.UBound6(locLoteLocal, 1) > 0 Then
                        For locIndice = 1 To VB6ArrayMethods.UBound6(locLoteLocal, 1)
                            If InStr(1, locLoteLocal(locIndice).tpOperacao, "Acréscimo") <> 0 Then
                                If locLoteLocal(locIndice).lote <> "" And _
                                   locLoteLocal(locIndice).dtValidade <> "" Then
                                    If Not funValidaSaldoLoteMaterial_MovimentoEntrada(mskcdAlmoxarifado.Text, mskcdMaterial.Text, mskdtMovimento.Text, resSQL.Fields("nrLancamento").Value, _
                                       "o estorno do Acerto de Inventário", _
                                       locLoteLocal(locIndice).lote, VB6Methods.CDate6(locLoteLocal(locIndice).dtValidade), _
                                       locLoteLocal(locIndice).qtdeMovimentada) Then
                                        resSQL.Close()
                                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Next locIndice
                    End If

                    ' The first result set stays open until here because its nrLancamento is used
                    ' by every check above.
                    resSQL.Close()

                    ' Authorization is asked only after all read-only checks pass, so a user who
                    ' is not permitted still sees the validation messages first.
                    If supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") = False Then
                        Exit Sub
                    End If


                    ' From here on, errors go to trata_erro, which rolls back the transaction that
                    ' is about to open.
                    On Error GoTo trata_erro


                    ' Accounting accounts are validated before the transaction begins, so a
                    ' failure here needs no rollback and only goes to sair.
                    If funValidaContasLancamentoContabil(glfQtdeMaterialReal, CDate(glbDtEstorno), True, locInOperador) = False Then
                        GoTo sair
                    End If

                    supBeginTrans()

                    ' The lock name includes the warehouse code, so reversals in different
                    ' warehouses do not block each other; failing to get it rolls back and leaves
                    ' without clearing the form.
                    If supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, _
                                         glbPlataforma) = False Then

                        supRollback()
                        Exit Sub
                    End If

                    ' A second lock, keyed by warehouse and material, is taken after the warehouse
                    ' lock; both run inside the open transaction.
                    If funBloqueioWith(mskcdAlmoxarifado.Text, _
                                       mskcdMaterial.Text, _
                                        False) = False Then

                        supRollback()
                        GoTo sair
                    End If

                    ' The adjustment rows are read again inside the transaction, this time with
                    ' nrLancamentoContabil, which is needed to locate the original accounting
                    ' entry.
                    locSQL = "SELECT NRLANCAMENTO, nrLancamentoContabil FROM MOVIMENTO"
                    locSQL = locSQL & " WHERE CDALMOXARIFADO = " & mskcdAlmoxarifado.Text
                    locSQL = locSQL & " AND NRDOCUMENTO = " & _
                                        Chr(34) & supDuplicaAspas(msknrAcerto.Text) & Chr(34)
                    locSQL = locSQL & " AND CDOPERACAO IN (8, 9)"
                    locSQL = locSQL & " AND CDMATERIAL = " & mskcdMaterial.Text

                    resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, resSQL)
                    If resErro <> -1 Then
                        supRollback()
                        GoTo sair
                    End If

                    'Inicializa as Configurações da Nova Contabilidade
                    locNBCasp = False
                    ' The engine's pending entries are reset only when NBCasp is active for the
                    ' reversal year; the loop then adds postings to it, and those are written
                    ' after the recalculation.
                    If glfEngrenagemCM.funNBCaspAtivo(Year(glbDtEstorno)) Then
                        locNBCasp = True
                        glfEngrenagemCM.InicializaLancamentos()
                    End If

                    ' Each adjustment row is processed in turn; a null nrLancamentoContabil is
                    ' passed as 0 when the original accounting entry is looked up.
                    While Not resSQL.EOF

                        ''Apuração do Lançamento Estornado
                        locNrEstornadoCP = glfEngrenagemCM.funProcuraNrLancamentoCP(If(IsNull(resSQL.Fields("nrLancamentoContabil")), 0, resSQL.Fields("nrLancamentoContabil").Value))
                        ' glfControle selects what is deleted: modes 1 and 3 delete the movement
                        ' and its location rows, modes 5 and 7 also undo the lot-validity
                        ' balances. Any other value deletes nothing, but the row is still recorded
                        ' in MovimentoEstorno below.
                        Select Case glfControle

                            Case 1

                                ' Each DELETE goes through the same helper in mode 4 without a
                                ' recordset argument; a return other than -1 rolls the whole
                                ' transaction back.
                                locSQL = "DELETE MOVIMENTO WHERE NRLANCAMENTO = " & resSQL.Fields("nrLancamento").Value

                                resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)
                                If resErro <> -1 Then
                                    supRollback()
                                    GoTo sair
                                End If

                                locSQL = "DELETE MOVIMENTOLOCALFISICO WHERE NRLANCAMENTO = " & resSQL.Fields("nrLancamento").Value

                                resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)
                                If resErro <> -1 Then
                                    supRollback()
                                    GoTo sair
                                End If

                            Case 3

                                locSQL = "DELETE MOVIMENTO WHERE NRLANCAMENTO = " & resSQL.Fields("nrLancamento").Value

                                resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)
                                If resErro <> -1 Then
                                    supRollback()
                                    GoTo sair
                                End If

                                locSQL = "DELETE MOVIMENTOLOCALFISICO WHERE NRLANCAMENTO = " & resSQL.Fields("nrLancamento").Value

                                resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)
                                If resErro <> -1 Then
                                    supRollback()
                                    GoTo sair
                                End If


                            Case 5, 7

                                locSQL = "DELETE MOVIMENTO WHERE NRLANCAMENTO = " & resSQL.Fields("nrLancamento").Value

                                resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)
                                If resErro <> -1 Then
                                    supRollback()
                                    GoTo sair
                                End If

                                locSQL = "DELETE MOVIMENTOLOCALFISICO WHERE NRLANCAMENTO = " & resSQL.Fields("nrLancamento").Value

                                resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)
                                If resErro <> -1 Then
                                    supRollback()
                                    GoTo sair
                                End If

                                ' Lot-validity rows must be read before MovimentoVencimento is
                                ' deleted, because their quantities are needed to restore each
                                ' lot's balance.
                                locSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & CInt(mskcdMaterial.Text)
                                locSQL = locSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                                locSQL = locSQL & " AND nrLancamento = " & resSQL.Fields("nrLancamento").Value

                                resErro = supCreateRecordset(locSQL, 512, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, resMov)

                                If resErro <> -1 Then
                                    supRollback()
                                    GoTo sair
                                End If

                                While Not resMov.EOF

                                    ' Loads the current balance of the lot named by the row; a lot
                                    ' that cannot be loaded aborts the whole reversal.
                                    If locClsMaterialVenc.Inicializa(mskcdAlmoxarifado.Text, mskcdMaterial.Text, resMov.Fields("nrLote").Value) = False Then
                                        supRollback()
                                        GoTo sair
                                    End If

                                    ' Reverses the row's effect on the lot: operation 98 is
                                    ' subtracted and all others are added back. A lot holding 20
                                    ' becomes 15 for an operation-98 row of 5, and 25 for any
                                    ' other operation of 5.
                                    If resMov.Fields("cdOperacao").Value = 98 Then
                                        locClsMaterialVenc.sldQuantidade = locClsMaterialVenc.sldQuantidade - CDec(resMov.Fields("qtdeMovimentada").Value)
                                    Else
                                        locClsMaterialVenc.sldQuantidade = locClsMaterialVenc.sldQuantidade + CDec(resMov.Fields("qtdeMovimentada").Value)
                                    End If
                                    ' The validity date is taken from the movement row, so the
                                    ' saved lot keeps the date that movement carried.
                                    locClsMaterialVenc.dtValidade = resMov.Fields("dtValidade").Value

                                    If locClsMaterialVenc.Grava() = False Then
                                        supRollback()
                                        GoTo sair
                                    End If

                                    resMov.MoveNext()

                                End While

                                resMov.Close()

                                ' Deleted only after the loop above, because the loop still needs
                                ' these rows.
                                locSQL = "DELETE MOVIMENTOVENCIMENTO WHERE NRLANCAMENTO = " & resSQL.Fields("nrLancamento").Value

                                resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)
                                If resErro <> -1 Then
                                    supRollback()
                                    GoTo sair
                                End If

                                locSQL = "DELETE MOVIMENTOLOTELOCAL WHERE NRLANCAMENTO = " & resSQL.Fields("nrLancamento").Value

                                resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)
                                If resErro <> -1 Then
                                    supRollback()
                                    GoTo sair
                                End If

                        End Select


                        ' Records the reversed adjustment in MovimentoEstorno; the values below
                        ' follow the column list position by position, so adding or moving a
                        ' column means changing both lists.
                        locSQL = "INSERT INTO MovimentoEstorno (cdAlmoxarifado, cdOperacao, nrDocumento, cdFornecedor, cdMaterial, dtMovimento, nrLancamento,"
                        locSQL = locSQL & " vlCustoMedio, vlCustoItem, cdMotivo, qtdeRequisitada, qtdeFornecida, qtdeDevolvida, qtdeTransferida, qtdeComprada, vlPrecoUnitario,"
                        locSQL = locSQL & " nrNota, nrSerie, nrRequisicao, nrRecibo, cdAlmoxarifadoOrigem, cdAlmoxarifadoDestino, inIncideDesconto, inAplicacaoImediata,"
                        locSQL = locSQL & " sldQuantidade, sldValor, dtEmissao, cdOrgaoReduzido, qtdeEntrada, qtdeSaida, inIncideIPI, perIPI, vlFornecido, cdtqCombustivel, dsJustificativaEstorno, dtEstorno) "
                        locSQL = locSQL & " VALUES ( "
                        locSQL = locSQL & mskcdAlmoxarifado.Text
                        ' A positive real quantity is recorded as operation 8, and zero or a
                        ' negative one as 9.
                        locSQL = locSQL & ", " & If(glfQtdeMaterialReal > 0, 8, 9)
                        locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(msknrAcerto.Text) & Chr(34)
                        locSQL = locSQL & ", " & 0
                        locSQL = locSQL & ", " & mskcdMaterial.Text
                        ' This date is written as a # literal in month/day/year form, while
                        ' dtEstorno at the end goes through supRetornaDataSQL.
                        locSQL = locSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                        locSQL = locSQL & ", " & resSQL.Fields("nrLancamento").Value
                        locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(lblCustoMedio.Caption)
                        locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(lblCustoMedio.Caption)
                        locSQL = locSQL & ", " & mskcdMotivo.Text
                        locSQL = locSQL & ", " & 0
                        locSQL = locSQL & ", " & 0
                        ' Quantities are stored as absolute values: a real quantity of -3 gives 3
                        ' in the qtdeDevolvida and qtdeComprada positions, and 3 goes to
                        ' qtdeEntrada for a positive value or to qtdeSaida for a negative one.
                        If glfQtdeMaterialReal > 0 Then
                            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(glfQtdeMaterialReal, glbMascaraQtdeMaterial.Mascara, 0, 0))
                            locSQL = locSQL & ", " & 0
                            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(glfQtdeMaterialReal, glbMascaraQtdeMaterial.Mascara, 0, 0))
                        Else
                            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(glfQtdeMaterialReal * -1, glbMascaraQtdeMaterial.Mascara, 0, 0))
                            locSQL = locSQL & ", " & 0
                            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(glfQtdeMaterialReal * -1, glbMascaraQtdeMaterial.Mascara, 0, 0))
                        End If
                        locSQL = locSQL & ", " & 0
                        locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
                        locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
                        locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
                        locSQL = locSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
                        locSQL = locSQL & ", " & 0
                        locSQL = locSQL & ", " & 0
                        locSQL = locSQL & ", " & 0
                        locSQL = locSQL & ", " & 0
                        ' The balance-change field from the form is formatted with the system's
                        ' quantity mask and converted to a decimal point for SQL.
                        locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(mskAlterarSaldo.Text, glbMascaraQtdeMaterial.Mascara, 0, 0))
                        If glfQtdeMaterialReal <> 0 Then
                            ' sldValor is quantity times the average cost shown on screen, rounded
                            ' to two decimals, for example 10 × 2.5 gives 25.00. locvlMovimento is
                            ' computed from glfCustoMedio instead, and both are 0 when the real
                            ' quantity is 0.
                            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(mskAlterarSaldo.Text) * CDec(lblCustoMedio.Caption), "0.00", 0, 0))
                            locvlMovimento = mskAlterarSaldo.Text * glfCustoMedio
                        Else
                            locSQL = locSQL & ", " & "0.00"
                            locvlMovimento = 0
                        End If
                        locSQL = locSQL & ", #" & VB6Methods.Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                        locSQL = locSQL & ", " & 0
                        If glfQtdeMaterialReal > 0 Then
                            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(glfQtdeMaterialReal, glbMascaraQtdeMaterial.Mascara, 0, 0))
                            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara, 0, 0))
                        Else
                            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara, 0, 0))
                            locSQL = locSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(glfQtdeMaterialReal * -1, glbMascaraQtdeMaterial.Mascara, 0, 0))
                        End If
                        locSQL = locSQL & ", " & 0
                        locSQL = locSQL & ", " & 0
                        locSQL = locSQL & ", " & 0
                        locSQL = locSQL & ", " & 0
                        ' The justification is delimited by single quotes, with embedded single
                        ' quotes doubled, unlike the other text fields, which use double quotes.
                        locSQL = locSQL & ", " & "'" & Replace(glbJustificativaEstorno, "'", "''") & "'"
                        locSQL = locSQL & ", " & supRetornaDataSQL(glbDtEstorno)
                        locSQL = locSQL & ")"

                        resErro = supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma)
                        If resErro <> -1 Then
                            supRollback()
                            GoTo sair
                        End If

                        ' Accounting is posted per row only when NBCasp was found active for the
                        ' reversal year above.
                        If locNBCasp Then

                            Call subContabilizaEstorno(resSQL.Fields("nrLancamento").Value, locInOperador)
                            locNrLancamentoEstorno = resSQL.Fields("nrLancamento").Value

                        End If

                        resSQL.MoveNext()
                    End While

                    ' The log entry is written inside the transaction, so a log failure undoes all
                    ' the deletions.
                    resSQL.Close()

                    'Grava Log de Atualização
                    If supLogAtualizacao(mdiPrincipal.mnuAcerto, " EXC - Acerto de Inventário - cdAlmoxarifado:" _
                                         & mskcdAlmoxarifado.Text & ";dtMovimento:" & mskdtMovimento.FormattedText _
                                         & ";nrDocumento:" & msknrAcerto.Text & ";cdMaterial:" & _
                                         mskcdMaterial.Text & ";nrVersao:" & clsVersaoSistema.CompletaFormatada) = False Then

                        supRollback()
                        GoTo sair
                    End If

                    ' Recalculates the material's movements using the movement date; the NBCasp
                    ' flag here is taken from the movement's year, not the reversal's. Any result
                    ' other than -1 rolls back and shows locMensagem when it is not empty.
                    If funRecalculaMovimento(mskcdAlmoxarifado.Text, mskcdMaterial.Text, VB6Methods.CDate6(mskdtMovimento.FormattedText), locMensagem, glfEngrenagemCM.funNBCaspAtivo(Year(VB6Methods.CDate6(mskdtMovimento.FormattedText))), "Acerto de Saldo") <> -1 Then
                        supRollback()

                        If locMensagem <> "" Then
                            supSMsgBox(locMensagem, _
                                        vbOKOnly + vbExclamation + vbApplicationModal)
                        End If

                        GoTo sair

                    End If

                    ''Contabiliza Recálculo se NBCasp Ativo
                    If glfEngrenagemCM.funNBCaspAtivo(Year(glbDtEstorno)) Then
                        ' The engine is disconnected on both its failure and success paths, before
                        ' the rollback or the commit.
                        glfEngrenagemCM.InsereLancamentosAcerto(mskcdMaterial.Text, locNrLancamentoEstorno)
                        If glfEngrenagemCM.GravaLancamentos("Estorno de Acerto de Inventário", True, glbJustificativaEstorno, CDate(glbDtEstorno)) = False Then
                            glfEngrenagemCM.Desconectar()
                            supRollback()
                            supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                            GoTo sair
                        End If

                        glfEngrenagemCM.Desconectar()
                    End If

                    ' The commit is reached only after every deletion, the insert, the log, the
                    ' recalculation and the accounting write have succeeded.
                    supCommitTrans()

        End Select

' Shared exit for success and for failures after rollback: it lets pending UI events run, clears
' the form and restores the cursor.
sair:

        VB6Methods.DoEvents6()

        Call supLimpaForm(Me.Form)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

' supVerificaErro decides: 1 retries the failed statement with Resume, 2 rolls back and clears the
' form, and anything else rolls back and ends through canc_prog with the form left as it is.
trata_erro:

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supRollback()
                VB6Methods.DoEvents6()
                Call supLimpaForm(Me.Form)
                Exit Sub
            Case Else
                supRollback()
                GoTo canc_prog
        End Select

        Exit Sub

' Reached only through the first error handler; after the message it falls through into canc_prog.
err_sub:

        Call supSMsgBox(supRetornaErroTraduzido(Err, True), _
                         vbCritical + vbOKOnly + vbApplicationModal)

' Ends the routine without clearing the form or resetting the cursor.
canc_prog:

    End Sub

End Class
