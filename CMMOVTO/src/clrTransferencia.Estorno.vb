' Reverses a stock transfer between two storerooms on a form controller. The leave handlers accept
' the dates in a fixed order: the storeroom code must be filled before the movement date, and the
' movement date before the emission date. Each accepted field is locked and focus moves on. The
' "Estorna" button-bar event then runs subEstorno inside one transaction. It copies the transfer's
' outgoing and incoming movement rows into MOVIMENTOESTORNO and posts accounting entries through
' glfEngrenagemCM when integration applies. It then deletes the transfer records and recalculates
' every material in both storerooms before committing. The steps share state through the globals
' glbSQL, glfIntegradoCP and glbDtEstorno and the form fields locMaterial and locTranLocalFisico.
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMUG
Imports CM.Comum.modCMINC
Imports SUControls
Imports CM.Comum.clsEngrenagemCM
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports CM.Comum.modRECALC
Imports CM.Comum
Imports [AS].Comum
Imports [AS].Comum.modXLIB

Partial Public Class clrTransferencia
    Inherits SULibrary.SUControlador


    ''' <summary>
    ''' Accepts the emission date only when a movement date already exists. Without one, the
    ''' emission date is cleared and focus returns to the movement date if that field is enabled.
    ''' After ValidaDtEmissao passes, the field is locked and focus goes to the destination
    ''' storeroom.
    ''' </summary>
    Public Sub mskdtEmissao_Leave()
        Try
            If Not supValidaCampo(mskdtEmissao) Then Exit Sub

            If Not supCampoPreenchido(mskdtMovimento) Then
                mskdtEmissao.Clear()
                If mskdtMovimento.Enabled Then supVoltaCampo(mskdtMovimento)
                Exit Sub
            End If

            If Not ValidaDtEmissao() Then Exit Sub

            mskdtEmissao.enabled = False
            supVoltaCampo(mskcdAlmoxarifadoDestino)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when three checks pass in turn: the movement date is a valid date,
    ''' funDataMaior does not reject it, and funVerificaDtMovimento accepts it for the origin
    ''' storeroom. Any exception, such as CShort failing on a non-numeric storeroom code, shows the
    ''' translated error and leaves the result False.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean
        ValidaDtMovimento = False
        Try
            If Not supValidaData(mskdtMovimento, mskdtMovimento) Then Exit Function
            If funDataMaior(mskdtMovimento) Then Exit Function

            ' On rejection, focus is sent back to the movement date so the user can correct it.
            If Not funVerificaDtMovimento(CShort(mskcdAlmoxarifado.Text), CDate6(mskdtMovimento.FormattedText)) Then
                supVoltaCampo(mskdtMovimento)
                Exit Function
            End If

            ValidaDtMovimento = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Function

    ''' <summary>
    ''' Empty movement date leaves silently. A filled date with no origin storeroom is cleared,
    ''' since the date check below needs the storeroom code.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()
        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub
            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub

            If Not supCampoPreenchido(mskcdAlmoxarifado) Then
                mskdtMovimento.Clear()
                Exit Sub
            End If


            If Not ValidaDtMovimento() Then Exit Sub

            ' glbDtAnterior is copied only after validation succeeds, so the stored value is
            ' whatever it holds at that point.
            locDtAnteriorAlmoxarifadoOrigem = glbDtAnterior
            ' The integration flag is set from the year of the movement date here; subEstorno
            ' later recomputes it from the year of the reversal date.
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CDate6(mskdtMovimento.FormattedText)))

            ' Locking the date and enabling the transfer buttons and the solicitation field moves
            ' the form to its next stage.
            mskdtMovimento.Enabled = False
            cmdComTransferencia.Enabled = True
            cmdSemTransferencia.Enabled = True
            mskSolicitacao.Enabled = True
            supVoltaCampo(mskSolicitacao)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Only the "Estorna" event name is handled; any other name does nothing.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        Select Case parEvento
            Case "Estorna"
                Call subEstorno()
        End Select
    End Sub


    ''' <summary>
    ''' Works in two error regimes. Before the authorization check, errors go to Erro and only show
    ''' a message. After it, they go to Trata_Erro. Early exits before the transaction opens leave
    ''' the form as it is, while failures after authorization jump to Fim, which clears the form.
    ''' </summary>
    Private Sub subEstorno()
        On Error GoTo Erro

        Dim locRS As DAORecordset
        Dim locRSLancamento As DAORecordset
        Dim locParOperacao As Short
        Dim locParAlmox As Short
        Dim locCamposdaTabela As String = ""
        Dim locSQLSelect As String = ""
        Dim locTela As Short
        Dim locValorCustoMedio As Decimal
        Dim locNumLanc As Integer
        Dim locDescricaoLanc As String = ""
        Dim locDataValida As Boolean
        Dim locAlmoxUTF As Short

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Resolves the storeroom used in the deletion pre-check. In future-transfer mode it is the
        ' first Almoxarifado row flagged inTransferencia = -1; otherwise it is the destination
        ' field. Finding no flagged row aborts with a message.
        If optFutura.Value Then
            glbSQL = "SELECT cdAlmoxarifado FROM Almoxarifado WHERE inTransferencia = -1"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, locRS) Then Exit Sub
            If locRS.EOF Then
                supSMsgBox("Erro ao estornar a transferência.", vbExclamation)
                Screen6.MousePointer = MousePointerConstants.vbDefault
                locRS.Close()
                Exit Sub
            Else
                locParAlmox = CShort(locRS("cdAlmoxarifado").Value)
            End If
            locRS.Close()
        Else
            locParAlmox = CShort(mskcdAlmoxarifadoDestino.Text)
        End If

        ' Stops when funCarregaTelaDadosEstorno fails for the movement date.
        If Not funCarregaTelaDadosEstorno(mskdtMovimento.Text) Then Exit Sub


        ' locDataValida becomes True when the movement lies in an earlier year than the reversal
        ' date. That choice sends the accounting loop to the "(Ajuste)" branch instead of the
        ' reversal branches.
        locDataValida = False


        ' Se a data de movimento estiver num exercicio diferente de glbdtestorno
        If Year(mskdtMovimento.Text) < Year(glbDtEstorno) Then
            locDataValida = True
        End If


        ' Checks that the transfer may be deleted, using the storeroom resolved above as the
        ' receiving side.
        If Not funVerificaExclusaoTransferencia(locMaterial, locTranLocalFisico, locParAlmox, CShort(mskcdAlmoxarifado.Text), mskdtMovimento.Text, txtnrDocumento.Text, "da Transferência de Almoxarifado") Then Exit Sub

        ' Recomputes the integration flag for the reversal year, overriding the value set when the
        ' movement date was accepted.
        glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CDate6(glbDtEstorno)))

        Dim locAlmoxOrigemUG, locAlmoxDestinoUG As Short
        Dim locNomeAlmoxOrigemUG, locNomeAlmoxDestinoUG As String

        Dim locSuperiorIgual As Boolean


        locNomeAlmoxOrigemUG = ""
        ' Looks up the UG of each storeroom. Despite its name, locSuperiorIgual is True when the
        ' two UGs differ, and accounting entries are produced only in that case.
        locAlmoxOrigemUG = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locNomeAlmoxOrigemUG)

        locAlmoxDestinoUG = mskcdAlmoxarifadoDestino.Text
        locNomeAlmoxDestinoUG = ""
        locAlmoxDestinoUG = funProcuraUGAlmoxarifado(mskcdAlmoxarifadoDestino.Text, locNomeAlmoxDestinoUG)

        locSuperiorIgual = (Not (locAlmoxOrigemUG = locAlmoxDestinoUG))

        Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' Authorization is checked only after all data checks have passed; a refusal exits without
        ' clearing the form.
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then Exit Sub

        ' From here Trata_Erro handles errors using supVerificaErro. A Tratada result retries the
        ' failing statement with Resume, and a Desabilitada result clears the form.
        On Error GoTo Trata_Erro

        ' Validates the ledger accounts for both storerooms on the reversal date. locDataValida is
        ' passed so the check matches the branch used later.
        If Not funValidaContasLancamentoContabilTransferencia(glfEngrenagemCM, glbDtEstorno, CShort(mskcdAlmoxarifado.Text), CShort(mskcdAlmoxarifadoDestino.Text), txtnrDocumento.Text, locMaterial, True, locDataValida) Then GoTo Fim

        ' locAlmoxUTF is the second storeroom to lock: the future-transfer storeroom in future
        ' mode, otherwise the destination.
        If optFutura.Value Then
            glbSQL = "SELECT cdAlmoxarifado FROM Almoxarifado WHERE inTransferencia = -1"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, locRS) Then Exit Sub
            If locRS.EOF Then
                supSMsgBox("Não existe almoxarifado para Transferência Futura.", vbExclamation)
                locRS.Close()
                Exit Sub
            Else
                locAlmoxUTF = CShort(locRS("cdAlmoxarifado").Value)
            End If
            locRS.Close()
        Else
            locAlmoxUTF = CShort(mskcdAlmoxarifadoDestino.Text)
        End If

        ' The transaction opens before both lock rows are taken. The lock names are
        ' "CTRLMULTIUSUARIO" plus the storeroom code, so reversals touching the same storeroom are
        ' serialized. A failed lock rolls back and exits.
        supBeginTrans()
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxUTF, glbPlataforma) Then
            supRollback()
            Exit Sub
        End If

        ' Starts a fresh entry collection that both loop passes fill and GravaLancamentos writes
        ' once.
        If glfIntegradoCP = True Then
            Call glfEngrenagemCM.InicializaLancamentos()
        End If

        ' 1 - Saída               : Estorna a Movimentação de Saída do almoxarifado de origem (mskcdAlmoxarifado).
        ' 2 - Entrada             : Estorna a Movimentação de Entrada do almoxarifado de destino (mskcdAlmoxarifadoDestino).

        For locTela = 1 To 2

            ' Pass 1 handles operation 5, the outgoing rows of the origin storeroom. Pass 2
            ' handles operation 6, the incoming rows of the destination or future storeroom.
            ' locSQLSelect is reset each pass because it is rebuilt for that side.
            locSQLSelect = ""

            Select Case locTela
                Case 1
                    ' Saida
                    locParOperacao = 5
                    locParAlmox = CShort(mskcdAlmoxarifado.Text)

                Case 2
                    ' Entrada
                    locParOperacao = 6
                    ' Futura ou Normal.
                    If optFutura.Value Then
                        ' If no flagged storeroom is found, locParAlmox keeps the origin code
                        ' assigned in pass 1.
                        glbSQL = "SELECT * FROM Almoxarifado WHERE inTransferencia = -1"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, locRS) Then
                            supRollback()
                            GoTo Fim
                        End If
                        If Not locRS.EOF Then locParAlmox = CShort(locRS("cdAlmoxarifado").Value)
                        locRS.Close()
                    Else
                        locParAlmox = CShort(mskcdAlmoxarifadoDestino.Text)
                    End If
            End Select

            ' Monta string com os campos da tabela de Movimento
            locCamposdaTabela = funRetornaCamposTabela("MOVIMENTO")

            ' SQL para montar a instrução do INSERT

            glbSQL = "INSERT INTO MOVIMENTOESTORNO (" & locCamposdaTabela & ") ("

            ' The SELECT is kept apart from the INSERT so the same row filter can be reused later
            ' to read rows for accounting.
            locSQLSelect = locSQLSelect & " SELECT " & locCamposdaTabela

            ' Monta o restante da clausula FROM
            locSQLSelect = locSQLSelect & " FROM Movimento WHERE cdAlmoxarifado = " & locParAlmox
            locSQLSelect = locSQLSelect & " AND cdOperacao = " & locParOperacao
            ' The document number is wrapped in double quotes, with embedded quotes doubled by
            ' supDuplicaAspas.
            locSQLSelect = locSQLSelect & " AND nrDocumento = """ & supDuplicaAspas(txtnrDocumento.Text) & """"

            ' In future mode, incoming rows in the future storeroom are narrowed to those whose
            ' cdAlmoxarifadoOrigem is this origin storeroom.
            If optFutura.Value And (locParOperacao = 6) Then
                locSQLSelect = locSQLSelect & " AND cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
            End If

            ' Example result for pass 1 with origin 3 and document X: INSERT INTO MOVIMENTOESTORNO
            ' (cols) ( SELECT cols FROM Movimento WHERE cdAlmoxarifado = 3 AND cdOperacao = 5 AND
            ' nrDocumento = "X").
            glbSQL = glbSQL & locSQLSelect & ")"

            ' Mode 4 is used here for action statements and mode 2 for reads that return a
            ' recordset.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                supRollback()
                GoTo Fim
            End If

            ' Preenche a data de estorno e a justificativa de estorno

            glbSQL = "UPDATE MOVIMENTOESTORNO "
            ' Stamps the copied rows with the global justification and the reversal date, using
            ' the same storeroom, operation and document filter as the copy.
            glbSQL = glbSQL & " SET dsJustificativaEstorno = """ & supDuplicaAspas(modCMLIB.glbJustificativaEstorno) & """"
            glbSQL = glbSQL & ", dtEstorno = " & supRetornaDataSQL(glbDtEstorno)

            ' Monta o restante da cláusula WHERE
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & locParAlmox
            glbSQL = glbSQL & " AND cdOperacao = " & locParOperacao
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrDocumento.Text) & """"

            If optFutura.Value And (locParOperacao = 6) Then
                glbSQL = glbSQL & " AND cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
            End If

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
                supRollback()
                GoTo Fim
            End If

            ' Accounting runs only when integration is active and the UGs differ. It reads the
            ' original Movimento rows, which still exist because funExcluiTransferencia runs
            ' later.
            If glfIntegradoCP And locSuperiorIgual Then

                If Not supCreateRecordset(locSQLSelect, 0, glbDatabase, glbDataBaseODBC, 2, glbPlataforma, locRSLancamento) Then
                    supRollback()
                    GoTo Fim
                Else

                    While Not locRSLancamento.EOF

                        ' Cost priority is vlCustoMedioContabilizado if nonzero, then vlCustoMedio
                        ' if nonzero, then vlCustoItem. Example: 0, 12.50 and 10 give 12.50, and
                        ' with qtdeTransferida 4 the entry amount formats as "50.00".
                        locValorCustoMedio = CDec(locRSLancamento("vlCustoItem").Value)

                        If locRSLancamento("vlCustoMedioContabilizado").Value <> 0 Then
                            locValorCustoMedio = CDec(locRSLancamento("vlCustoMedioContabilizado").Value)
                        ElseIf locRSLancamento("vlCustoMedio").Value <> 0 Then
                            locValorCustoMedio = CDec(locRSLancamento("vlCustoMedio").Value)
                        End If

                        ' A null nrLancamentoContabil is passed as 0. A result of 0 selects the
                        ' inventory-adjustment branch below.
                        locNumLanc = glfEngrenagemCM.funProcuraNrLancamentoCP(CInt(If(IsNull(locRSLancamento("nrLancamentoContabil")), 0, locRSLancamento("nrLancamentoContabil").Value)))

                        ' Conforme data valida
                        If locDataValida Then

                            locDescricaoLanc = "Transferência de Almoxarifado (" & _
                                 If(locTela = 1, "Saida", "Entrada") & ") - CM " & _
                                 "(Ajuste)" & vbCrLf & _
                                 "Número da Solicitação de Transferência: " & mskSolicitacao.Text & vbCrLf & _
                                 "Número do Documento: " & txtnrDocumento.Text
                            glfEngrenagemCM.InsereLancamento(locParOperacao,
                              locParAlmox,
                              [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(locRSLancamento("cdMaterial").Value),
                              Format6((locValorCustoMedio * CDec(locRSLancamento("qtdeTransferida").Value)), "0.00", 0, 0),
                              glbDtEstorno,
                              CInt(funProcuraUGAlmoxarifado(locParAlmox, "")),
                              locDescricaoLanc,
                              "0",
                              locRSLancamento("nrLancamento").Value,
                              0,
                              enumTipoExecucao_DLL.AlmoxarifadoContabil,
                              1)
                        Else

                            If locNumLanc <> 0 Then
                                locDescricaoLanc = "Transferência de Almoxarifado (" & _
                                 If(locTela = 1, "Saida", "Entrada") & ") - CM " & _
                                 "(Estorno)" & vbCrLf & _
                                 "Número da Solicitação de Transferência: " & mskSolicitacao.Text & vbCrLf & _
                                 "Número do Documento: " & txtnrDocumento.Text
                                glfEngrenagemCM.InsereLancamento(locParOperacao,
                                 locParAlmox,
                                 [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(locRSLancamento("cdMaterial").Value),
                                 Format6((locValorCustoMedio * CDec(locRSLancamento("qtdeTransferida").Value)), "0.00", 0, 0),
                                 glbDtEstorno,
                                 CInt(funProcuraUGAlmoxarifado(locParAlmox, "")),
                                 locDescricaoLanc,
                                 "0",
                                 locRSLancamento("nrLancamento").Value,
                                 locNumLanc,
                                 enumTipoExecucao_DLL.Normal,
                                 0)
                            Else
                                locDescricaoLanc = "Acerto de Inventário referente a Transferência de Almoxarifado (" & _
                                 If(locTela = 1, "Saida", "Entrada") & ") - CM " & _
                                 "(Estorno)" & vbCrLf & _
                                 "Número da Solicitação de Transferência: " & mskSolicitacao.Text & vbCrLf & _
                                 "Número do Documento: " & txtnrDocumento.Text
                                ' The operation code is shifted by 3, so 5 becomes 8 and 6 becomes
                                ' 9, for the adjustment entry.
                                glfEngrenagemCM.InsereLancamento(locParOperacao + 3,
                                 locParAlmox,
                                 [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(locRSLancamento("cdMaterial").Value),
                                 Format6((locValorCustoMedio * CDec(locRSLancamento("qtdeTransferida").Value)), "0.00", 0, 0),
                                 glbDtEstorno,
                                 CInt(funProcuraUGAlmoxarifado(locParAlmox, "")),
                                 locDescricaoLanc,
                                 "0",
                                 locRSLancamento("nrLancamento").Value,
                                 0,
                                 enumTipoExecucao_DLL.AlmoxarifadoContabil,
                                 0)
                            End If

                        End If

                        ' Passes locMaterial with this row's material and entry number;
                        ' locMaterial(i).nrLancamento is read later by InsereLancamentosAcerto.
                        subPreencheNumeroLancamentoMaterial(locMaterial, locRSLancamento("cdMaterial").Value, locRSLancamento("nrLancamento").Value)

                        locRSLancamento.MoveNext()

                    End While

                    locRSLancamento.Close()

                End If

            End If

        Next locTela

        ' Entries from both passes are written in one call. The engine is disconnected on success
        ' and on failure, and failure shows the engine's message and rolls back.
        If glfIntegradoCP = True And locSuperiorIgual Then
            If Not glfEngrenagemCM.GravaLancamentos("Estorno de Transferência de Almoxarifado", True, glbJustificativaEstorno, glbDtEstorno) Then
                glfEngrenagemCM.Desconectar()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                supRollback()
                GoTo Fim
            Else
                glfEngrenagemCM.Desconectar()
            End If
        End If

        Dim locMaterialRecalc As String

        locMaterialRecalc = ""
        ' Builds "A, B, " and then trims the final two characters, giving "A, B", for
        ' funBloqueioWith on the origin storeroom.
        For locIndice = 1 To UBound6(locMaterial, 1)
            locMaterialRecalc = locMaterialRecalc & locMaterial(locIndice).cdMaterial & ", "
        Next
        locMaterialRecalc = Left(locMaterialRecalc, Len6(locMaterialRecalc) - 2)

        If Not funBloqueioWith(CShort(mskcdAlmoxarifado.Text), locMaterialRecalc, False) Then
            supRollback()
            GoTo Fim
        End If

        ' locParAlmox still holds the value from pass 2, the destination or future storeroom.
        If Not funExcluiTransferencia(locMaterial, locTranLocalFisico, locParAlmox, CShort(mskcdAlmoxarifado.Text), mskdtMovimento.Text, txtnrDocumento.Text) Then
            supRollback()
            GoTo Fim
        End If
        ' These deletes quote the document number with single quotes doubled by Replace, unlike
        ' the double-quoted filters above.
        glbSQL = "DELETE FROM SolicitacaoTransferencia where nrTransfenvio = '" & Replace(txtnrDocumento.Text, "'", "''") & "'"
        glbSQL = glbSQL & " AND cdAlmoxarifadoSolicitado = " & mskcdAlmoxarifado.Text
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
            supRollback()
            GoTo Fim
        End If


        ' Example log text: "EXC MOVIMENTO
        ' SOLICITACAOTRANSFERENCIA-cdAlmoxarifadoSolicitado:3;nrTransfEnvio:X;nrVersao:" followed
        ' by the formatted system version.
        If Not supLogAtualizacao(mdiPrincipal.mnuTransfere, "EXC MOVIMENTO " & _
              "SOLICITACAOTRANSFERENCIA" & _
              "-" & "cdAlmoxarifadoSolicitado" & ":" & Me.mskcdAlmoxarifado.Text & _
              ";" & "nrTransfEnvio" & ":" & Me.txtnrDocumento.Text & _
              ";" & "nrVersao" & ":" & clsVersaoSistema.CompletaFormatada) Then
            supRollback()
            GoTo Fim
        End If


        ' The future-envio delete runs in both modes, but it is logged only in future mode.
        glbSQL = "DELETE FROM TransferenciaFuturaEnvio WHERE nrTransfEnvio = '" & Replace(txtnrDocumento.Text, "'", "''") & "'"
        glbSQL = glbSQL & " AND cdAlmoxarifadoOrigem = " & mskcdAlmoxarifado.Text
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, 4, glbPlataforma) Then
            supRollback()
            GoTo Fim
        Else
            If optFutura.Value Then
                If Not supLogAtualizacao(mdiPrincipal.mnuTransfere, "EXC MOVIMENTO " & _
                      "TRANSFERENCIAFUTURAENVIO" & _
                      "-" & "cdAlmoxarifadoOrigem" & ":" & Me.mskcdAlmoxarifado.Text & _
                      ";" & "nrTransfEnvio" & ":" & Me.txtnrDocumento.Text & _
                      ";" & "nrVersao" & ":" & clsVersaoSistema.CompletaFormatada) Then
                    supRollback()
                    GoTo Fim
                End If
            End If
        End If



        ' A second collection is started for the adjustment entries generated during
        ' recalculation.
        If glfIntegradoCP Then
            'Inicializa coleção
            Call glfEngrenagemCM.InicializaLancamentos()
        End If
        ' The progress bar counts materials, and the loop stops at the first blank material code.
        ' Each material is recalculated from the movement date in the origin storeroom first, then
        ' in locParAlmox. Any failure rolls back, hides the window and shows locMensagem when it
        ' is not empty.
        With subCriaJanelaProgresso()

            .ValorMaximo = UBound6(locMaterial, 1)
            .MostraJanela()

            For locIndice = 1 To UBound6(locMaterial, 1)
                If locMaterial(locIndice).cdMaterial = "" Then Exit For
                ' Recalcula almoxarifado de origem
                If Not funRecalculaMovimento(CShort(mskcdAlmoxarifado.Text), locMaterial(locIndice).cdMaterial, CDate6(mskdtMovimento.Text), locMensagem, glfIntegradoCP, "Estorno Transferência Saida") Then
                    supRollback()
                    .EscondeJanela()
                    If locMensagem <> "" Then
                        supSMsgBox(locMensagem, vbExclamation)
                        GoTo Fim
                    Else
                        GoTo Fim
                    End If
                End If

                ' Recalcula almoxarifado de destino
                If Not funRecalculaMovimento(locParAlmox, locMaterial(locIndice).cdMaterial, CDate6(mskdtMovimento.Text), locMensagem, glfIntegradoCP, "Estorno Transferência Entrada") Then
                    supRollback()
                    .EscondeJanela()
                    If locMensagem <> "" Then
                        supSMsgBox(locMensagem, vbExclamation)
                        GoTo Fim
                    Else
                        GoTo Fim
                    End If
                End If

                If glfIntegradoCP Then
                    glfEngrenagemCM.InsereLancamentosAcerto(locMaterial(locIndice).cdMaterial, locMaterial(locIndice).nrLancamento)
                End If
                .Valor = locIndice
            Next locIndice

            .EscondeJanela()
            If glfIntegradoCP Then
                ' Adjustment entries are written with the movement date before the only commit
                ' point.
                glfEngrenagemCM.GravaLancamentosAcerto(CDate6(mskdtMovimento.Text), "")
            End If
            supCommitTrans()
        End With


' Reached after success and after failures past authorization; it clears the form.
Fim:
        DoEvents6()
        supLimpaForm(Me.Form)
        Exit Sub

' Handler active after the authorization check; only Desabilitada clears the form.
Trata_Erro:

        Select Case supVerificaErro(Err)
            Case MSGError.Desabilitada
                DoEvents6()
                supLimpaForm(Me.Form)
                Exit Sub

            Case MSGError.Tratada
                Resume

            Case Else
                Exit Sub

        End Select

' Reached only through the earlier handler; it shows the translated error and leaves the form
' unchanged.
Erro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
    End Sub

End Class
