' Posts one movement from the PP database into the CP accounting tables, but only when the
' integration parameters select integration type 2. It reads the PP integration settings, opens
' the CP database for the movement's year and checks its version. It then loads the event and its
' entry lines, found from the digits of the event code. In one transaction it can write Movimento
' rows and monthly account balances for each entry line (only in update mode 1), raise the version
' counter in both parameter tables, and add the amount to the running totals in
' MovimentoIntegracaoPP and MovimentoIntegracaoPPCP. State passes through module globals: glbSQL
' holds each statement, and each query result is read from glbSnapShot, cloned into a module
' recordset and then closed.
Imports SULibrary
Imports VBLibrary
Imports [AS].Comum
Imports VisualBasic6_Support

Partial Module modCPLIBINT

    Function funIntPatrimonioGartaTor(pardtMovimento As Date, parIdMovimento As Short, parcdEvento As Integer, ByRef parVlMovimento As Decimal) As Short
        ' Errors in the setup reads go to TrataErro, and from the event code on to VerificaErro.
        On Error GoTo TrataErro

        ' A failure returns 0 (False). The "not a type 2 integration" exits return -1, and the
        ' normal end returns True, which becomes -1 when converted to Short. So a caller sees -1
        ' both on success and when the integration does not apply.
        funIntPatrimonioGartaTor = False

        Dim intEvento As Short
        Dim intEventoCancelamento As Short
        Dim intAtualiza As Short
        Dim intAtualizaCP As Short
        Dim nrContaDebito As Integer
        Dim nrContaCredito As Integer

        ' Next free nrSequencia for Movimento rows. It is read once, increased by one for each row
        ' inserted, and written back after the loop.
        Dim numIntegracao As Integer
        Dim rdsSaldoContaContabil As DAORecordset
        Dim rdsSaldoContaContabilCredito As DAORecordset

        ' Integration type read from the first ParametrosIntegracaoPPCP row. Only the value 2 lets
        ' the function continue.
        Dim IdIntegracao As Short

        '-------------------------------------------------------------------------
        ' VERIFICA SE É CONTABILIZAÇÃO CETIL (2)
        '-------------------------------------------------------------------------

        glbSQL = "SELECT idIntegracao FROM ParametrosIntegracaoPPCP"

        ' supCreateRecordset leaves its result in the shared glbSnapShot. Each query here clones
        ' that result into its own recordset and closes glbSnapShot before the next query reuses
        ' it.
        If Not supCreateRecordset(glbSQL, 0, glbDataBasePP, glbDataBaseODBCPP, TipoRecordset.dbOpenDynaset, glbPlataformaPP) Then Exit Function

        snpParametrosIntegracao = glbSnapShot.Clone

        glbSnapShot.Close()

        ' An empty parameter table is treated like a different integration type: the function
        ' returns -1 and shows no message.
        If Not snpParametrosIntegracao.EOF Then
            IdIntegracao = snpParametrosIntegracao("idIntegracao").Value
        Else
            funIntPatrimonioGartaTor = -1
            snpParametrosIntegracao.Close()
            Exit Function
        End If

        snpParametrosIntegracao.Close()

        ' For example, idIntegracao 1 returns -1 at this point, before any database is opened or
        ' anything is written.
        If IdIntegracao <> 2 Then
            funIntPatrimonioGartaTor = -1
            Exit Function
        End If

        ' These two queries only probe that cdUnidadeGestora can be selected from both integration
        ' tables. Their results are closed at once. If either query fails, the user is told to
        ' initialise the database with a UG and the function returns 0.
        glbSQL = "SELECT cdUnidadeGestora FROM ParametrosIntegracaoPPCP"

        If Not supCreateRecordset(glbSQL, 128, glbDataBasePP, glbDataBaseODBCPP, TipoRecordset.dbOpenDynaset, glbPlataformaPP) Then
            supSMsgBox("Inicialização da Base de Dados com UG não realizada. Favor realizar esta operação nos Parâmetros da Contabilidade.", vbInformation)
            Exit Function
        Else
            glbSnapShot.Close()
        End If

        glbSQL = "SELECT cdUnidadeGestora FROM MovimentoIntegracaoPPCP"

        If Not supCreateRecordset(glbSQL, 128, glbDataBasePP, glbDataBaseODBCPP, TipoRecordset.dbOpenDynaset, glbPlataformaPP) Then
            supSMsgBox("Inicialização da Base de Dados com UG não realizada. Favor realizar esta operação nos Parâmetros da Contabilidade.", vbInformation)
            Exit Function
        Else
            glbSnapShot.Close()
        End If

        '-------------------------------------------------------------------------
        ' Verifica o caminho de geracao da integração
        '-------------------------------------------------------------------------

        Dim TipoAtualizacao As Short
        Dim UnidadeGestora As Short

        'Apenas para evitar alerta de erro
        TipoAtualizacao = 0
        UnidadeGestora = 0

        ' The full parameter row supplies the output path, the update mode and the management unit
        ' (UG). The UG is later part of every lookup and update key.
        glbSQL = "SELECT * FROM ParametrosIntegracaoPPCP"

        If Not supCreateRecordset(glbSQL, 0, glbDataBasePP, glbDataBaseODBCPP, TipoRecordset.dbOpenDynaset, glbPlataformaPP) Then Exit Function
        snpParametrosIntegracao = glbSnapShot.Clone
        glbSnapShot.Close()

        ' If the table is empty here, TipoAtualizacao and UnidadeGestora stay 0. Mode 0 writes no
        ' Movimento rows, and the keys below then use UG 0.
        If Not snpParametrosIntegracao.EOF Then
            ' Incluido o caminho para o arquivo
            locCaminho = If(IsNull(snpParametrosIntegracao("dsCaminho")), " ", snpParametrosIntegracao("dsCaminho").Value)

            TipoAtualizacao = snpParametrosIntegracao("idFormaAtualizacao").Value
            UnidadeGestora = snpParametrosIntegracao("cdUnidadeGestora").Value
        End If
        snpParametrosIntegracao.Close()

        ' Prepara o Banco de Dados para realizar a operação
        On Error Resume Next
        If Not funAbreBancoDadosCP("PPcetil", CShort(Year(pardtMovimento))) Then
            Exit Function
        End If

        Dim rdsParametros As DAORecordset

        ' The CP Parametros row carries the schema version. It must exist and must be at least
        ' 5010401 before any integration write is allowed.
        glbSQL = "SELECT nrVersao FROM Parametros "

        If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.dbOpenDynaset, locPlataformaCP) Then
            ' Both branches leave with result 0. The "closing failed" message is shown only when
            ' funFechaBanco reports failure.
            If funFechaBanco(True, True) Then
                Exit Function
            End If

            supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), vbInformation)
            Exit Function
        End If

        rdsParametros = glbSnapShot.Clone

        glbSnapShot.Close()

        ' A missing Parametros row also blocks the integration. The recordset is closed before the
        ' database is closed.
        If rdsParametros.EOF Then
            rdsParametros.Close()

            If funFechaBanco(True, True) Then
                Exit Function
            End If

            supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), vbInformation)
            Exit Function
        End If

        ' A version of 5010400 or lower closes the database and shows the blocked-version message.
        ' 5010401 or higher continues.
        If rdsParametros("nrVersao").Value < 5010401 Then
            rdsParametros.Close()

            If Not funFechaBanco(True, True) Then
                supSMsgBox(String.Format("Erro no fechamento do banco {0}", "GOVBR CP"), vbInformation)
            End If

            supSMsgBox(String.Format("Integração com o {0} bloqueada para esta versão. Liberado somente para versão 5010401 ou superior do {1}.", "GOVBR CP", "GOVBR CP"), vbInformation)
            Exit Function
        End If

        rdsParametros.Close()

        On Error GoTo VerificaErro
        ' The event code is read as text: characters 1–2 give the event group and characters 4–6
        ' the event within it, and character 3 is skipped. For 120345 the group is 12 and the
        ' event is 345. A code with fewer than four digits leaves an empty string here, and
        ' converting it to Short raises an error that goes to VerificaErro.
        intEvento = Mid(Trim(VB6Methods.Str6(parcdEvento)), 1, 2)
        intEventoCancelamento = 0
        intAtualizaCP = Mid(Trim(VB6Methods.Str6(parcdEvento)), 4, 3)
        ' An entry type of 2 marks a reversal (cancellation flag 5). It selects the alternate
        ' movement and history codes and flips the sign of the balance updates below. Every other
        ' value is treated as a normal entry.
        If parIdMovimento = 2 Then
            intEventoCancelamento = 5
        End If

        nrContaDebito = 0
        nrContaCredito = 0

        ' The event must exist in group intEvento with class 0. Its cdHistoricoPadrao is read
        ' later for each Movimento row.
        glbSQL = "SELECT * FROM Evento "
        glbSQL = glbSQL & "WHERE cdGrupoEvento = " & intEvento & " "
        glbSQL = glbSQL & "AND idClasseEvento = 0 "
        glbSQL = glbSQL & "AND cdEvento = " & intAtualizaCP

        If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.dbOpenDynaset, locPlataformaCP) Then
            If funFechaBanco(True, True) Then
                Exit Function
            End If

            Exit Function
        End If

        snpEvento = glbSnapShot.Clone
        glbSnapShot.Close()

        ' Testa antes de avançar
        If snpEvento.EOF Then
            snpEvento.Close()

            ' The database is closed first. The "event not registered" message appears only if
            ' that close succeeds, and either way the function returns 0.
            If Not funFechaBanco(True, True) Then
                Exit Function
            End If

            supSMsgBox("Evento não cadastrado!", vbInformation)
            Exit Function
        End If

        '-------------------------------------------------------------------------
        ' Carrega os Lançamentos na Tabela LancamentoEvento
        ' para verificação das digitações e "DE/PARA" das contas
        '-------------------------------------------------------------------------

        glbSQL = "SELECT * FROM LancamentoEvento "
        ' Entry lines are filtered by the same group, class and event, and also by the UG. An
        ' event with no lines for this UG stops the integration before the transaction opens.
        glbSQL = glbSQL & "WHERE cdGrupoEvento = " & intEvento & " "
        glbSQL = glbSQL & "AND idClasseEvento = 0 "
        glbSQL = glbSQL & "AND cdEvento = " & intAtualizaCP & " "
        glbSQL = glbSQL & "AND cdUnidadeGestora = " & UnidadeGestora

        If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.dbOpenDynaset, locPlataformaCP) Then
            snpEvento.Close()
            If funFechaBanco(True, True) Then
                Exit Function
            End If

            Exit Function
        End If

        snpLancamentoEvento = glbSnapShot.Clone
        glbSnapShot.Close()

        ' Testa antes de avançar
        If snpLancamentoEvento.EOF Then
            snpEvento.Close()
            snpLancamentoEvento.Close()

            If Not funFechaBanco(True, True) Then
                Exit Function
            End If

            supSMsgBox("Lançamentos do Evento não cadastrado!", vbInformation)
            Exit Function
        End If

        ' The transaction begins only after every read check has passed. From here on, each
        ' failure branch calls supRollback before closing the database.
        supBeginTrans()


        '--------------------------------------------------------------------
        'Integração do PP com o CP
        '--------------------------------------------------------------------

        'Insere Transferencia
        If TipoAtualizacao = 1 Then

            'Verifica se o Numero do Movimento tem que ser tratado na mão ou é contador automático
            intAtualiza = 1

            glbSQL = "SELECT * FROM ParametrosNumeracao"

            ' ParametrosNumeracao is read from the movement database. Its first row holds the next
            ' free Movimento sequence number, and the function stops if the table is empty.
            If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenDynaset, locPlataformaCP) Then
                snpEvento.Close()
                snpLancamentoEvento.Close()
                supRollback()
                If funFechaBanco(True, True) Then
                    Exit Function
                End If
                Exit Function
            End If

            snpParametrosNumeracao = glbSnapShot.Clone
            glbSnapShot.Close()

            If snpParametrosNumeracao.EOF Then
                snpEvento.Close()
                snpLancamentoEvento.Close()
                snpParametrosNumeracao.Close()

                supRollback()

                If funFechaBanco(True, True) Then
                    Exit Function
                End If

                Exit Function
            End If

            ' Example: nrMovimentoDisponivel 100, with two entry lines that each have both sides
            ' enabled. Rows get sequences 100, 101, 102 and 103, and 104 is written back after the
            ' loop.
            numIntegracao = snpParametrosNumeracao("nrMovimentoDisponivel").Value

            snpParametrosNumeracao.Close()

            ' Each LancamentoEvento row produces up to two Movimento rows, debit then credit, plus
            ' the matching SaldoContaContabil change for each side.
            While Not snpLancamentoEvento.EOF

                'Salva na variável as contas de débito e crédito
                nrContaDebito = If(snpLancamentoEvento("idContaDebito").Value = 1, snpLancamentoEvento("cdContaDebito").Value, 0)
                nrContaCredito = If(snpLancamentoEvento("idContaCredito").Value = 1, snpLancamentoEvento("cdContaCredito").Value, 0)

                '-------------------------------------------------------------------------
                ' PROCESSA A CONTA DÉBITO
                '-------------------------------------------------------------------------

                If nrContaDebito > 0 Then

                    'Insere Lançamento

                    glbSQL = "INSERT INTO Movimento (cdUnidadeGestora, DtMovimento, nrSequencia, cdContaContabil, "
                    glbSQL = glbSQL & "cdDespesa, cdReceita, cdUnidadeFinanceira, cdDespesaSecundaria, "
                    glbSQL = glbSQL & "cdObjetoDespesa, dtAnoEmissao, nrEmpenho, idEmpenho, "
                    glbSQL = glbSQL & "nrSequenciaSubempenho, cdFornecedor, cdContrapartida, "
                    glbSQL = glbSQL & "cdTipoMovimento, vlMovimento, cdHistoricoPadrao, "
                    glbSQL = glbSQL & "nrComplHistorico, idBcteFinanceiro, dtMesEmissaoEmpenho, "
                    glbSQL = glbSQL & "idDocumentoPagto, nrDocumentoPagto, IdMovConciliado, "
                    glbSQL = glbSQL & "DtDiaConciliacao, DtMesConciliacao, nrArtigoCaixa, "
                    glbSQL = glbSQL & "vlReservado, idFundamentoLegal, nrFundamentoLegal, "
                    glbSQL = glbSQL & "cdEmenta, inCorrecao, cdBanco, cdAgencia, cdContaCorrente, "
                    glbSQL = glbSQL & "nrNotaReservaSaldo, cdCentroCusto, dtDocumento, cdGrupoEvento, "
                    glbSQL = glbSQL & "idClasseEvento, cdEvento, cdUsuario, nrSequenciaSistema, cdHistoricoSistema) "
                    glbSQL = glbSQL & "VALUES ("

                    glbSQL = glbSQL & UnidadeGestora        'cdUnidadeGestora
                    glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy", 0, 0) & "#"      'DtMovimento
                    ' The sequence number is taken before the counter advances, so the debit and
                    ' credit rows of the same line get consecutive numbers.
                    glbSQL = glbSQL & ", " & numIntegracao              'nrSequencia
                    numIntegracao = numIntegracao + 1
                    glbSQL = glbSQL & ", " & nrContaDebito              'cdContaContabil
                    glbSQL = glbSQL & ", " & 0                          'cdDespesa
                    glbSQL = glbSQL & ", " & 0                          'cdReceita
                    glbSQL = glbSQL & ", " & 0                          'cdUnidadeFinanceira
                    glbSQL = glbSQL & ", " & 0                          'cdDespesaSecundaria
                    glbSQL = glbSQL & ", " & 0                          'cdObjetoDespesa
                    ' Text values are wrapped in double quotes after supDuplicaAspas, which is
                    ' applied even to these fixed literals.
                    glbSQL = glbSQL & ", """ & supDuplicaAspas("000000") & """"    'dtAnoEmissao\Mês Empenho
                    glbSQL = glbSQL & ", " & 0                          'nrEmpenho
                    glbSQL = glbSQL & ", " & 0                          'idEmpenho
                    glbSQL = glbSQL & ", " & 0                          'nrSequenciaSubempenho
                    glbSQL = glbSQL & ", " & 0                          'cdFornecedor
                    glbSQL = glbSQL & ", " & nrContaCredito             'cdContrapartida
                    ' Debit rows use movement type 464 for a normal entry and 466 for a reversal.
                    ' Credit rows use 465 and 467.
                    glbSQL = glbSQL & ", " & If(intEventoCancelamento = 0, 464, 466)  'cdTipoMovimento
                    ' The Movimento row always stores the amount as passed in. Only the balance
                    ' updates below use the negated value for a reversal.
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(parVlMovimento) 'vlMovimento
                    ' The event's own standard history code wins when it is greater than 0.
                    ' Otherwise the movement type code (464 or 466) is used as the history code
                    ' too.
                    glbSQL = glbSQL & ", " & If(snpEvento("cdHistoricoPadrao").Value > 0, snpEvento("cdHistoricoPadrao").Value, If(intEventoCancelamento = 0, 464, 466))   'cdHistoricoPadrao
                    glbSQL = glbSQL & ", " & 0                          'nrComplHistorico
                    glbSQL = glbSQL & ", """ & supDuplicaAspas("N") & """"  'idBcteFinanceiro
                    glbSQL = glbSQL & ", " & 0                          'dtMesEmissaoEmpenho
                    glbSQL = glbSQL & ", " & 0                          'idDocumentoPagto
                    glbSQL = glbSQL & ", " & 0                          'nrDocumentoPagto
                    glbSQL = glbSQL & ", """ & supDuplicaAspas("N") & """"  'IdMovConciliado
                    glbSQL = glbSQL & ", " & 0                          'DtDiaConciliacao
                    glbSQL = glbSQL & ", " & 0                          ' DtMesConciliacao
                    glbSQL = glbSQL & ", " & 0                          ' nrArtigoCaixa
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0) ' vlReservado
                    glbSQL = glbSQL & ", " & 0                          ' idFundamentoLegal
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"  ' nrFundamentoLegal
                    glbSQL = glbSQL & ", " & 0                          ' cdEmenta
                    glbSQL = glbSQL & ", " & 0                          ' inCorrecao
                    glbSQL = glbSQL & ", " & 0                          ' cdBanco
                    ' Values line up with the column list by position, not by their labels. This
                    ' one fills cdAgencia, and the next four fill cdContaCorrente,
                    ' nrNotaReservaSaldo, cdCentroCusto and dtDocumento (the Null).
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"  ' cdContaCorrente
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"  ' nrNotaReservaSaldo
                    glbSQL = glbSQL & ", " & 0                          ' cdCentroCusto
                    glbSQL = glbSQL & ", " & 0                          ' dtDocumento
                    glbSQL = glbSQL & ", Null"                          ' idClasseEvento
                    ' These three zeros fill cdGrupoEvento, idClasseEvento and cdEvento, followed
                    ' by the user, a zero nrSequenciaSistema and the system history code.
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & glbCdUsuario               ' cdUsuario
                    glbSQL = glbSQL & ", 0 "   ' nrSequenciaSistema
                    glbSQL = glbSQL & ", " & If(intEventoCancelamento = 0, 464, 466)  ' cdHistoricoSistema
                    glbSQL = glbSQL & ")"

                    ' Action statements go through the same helper as queries. A false result
                    ' rolls back the whole transaction, including rows already inserted for
                    ' earlier entry lines.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenSnapshot, locPlataformaCP) Then
                        snpEmpenho.Close()
                        snpValoresEmpenho.Close()

                        supRollback()

                        If funFechaBanco(True, True) Then
                            Exit Function
                        End If

                        Exit Function
                    End If

                    '-- Saldo Contabil

                    glbSQL = "SELECT * FROM SaldoContaContabil WHERE cdContaContabil = " & nrContaDebito & " And dtMesMovimento = " & Month(pardtMovimento) & " "
                    ' The balance row is keyed by account, month number (1–12 from the movement
                    ' date) and UG. The year is not part of the key.
                    glbSQL = glbSQL & "AND cdUnidadeGestora = " & UnidadeGestora

                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenDynaset, locPlataformaCP) Then
                        snpEmpenho.Close()
                        snpValoresEmpenho.Close()

                        supRollback()

                        If funFechaBanco(True, True) Then
                            Exit Function
                        End If

                        Exit Function
                    End If
                    rdsSaldoContaContabil = glbSnapShot.Clone
                    glbSnapShot.Close()

                    ' For a reversal the amount is negated just for the balance update. For
                    ' example, 150.00 is added to vlDebito as -150.00.
                    parVlMovimento = If(intEventoCancelamento = 5, parVlMovimento * -1, parVlMovimento)

                    ' With no balance row for that month, one is created with the amount as debit
                    ' and 0 as credit. Otherwise the amount is added to the existing vlDebito.
                    If rdsSaldoContaContabil.EOF Then
                        glbSQL = "INSERT INTO SaldoContaContabil ("
                        glbSQL = glbSQL & "cdUnidadeGestora, "
                        glbSQL = glbSQL & "cdContaContabil, "
                        glbSQL = glbSQL & "dtMesMovimento, "
                        glbSQL = glbSQL & "vlDebito, "
                        glbSQL = glbSQL & "vlCredito) "
                        glbSQL = glbSQL & "VALUES ("

                        glbSQL = glbSQL & UnidadeGestora             'cdUnidadeGestora
                        glbSQL = glbSQL & ", " & nrContaDebito               'cdContaContabil
                        glbSQL = glbSQL & ", " & Month(pardtMovimento)      'dtMesMovimento
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(parVlMovimento)      'vlDebito
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0)      'vlCredito
                        glbSQL = glbSQL & ")"
                    Else
                        glbSQL = "UPDATE SaldoContaContabil SET vlDebito = vlDebito + " & supConverteNumeroFormatoAmericano(parVlMovimento)
                        glbSQL = glbSQL & " WHERE cdContaContabil = " & nrContaDebito & " And dtMesMovimento = " & Month(pardtMovimento) & " "
                        glbSQL = glbSQL & "AND cdUnidadeGestora = " & UnidadeGestora
                    End If

                    ' The lookup only decided between INSERT and UPDATE. It is closed before the
                    ' chosen statement runs.
                    rdsSaldoContaContabil.Close()

                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenSnapshot, locPlataformaCP) Then
                        snpEmpenho.Close()
                        snpValoresEmpenho.Close()

                        supRollback()

                        If funFechaBanco(True, True) Then
                            Exit Function
                        End If

                        Exit Function
                    End If
                    ' This second negation restores the caller's value. parVlMovimento is ByRef,
                    ' so the credit side and the tracking tables below see the original positive
                    ' amount.
                    parVlMovimento = If(intEventoCancelamento = 5, parVlMovimento * -1, parVlMovimento)

                End If

                '-------------------------------------------------------------------------
                ' PROCESSA A CONTA CRÉDITO
                '-------------------------------------------------------------------------

                If nrContaCredito > 0 Then

                    ' The credit side mirrors the debit side, but it uses the credit account, the
                    ' 465/467 codes and the vlCredito balance.
                    glbSQL = "INSERT INTO Movimento (cdUnidadeGestora, DtMovimento, nrSequencia, cdContaContabil, "
                    glbSQL = glbSQL & "cdDespesa, cdReceita, cdUnidadeFinanceira, cdDespesaSecundaria, "
                    glbSQL = glbSQL & "cdObjetoDespesa, dtAnoEmissao, nrEmpenho, idEmpenho, "
                    glbSQL = glbSQL & "nrSequenciaSubempenho, cdFornecedor, cdContrapartida, "
                    glbSQL = glbSQL & "cdTipoMovimento, vlMovimento, cdHistoricoPadrao, "
                    glbSQL = glbSQL & "nrComplHistorico, idBcteFinanceiro, dtMesEmissaoEmpenho, "
                    glbSQL = glbSQL & "idDocumentoPagto, nrDocumentoPagto, IdMovConciliado, "
                    glbSQL = glbSQL & "DtDiaConciliacao, DtMesConciliacao, nrArtigoCaixa, "
                    glbSQL = glbSQL & "vlReservado, idFundamentoLegal, nrFundamentoLegal, "
                    glbSQL = glbSQL & "cdEmenta, inCorrecao, cdBanco, cdAgencia, cdContaCorrente, "
                    glbSQL = glbSQL & "nrNotaReservaSaldo, cdCentroCusto, dtDocumento, cdGrupoEvento, "
                    glbSQL = glbSQL & "idClasseEvento, cdEvento, cdUsuario, nrSequenciaSistema, cdHistoricoSistema) "
                    glbSQL = glbSQL & "VALUES ("

                    glbSQL = glbSQL & UnidadeGestora        'cdUnidadeGestora
                    glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy", 0, 0) & "#"      'DtMovimento
                    glbSQL = glbSQL & ", " & numIntegracao              'nrSequencia
                    numIntegracao = numIntegracao + 1
                    glbSQL = glbSQL & ", " & nrContaCredito             'cdContaContabil
                    glbSQL = glbSQL & ", " & 0                          'cdDespesa
                    glbSQL = glbSQL & ", " & 0                          'cdReceita
                    glbSQL = glbSQL & ", " & 0                          'cdUnidadeFinanceira
                    glbSQL = glbSQL & ", " & 0                          'cdDespesaSecundaria
                    glbSQL = glbSQL & ", " & 0                          'cdObjetoDespesa
                    glbSQL = glbSQL & ", """ & supDuplicaAspas("000000") & """"  'dtAnoEmissao\Mês Empenho
                    glbSQL = glbSQL & ", " & 0                          'nrEmpenho
                    glbSQL = glbSQL & ", " & 0                          'idEmpenho
                    glbSQL = glbSQL & ", " & 0                          'nrSequenciaSubempenho
                    glbSQL = glbSQL & ", " & 0                          'cdFornecedor
                    glbSQL = glbSQL & ", " & nrContaDebito              'cdContrapartida
                    glbSQL = glbSQL & ", " & If(intEventoCancelamento = 0, 465, 467)  'cdTipoMovimento
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(parVlMovimento)    'vlMovimento
                    glbSQL = glbSQL & ", " & If(snpEvento("cdHistoricoPadrao").Value > 0, snpEvento("cdHistoricoPadrao").Value, If(intEventoCancelamento = 0, 465, 467))   'cdHistoricoPadrao
                    glbSQL = glbSQL & ", " & 0                          'nrComplHistorico
                    glbSQL = glbSQL & ", """ & supDuplicaAspas("N") & """"  'idBcteFinanceiro
                    glbSQL = glbSQL & ", " & 0                          'dtMesEmissaoEmpenho
                    glbSQL = glbSQL & ", " & 0                          'idDocumentoPagto
                    glbSQL = glbSQL & ", " & 0                          'nrDocumentoPagto
                    glbSQL = glbSQL & ", """ & supDuplicaAspas("N") & """"  'IdMovConciliado
                    glbSQL = glbSQL & ", " & 0                          'DtDiaConciliacao
                    glbSQL = glbSQL & ", " & 0                          ' DtMesConciliacao
                    glbSQL = glbSQL & ", " & 0                          ' nrArtigoCaixa
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0) ' vlReservado
                    glbSQL = glbSQL & ", " & 0                          ' idFundamentoLegal
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"  ' nrFundamentoLegal
                    glbSQL = glbSQL & ", " & 0                          ' cdEmenta
                    glbSQL = glbSQL & ", " & 0                          ' inCorrecao
                    glbSQL = glbSQL & ", " & 0                          ' cdBanco
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"  ' cdContaCorrente
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"  ' nrNotaReservaSaldo
                    glbSQL = glbSQL & ", " & 0                          ' cdCentroCusto
                    glbSQL = glbSQL & ", " & 0                          ' dtDocumento
                    glbSQL = glbSQL & ", Null"                          ' idClasseEvento
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & 0
                    glbSQL = glbSQL & ", " & glbCdUsuario               ' cdUsuario
                    glbSQL = glbSQL & ", 0 "   ' nrSequenciaSistema
                    glbSQL = glbSQL & ", " & If(intEventoCancelamento = 0, 465, 467)  ' cdHistoricoSistema
                    glbSQL = glbSQL & ")"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenSnapshot, locPlataformaCP) Then
                        snpEmpenho.Close()
                        snpValoresEmpenho.Close()

                        supRollback()

                        If funFechaBanco(True, True) Then
                            Exit Function
                        End If

                        Exit Function
                    End If

                    '-- Saldo Contabil

                    glbSQL = "SELECT * FROM SaldoContaContabil WHERE cdContaContabil = " & nrContaCredito & " And dtMesMovimento = " & Month(pardtMovimento) & " "
                    glbSQL = glbSQL & "AND cdUnidadeGestora = " & UnidadeGestora

                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenDynaset, locPlataformaCP) Then
                        supRollback()

                        snpEmpenho.Close()
                        snpValoresEmpenho.Close()

                        If funFechaBanco(True, True) Then
                            Exit Function
                        End If

                        Exit Function
                    End If
                    rdsSaldoContaContabilCredito = glbSnapShot.Clone
                    glbSnapShot.Close()

                    parVlMovimento = If(intEventoCancelamento = 5, parVlMovimento * -1, parVlMovimento)

                    ' The INSERT lists vlCredito before vlDebito, so the amount lands in the
                    ' credit column and 0 in the debit column.
                    If rdsSaldoContaContabilCredito.EOF Then
                        glbSQL = "INSERT INTO SaldoContaContabil ("
                        glbSQL = glbSQL & "cdUnidadeGestora, "
                        glbSQL = glbSQL & "cdContaContabil, "
                        glbSQL = glbSQL & "dtMesMovimento, "
                        glbSQL = glbSQL & "vlCredito, "
                        glbSQL = glbSQL & "vlDebito) "
                        glbSQL = glbSQL & "VALUES ("

                        glbSQL = glbSQL & UnidadeGestora             'cdUnidadeGestora
                        glbSQL = glbSQL & ", " & nrContaCredito               'cdContaContabil
                        glbSQL = glbSQL & ", " & Month(pardtMovimento)      'dtMesMovimento
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(parVlMovimento)      'vlCredito
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0)      'vlDebito
                        glbSQL = glbSQL & ")"
                    Else
                        ' Adds the (possibly negated) amount to the credit total of the existing
                        ' month row, using the same account, month and UG key as the lookup.
                        glbSQL = "UPDATE SaldoContaContabil SET vlCredito = vlCredito + " & supConverteNumeroFormatoAmericano(parVlMovimento)
                        glbSQL = glbSQL & " WHERE cdContaContabil = " & nrContaCredito & " And dtMesMovimento = " & Month(pardtMovimento) & " "
                        glbSQL = glbSQL & "AND cdUnidadeGestora = " & UnidadeGestora
                    End If

                    rdsSaldoContaContabilCredito.Close()

                    If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenSnapshot, locPlataformaCP) Then
                        supRollback()

                        snpEmpenho.Close()
                        snpValoresEmpenho.Close()

                        If funFechaBanco(True, True) Then
                            Exit Function
                        End If

                        Exit Function
                    End If
                    ' Restores the sign again, so every loop pass starts with the caller's
                    ' original amount.
                    parVlMovimento = If(intEventoCancelamento = 5, parVlMovimento * -1, parVlMovimento)

                End If

                ' The next entry line continues with the sequence counter where this one stopped.
                snpLancamentoEvento.MoveNext()
            End While

            'Atualiza a Numeração

            glbSQL = "UPDATE ParametrosNumeracao SET nrMovimentoDisponivel = " & numIntegracao

            ' Writes the advanced counter back without a WHERE clause, so every
            ' ParametrosNumeracao row receives it. This happens inside the transaction, so a later
            ' failure rolls it back too.
            If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenSnapshot, locPlataformaCP) Then
                supRollback()

                snpEmpenho.Close()
                snpValoresEmpenho.Close()

                If funFechaBanco(True, True) Then
                    Exit Function
                End If

                Exit Function
            End If
        End If

        ' intAtualiza is 1 only in mode 1. Modes above 1, and mode 0 (where it keeps the Short
        ' default), both record 0 in the tracking tables.
        If TipoAtualizacao > 1 Then
            intAtualiza = 0
        End If

        '----------------------------------------------------------------
        ' Atualiza Versão na ParametrosIntegracaoPPCP/PP
        '----------------------------------------------------------------
        glbSQL = "UPDATE ParametrosIntegracaoPPCP SET nrVersao = nrVersao + 1 "
        ' Both integration parameter tables, one in the PP database and one in the CP database,
        ' get their version raised by one for this UG on every successful post.
        glbSQL = glbSQL & "WHERE cdUnidadeGestora = " & UnidadeGestora

        If Not supCreateRecordset(glbSQL, 0, glbDataBasePP, glbDataBaseODBCPP, TipoRecordset.dbOpenSnapshot, glbPlataformaPP) Then
            supRollback()

            snpEmpenho.Close()
            snpValoresEmpenho.Close()

            If funFechaBanco(True, True) Then
                Exit Function
            End If

            Exit Function
        End If

        glbSQL = "UPDATE ParametrosIntegracaoPP SET nrVersao = nrVersao + 1 "
        glbSQL = glbSQL & "WHERE cdUnidadeGestora = " & UnidadeGestora

        If Not supCreateRecordset(glbSQL, 0, glbDatabaseCP, glbDataBaseCPODBC, TipoRecordset.dbOpenSnapshot, locPlataformaCP) Then
            supRollback()

            snpEmpenho.Close()
            snpValoresEmpenho.Close()

            If funFechaBanco(True, True) Then
                Exit Function
            End If

            Exit Function
        End If

        ' The tracking row in the CP side is keyed by update flag, movement date, full event code,
        ' entry type and UG.
        glbSQL = "SELECT * FROM MovimentoIntegracaoPP WHERE idAtualizacao = " & intAtualiza & " "
        glbSQL = glbSQL & "AND dtMovimento = #" & VB6Methods.Format6(pardtMovimento, "MM/DD/YYYY", 0, 0) & "# "
        glbSQL = glbSQL & "AND cdEventoCompleto = " & parcdEvento & " "
        glbSQL = glbSQL & "AND idTipoLancamento = " & parIdMovimento & " "
        glbSQL = glbSQL & "AND cdUnidadeGestora = " & UnidadeGestora

        If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenDynaset, locPlataformaCP) Then
            supRollback()

            snpEmpenho.Close()
            snpValoresEmpenho.Close()

            If funFechaBanco(True, True) Then
                Exit Function
            End If

            Exit Function
        End If

        snpMovimentoIntegracaoCP = glbSnapShot.Clone
        glbSnapShot.Close()

        'Inserir um novo
        If snpMovimentoIntegracaoCP.EOF Then
            glbSQL = "INSERT INTO MovimentoIntegracaoPP (cdUnidadeGestora, idAtualizacao, "
            glbSQL = glbSQL & " dtAnoEmpenho, nrEmpenho, "
            glbSQL = glbSQL & "cdEventoCompleto, IdTipoLancamento, "
            glbSQL = glbSQL & "DtMovimento, vlMovimento) "
            glbSQL = glbSQL & "VALUES ("

            glbSQL = glbSQL & UnidadeGestora                  'cdUnidadeGestora
            glbSQL = glbSQL & ", " & intAtualiza                'idAtualizacao
            glbSQL = glbSQL & ", 0"                             'dtAnoEmpenho
            ' The empenho fields are fixed at year 0 and number "000000", because this path posts
            ' movements without an empenho.
            glbSQL = glbSQL & ", '" & "000000" & "'"            'nrEmpenho
            glbSQL = glbSQL & ", " & parcdEvento                'cdEventoCompleto
            glbSQL = glbSQL & ", " & parIdMovimento                'IdTipoLancamento
            glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy", 0, 0) & "#"      'DtMovimento
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(parVlMovimento)     'vlMovimento
            glbSQL = glbSQL & ")"

        Else
            'Atualizar os saldos do registro existente
            glbSQL = "UPDATE MovimentoIntegracaoPP SET "

            ' The lookup filtered on idTipoLancamento = parIdMovimento, so a found row has this
            ' entry type and the amount is added. For example, 100.00 stored plus 30.00 gives
            ' 130.00.
            If snpMovimentoIntegracaoCP("idTipoLancamento").Value = parIdMovimento Then
                glbSQL = glbSQL & "vlMovimento = vlMovimento + " & supConverteNumeroFormatoAmericano(parVlMovimento)
            Else
                ' When the stored type differs, the amounts are netted. For example, 100 stored
                ' against 30 leaves 70. If the stored value is not larger, say 20 against 30, the
                ' value becomes 10 and the row takes the new entry type.
                If snpMovimentoIntegracaoCP("VlMovimento").Value > parVlMovimento Then
                    glbSQL = glbSQL & "vlMovimento = vlMovimento - " & supConverteNumeroFormatoAmericano(parVlMovimento)
                Else
                    glbSQL = glbSQL & "vlMovimento = " & supConverteNumeroFormatoAmericano(parVlMovimento - snpMovimentoIntegracaoCP("VlMovimento").Value)
                    glbSQL = glbSQL & ", idTipoLancamento = " & parIdMovimento
                End If
            End If

            ' The UPDATE uses the same five-field key as the lookup, so it changes only the
            ' matching row or rows.
            glbSQL = glbSQL & " WHERE idAtualizacao = " & intAtualiza & " "
            glbSQL = glbSQL & "AND dtMovimento = #" & VB6Methods.Format6(pardtMovimento, "MM/DD/YYYY", 0, 0) & "# "
            glbSQL = glbSQL & "AND cdEventoCompleto = " & parcdEvento & " "
            glbSQL = glbSQL & "AND idTipoLancamento = " & parIdMovimento & " "
            glbSQL = glbSQL & "AND cdUnidadeGestora = " & UnidadeGestora

        End If
        snpMovimentoIntegracaoCP.Close()

        ' Runs the INSERT or UPDATE built above. A failure rolls back every Movimento, balance and
        ' version change made in this call.
        If Not supCreateRecordset(glbSQL, 0, glbDatabaseMvto, glbDatabaseMvtoODBC, TipoRecordset.dbOpenSnapshot, locPlataformaCP) Then
            supRollback()

            snpEmpenho.Close()
            snpValoresEmpenho.Close()

            If funFechaBanco(True, True) Then
                Exit Function
            End If

            Exit Function
        End If

        '-------------------------------------------------------------------------
        ' Inclusão da atualização da Tabela MovimentoIntegracaoPPCP
        '-------------------------------------------------------------------------

        glbSQL = "SELECT * FROM MovimentoIntegracaoPPCP WHERE idAtualizacao = " & intAtualiza & " "
        ' The PP database keeps its own copy of the same running total in MovimentoIntegracaoPPCP,
        ' with the same key and the same insert/add/net rules as the CP table.
        glbSQL = glbSQL & "AND dtMovimento = #" & VB6Methods.Format6(pardtMovimento, "MM/DD/YYYY", 0, 0) & "# "
        glbSQL = glbSQL & "AND cdEventoCompleto = " & parcdEvento & " "
        glbSQL = glbSQL & "AND idTipoLancamento = " & parIdMovimento & " "
        glbSQL = glbSQL & "AND cdUnidadeGestora = " & UnidadeGestora

        If Not supCreateRecordset(glbSQL, 0, glbDataBasePP, glbDataBaseODBCPP, TipoRecordset.dbOpenDynaset, glbPlataformaPP) Then
            supRollback()

            snpEmpenho.Close()
            snpValoresEmpenho.Close()

            If funFechaBanco(True, True) Then
                Exit Function
            End If

            Exit Function
        End If

        snpMovimentoIntegracaoPP = glbSnapShot.Clone
        glbSnapShot.Close()

        ' Inserir um novo
        If snpMovimentoIntegracaoPP.EOF Then
            ' Identical to the CP insert, so both tracking tables start a new key with the same
            ' amount.
            glbSQL = "INSERT INTO MovimentoIntegracaoPPCP (cdUnidadeGestora, idAtualizacao, "
            glbSQL = glbSQL & " dtAnoEmpenho, nrEmpenho, "
            glbSQL = glbSQL & "cdEventoCompleto, IdTipoLancamento, DtMovimento, vlMovimento) "
            glbSQL = glbSQL & "VALUES ("

            glbSQL = glbSQL & UnidadeGestora                  'cdUnidadeGestora
            glbSQL = glbSQL & ", " & intAtualiza                'idAtualizacao
            glbSQL = glbSQL & ",0"                              'dtAnoEmpenho
            glbSQL = glbSQL & ", '" & "000000" & "'"            'nrEmpenho
            glbSQL = glbSQL & ", " & parcdEvento                'cdEventoCompleto
            glbSQL = glbSQL & ", " & parIdMovimento                'IdTipoLancamento
            glbSQL = glbSQL & ", #" & VB6Methods.Format6(pardtMovimento, "mm/dd/yyyy", 0, 0) & "#"   'DtMovimento
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(parVlMovimento)   'VlMovimento
            glbSQL = glbSQL & ")"

        Else
            'Atualizar os saldos do registro existente
            glbSQL = "UPDATE MovimentoIntegracaoPPCP SET "

            If snpMovimentoIntegracaoPP("idTipoLancamento").Value = parIdMovimento Then
                glbSQL = glbSQL & "vlMovimento = vlMovimento + " & supConverteNumeroFormatoAmericano(parVlMovimento)
            Else
                If snpMovimentoIntegracaoPP("VlMovimento").Value > parVlMovimento Then
                    glbSQL = glbSQL & "vlMovimento = vlMovimento - " & supConverteNumeroFormatoAmericano(parVlMovimento)
                Else
                    glbSQL = glbSQL & "vlMovimento = " & supConverteNumeroFormatoAmericano(parVlMovimento - snpMovimentoIntegracaoPP("VlMovimento").Value)
                    glbSQL = glbSQL & ", idTipoLancamento = " & parIdMovimento
                End If
            End If

            glbSQL = glbSQL & " WHERE idAtualizacao = " & intAtualiza & " "
            glbSQL = glbSQL & "AND dtMovimento = #" & VB6Methods.Format6(pardtMovimento, "MM/DD/YYYY", 0, 0) & "# "
            glbSQL = glbSQL & "AND cdEventoCompleto = " & parcdEvento & " "
            glbSQL = glbSQL & "AND idTipoLancamento = " & parIdMovimento & " "
            glbSQL = glbSQL & "AND cdUnidadeGestora = " & UnidadeGestora

        End If
        snpMovimentoIntegracaoPP.Close()

        ' This is the last write inside the transaction. Only when it succeeds does the commit
        ' below run.
        If Not supCreateRecordset(glbSQL, 0, glbDataBasePP, glbDataBaseODBCPP, TipoRecordset.dbOpenSnapshot, glbPlataformaPP) Then
            supRollback()

            snpEmpenho.Close()
            snpValoresEmpenho.Close()

            If funFechaBanco(True, True) Then
                Exit Function
            End If

            Exit Function
        End If

        ' The commit is reached only after every statement above has succeeded.
        supCommitTrans()

        ' Errors are ignored during cleanup, because some of these recordsets may already be
        ' closed or never opened. The balance recordsets, for example, are only opened when a
        ' debit or credit side ran in mode 1.
        On Error Resume Next
        snpEvento.Close()
        snpLancamentoEvento.Close()
        rdsSaldoContaContabil.Close()
        rdsSaldoContaContabilCredito.Close()
        snpMovimentoIntegracaoCP.Close()
        snpMovimentoIntegracaoPP.Close()

        ' If the final close fails after the commit, supRollback is still called and the function
        ' returns 0.
        If funFechaBanco(True, True) = False Then
            supRollback()
            Exit Function
        End If

        ' True converts to the Short value -1 as the success result.
        Return True

VerificaErro:
        ' The mouse pointer is reset before any error dialog that supVerificaErro may show.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' supVerificaErro decides the action, and 1 retries the statement that failed. For 2 any
        ' open transaction is rolled back, the database is closed and the function exits. Any
        ' other value reaches the Resume below and the statement is retried.
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada ' 1- Acao de Resume
                Resume
            Case MSGError.Desabilitada ' 2- Acao de Exit Function / Sub
                If glbInTransacao Then
                    supRollback()
                End If
                ' The return value of this close is not checked, and the function returns 0 on
                ' this path.
                funFechaBanco(True, True)
                Exit Function
        End Select

        ' Reached for any other supVerificaErro result. It re-executes the statement that raised
        ' the error.
        Resume
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbInformation)
        Exit Function


    End Function


End Module
