' Reverses a donation entry, meaning the operation-7 movements of one nota, série and fornecedor
' in one almoxarifado, through the cmdEstorno_Click handler of the partial clrDoacao controller.
' Before opening a transaction it validates materials, stock, lot and local-physical balances.
' When glfIntegradoCP is on, it also queues accounting entries in glfEngrenagemCM and has their
' accounts checked. It then checks the "Estorna" permission, opens a transaction and locks the
' almoxarifado and its materials. For each material it undoes lot and local-physical balances,
' copies the rows into MOVIMENTOESTORNO, undoes any immediate application (requisitions, receipts
' and their movements) and deletes the entry rows. Finally it recalculates each material from the
' movement date, writes the queued accounting entries through glfEngrenagemCM and commits; a
' failing step rolls back and leaves through Saida or TrataErroFatal.
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB

Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VBRUN
Imports VBLibrary.VB6Control
Imports VBLibrary
Imports VBLibrary.ADODB
Imports VB = Microsoft.VisualBasic
Imports CM.Comum
Imports [AS].Comum


Partial Public Class clrDoacao
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Expects the form fields (almoxarifado, fornecedor, nota, série, movement date) and the
    ''' arrays locMaterial and locMaterialLocalFisico to describe the nota being reversed; both
    ''' arrays are walked from index 1 to UBound6, so index 0 is never read.
    ''' </summary>
    Private Sub cmdEstorno_Click()

        ' Only errors raised during the material checks below reach MostraErro, which shows the
        ' translated message and ends the click without touching any data.
        On Error GoTo MostraErro

        Dim locExcluiRequisicao As Boolean
        Dim locCamposTabela As String = ""
        Dim locMovimentoCP As Integer
        Dim locValorMovimento As Decimal
        ' One instance serves every lot touched by the routine: each use first calls Inicializa
        ' with almoxarifado, material and lot, then changes sldQuantidade and calls Grava to
        ' persist it.
        Dim locClsMaterialVencimento As New [AS].Comum.clsMaterialVencimento
        Dim locBloqueio As String
        ' snpMovimentoRequisicao keeps the entry row's nrLancamento and nrLancamentoContabil so
        ' the accounting entries can still use them; snpMovimentoAplicacao walks the
        ' immediate-application rows; snpRecibo finds the receipt of a remaining operation-2 row.
        Dim snpMovimentoRequisicao As DAORecordset
        Dim snpMovimentoAplicacao As DAORecordset
        Dim snpRecibo As DAORecordset


        ' Any material rejected by funVerificaMaterial stops the reversal before anything is read
        ' or changed.
        For locIndice = 1 To UBound6(locMaterial)
            If funVerificaMaterial(locMaterial(locIndice).cdMaterial) = False Then Exit Sub
        Next

        ' From here until the handler changes again, a failing statement is skipped and execution
        ' continues; this lets the Close calls run even when these recordsets were never opened,
        ' but it also lets later validation statements fail silently.
        On Error Resume Next
        snpMovimento.Close()
        snpMovimentoVencimento.Close()
        snpMaterialVencimento.Close()

        ' locCdUg is the UG of the almoxarifado and is passed as the UG argument of every
        ' InsereLancamento call below.
        locCdUg = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locMensagem)

        ' funCarregaTelaDadosEstorno receives the movement date; a False result leaves before any
        ' validation query runs.
        If funCarregaTelaDadosEstorno(CDate6(mskdtMovimento.Text)) = False Then Exit Sub

        'Estorno com Data Retroativa
        Dim glbAnoAtualFechado As Boolean = False
        ' A local flag despite its glb prefix: a movement dated 05/11/2023 reversed with
        ' glbDtEstorno in 2024 gives 2023 < 2024, so the reversal is treated as one into an
        ' already closed year and the accounting entries take the closed-year branches.
        If Year(mskdtMovimento.Text) < Year(glbDtEstorno) Then
            glbAnoAtualFechado = True
        End If

        ' Balance checks only run when the entry was not applied immediately; each one looks up
        ' the entry's own launch number so the callee can judge later movements of the same
        ' material against it.
        If chkAplicacaoImediata.Value = Button_Value.vbUnchecked Then
            For locIndice = 1 To UBound6(locMaterial)
                'Verifica se existiram Movimentos Futuros ao da entrada  Doação
                glbSQL = "select nrLancamento"
                glbSQL = glbSQL & " from Movimento "
                glbSQL = glbSQL & " where cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & "   and cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))
                ' Text values are wrapped in double quotes with supDuplicaAspas doubling embedded
                ' quotes; other statements in this routine use single quotes with Replace, so each
                ' statement keeps its own quoting style.
                glbSQL = glbSQL & "   and NrNota = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
                ' An empty série is always compared as a single space, in every query of this
                ' routine, so a nota stored without série still matches.
                glbSQL = glbSQL & "   and nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
                glbSQL = glbSQL & "   and cdMaterial = " & locMaterial(locIndice).cdMaterial
                glbSQL = glbSQL & "   and cdOperacao = 7"
                ' Opened forward-only and read at once; the first row's nrLancamento is the launch
                ' the checks below start from.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpxRef) Then Exit Sub
                ' The phrase "o estorno da Entrada por Doação" is handed to the callee to build
                ' its message, and the material's quantity is the amount that will leave the
                ' balance.
                If funValidaSaldoMaterial_MovimentoEntrada(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, mskdtMovimento.Text, snpxRef("nrLancamento").Value, "o estorno da Entrada por Doação", locMaterial(locIndice).qtdeMaterial) = False Then
                    snpxRef.Close()
                    Exit Sub
                End If
                ' The lot check gets empty lot fields and #12/30/1899#, the zero Date value in
                ' Visual Basic, instead of a real lot and validity date.
                If funValidaSaldoLoteMaterial_MovimentoEntrada(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, mskdtMovimento.Text, snpxRef("nrLancamento").Value, "o estorno da Entrada por Doação", "", #12/30/1899#, "") = False Then
                    snpxRef.Close()
                    Exit Sub
                End If
                snpxRef.Close()
            Next
            ' Entries with cdMaterial 0 are skipped; the others are checked per local physical
            ' code with their own quantity.
            For locIndice = 1 To UBound6(locMaterialLocalFisico)
                If locMaterialLocalFisico(locIndice).cdMaterial <> 0 Then
                    'Verifica se existiram Movimentos Futuros ao da entrada  Doação
                    glbSQL = "select nrLancamento"
                    glbSQL = glbSQL & " from Movimento "
                    glbSQL = glbSQL & " where cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                    glbSQL = glbSQL & "   and cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))
                    glbSQL = glbSQL & "   and NrNota = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
                    glbSQL = glbSQL & "   and nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
                    glbSQL = glbSQL & "   and cdMaterial = " & locMaterialLocalFisico(locIndice).cdMaterial
                    glbSQL = glbSQL & "   and cdOperacao = 7"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpxRef) Then Exit Sub
                    If funConsisteSaldoLocalFisicoMaterial(mskcdAlmoxarifado.Text, locMaterialLocalFisico(locIndice).cdMaterial, locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido, mskdtMovimento.Text, snpxRef("nrLancamento").Value, "o estorno da Entrada por Doação", locMaterialLocalFisico(locIndice).qtdeMaterial) = False Then
                        snpxRef.Close()
                        Exit Sub
                    End If
                    snpxRef.Close()
                End If
            Next

        End If

        ' Whether accounting integration applies is decided by funNBCaspAtivo for the year of
        ' glbDtEstorno, not the year of the movement being reversed.
        glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CDate6(glbDtEstorno)))

        ' ===> Verifica se existe movimentos aplicados no CP (Torna possível o estorno se não existir)
        If glfIntegradoCP = True Then
            ' Clears the queue of glfEngrenagemCM before this validation pass adds entries to it.
            glfEngrenagemCM.InicializaLancamentos()

            ' With the year still open, validation entries are queued only when no operation-7 row
            ' of this nota already carries an nrLancamentoContabil above zero.
            If glbAnoAtualFechado = False Then

                ' Counts entry rows of this nota that already have an accounting launch; the
                ' filter uses nrDocumento, which this routine treats as holding the nota number.
                glbSQL = "SELECT COUNT(*) as QtdMovtos FROM Movimento WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " AND cdOperacao = 7 "
                glbSQL = glbSQL & " AND nrDocumento = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
                glbSQL = glbSQL & " AND nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
                glbSQL = glbSQL & " AND cdfornecedor = " & CStr(CInt(mskcdFornecedor.Text))
                glbSQL = glbSQL & " AND nrlancamentoContabil > 0 "
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimento) Then GoTo TrataErro
                If snpMovimento.EOF = False Then
                    If snpMovimento("qtdMovtos").Value = 0 Then
                        locCdUg = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locMensagem)
                        For locIndice = 1 To UBound6(locMaterial)
                            ' Queues one entry of 0.01 per material, dated with the movement date
                            ' and flagged TipoExecucao_EM_LISTA, so ValidaContasLancamentos below
                            ' can check the accounts of its classification.
                            glfEngrenagemCM.InsereLancamento(9, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, mskdtMovimento.Text, locCdUg, "", "0", -1, 0, TipoExecucao_EM_LISTA, 0)
                            'verifica se o movimento de estorno é anterior
                            If glbDtAnterior And chkAplicacaoImediata.Value = Button_Value.vbUnchecked And funPossuiMovimentosFuturosMaterial(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, mskdtMovimento.Text) Then
                                glfEngrenagemCM.InsereLancamento(16, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, mskdtMovimento.Text, locCdUg, "", "0", -1, 0, TipoExecucao_EM_LISTA, 0) 'Estorno Acerto (Saldo Negativo)
                                glfEngrenagemCM.InsereLancamento(17, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, mskdtMovimento.Text, locCdUg, "", "0", -1, 0, TipoExecucao_EM_LISTA, 0) 'Estorno Acerto (Saldo Positivo)
                            End If
                        Next
                    End If
                End If
            Else

                'GRAVAR UM LANÇAMNETO DIZENDO QUE NAO FOI TRANFERENCIADO PARA O COMPRAS POR ESTORNO 24 o ANO E JA FECHADO
                For locIndice = 1 To UBound6(locMaterial)
                    ' In a closed year the queued entries are dated with glbDtEstorno and take 1
                    ' as their last argument, while open-year entries use the movement date and 0;
                    ' the same pattern holds for every InsereLancamento call in this routine.
                    glfEngrenagemCM.InsereLancamento(18, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, glbDtEstorno, locCdUg, "", "0", -1, 0, TipoExecucao_EM_LISTA, 1)
                Next

            End If
            ' Errors are still being skipped at this point, so closing a recordset that the
            ' closed-year branch never opened does not stop the routine.
            snpMovimento.Close()

            ' Only reversals of immediately applied entries look for application rows (operations
            ' 1 and 2, inAplicacaoImediata true) that already have an accounting launch.
            If glbAplicacao And chkAplicacaoImediata.Value = Button_Value.vbChecked Then

                glbSQL = "SELECT NrLancamentoContabil FROM Movimento WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " AND (cdOperacao = 1 OR cdOperacao = 2)"
                glbSQL = glbSQL & " AND nrDocumento = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
                glbSQL = glbSQL & " AND nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
                glbSQL = glbSQL & " AND cdfornecedor = " & CStr(CInt(mskcdFornecedor.Text))
                glbSQL = glbSQL & " AND inAplicacaoImediata = true"
                glbSQL = glbSQL & " AND NrLancamentoContabil > 0 "
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimento) Then
                    supRollback()
                    GoTo TrataErro
                End If
                ' Entries are queued only when no such row exists; as above, an open year uses the
                ' movement date and a closed year uses glbDtEstorno.
                If snpMovimento.EOF = True Then
                    locCdUg = funProcuraUGAlmoxarifado(mskcdAlmoxarifado.Text, locMensagem)
                    For locIndice = 1 To UBound6(locMaterial)
                        If Not glbAnoAtualFechado Then 'estorno com o ano aberto
                            glfEngrenagemCM.InsereLancamento(8, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, mskdtMovimento.Text, locCdUg, "", "0", -1, 0, TipoExecucao_EM_LISTA, 0)
                        Else 'estorno com o ano já fechado
                            glfEngrenagemCM.InsereLancamento(1, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, 0.01D, glbDtEstorno, locCdUg, "", "0", -1, 0, TipoExecucao_EM_LISTA, 1)
                        End If

                    Next
                End If
            End If

            ' The engine connects for the year of glbDtEstorno and checks the accounts of all
            ' queued entries; on failure it disconnects, shows MsgRetorno and leaves through Saida
            ' before any transaction exists.
            snpMovimento.Close()
            glfEngrenagemCM.Conectar(Year(CDate(glbDtEstorno)))
            If glfEngrenagemCM.ValidaContasLancamentos() = False Then
                glfEngrenagemCM.Desconectar()
                DoEvents6()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, MB_ICONEXCLAMATION)
                GoTo Saida
            End If
            glfEngrenagemCM.Desconectar()
        End If

        ' The hourglass stays on until sbbButtonBar_Limpa runs at Saida.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Permission is checked only after all validation, and before the transaction opens, so a
        ' denied user leaves with no data changed.
        If supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") = False Then
            Exit Sub
        End If

        ' From here on every runtime error goes to TrataErro, which can retry, skip, or fall into
        ' the fatal rollback.
        On Error GoTo TrataErro

        ' Every change below belongs to this transaction; each failure path calls supRollback
        ' before Saida, and only the end of the routine commits.
        supBeginTrans()

        'Bloqueio da Tabela de Multi-Usuario
        If supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) = False Then
            supRollback()
            Exit Sub
        End If


        'Bloqueia  o With -- inicio
        locBloqueio = ""
        ' Builds a comma list of every material code being reversed, for funBloqueioWith.
        For locIndice = 1 To UBound6(locMaterial)
            locBloqueio = locBloqueio & locMaterial(locIndice).cdMaterial & ", "
        Next
        ' Strips the trailing ", ": codes 15 and 42 give "15, 42, " and then "15, 42".
        locBloqueio = Left(locBloqueio, Len6(locBloqueio) - 2)
        ' A failed material lock goes straight to TrataErroFatal, which rolls back and clears the
        ' form.
        If funBloqueioWith(mskcdAlmoxarifado.Text, locBloqueio, False) = False Then GoTo TrataErroFatal
        'Bloqueia  o With -- fim

        'Exclusão do Movimento Estorno
        glbSQL = "DELETE FROM NotaFiscal "
        glbSQL = glbSQL & " WHERE NrNota = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
        glbSQL = glbSQL & " AND nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
        glbSQL = glbSQL & " AND cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
            supRollback()
            GoTo Saida
        End If

        glbSQL = "DELETE FROM ItemNota WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
        glbSQL = glbSQL & " AND cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))
        glbSQL = glbSQL & " AND nrNota = '" & msknrNota.Text.Replace("'", "''") & "'"
        glbSQL = glbSQL & " AND nrSerie = '" & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text).Replace("'", "''") & "'"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
            supRollback()
            GoTo Saida
        End If
        ' Each material is reversed fully (balances, archive, application, accounting queue, entry
        ' rows) before the next one starts.
        For locIndice = 1 To UBound6(locMaterial)

            'Estorno da Entrada
            glbSQL = "SELECT qtdeComprada, vlPrecoUnitario, nrLancamento, cdMaterial, qtdeEntrada, dtMovimento, nrDocumento, nrNota, NrSerie"
            glbSQL = glbSQL & " FROM Movimento"
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
            glbSQL = glbSQL & " AND cdOperacao = 7 "
            glbSQL = glbSQL & " AND nrDocumento = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
            glbSQL = glbSQL & " AND nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
            glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
            glbSQL = glbSQL & " AND cdfornecedor = " & CStr(CInt(mskcdFornecedor.Text))
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimento) Then
                supRollback()
                GoTo Saida
            End If

            If snpMovimento.EOF = False Then
                snpMovimento.MoveLast()
                snpMovimento.MoveFirst()
            End If

            ' Normally one entry row per material, but every matching row is processed the same
            ' way.
            Do Until snpMovimento.EOF

                'Atualizar no Vencimento o lote e o saldo quan)QT do ao Qt Movimentada no Estorno
                glbSQL = "SELECT cdMaterial, nrLote, dtValidade, qtdeMovimentada"
                glbSQL = glbSQL & " FROM MovimentoVencimento"
                glbSQL = glbSQL & " WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimentoVencimento) Then
                    supRollback()
                    GoTo Saida
                End If
                Do Until snpMovimentoVencimento.EOF
                    ' Inicializa receives the almoxarifado with the material and lot taken from
                    ' the movement row; a False result rolls back.
                    If Not locClsMaterialVencimento.Inicializa(mskcdAlmoxarifado.Text, CInt(snpMovimentoVencimento("cdMaterial").Value), snpMovimentoVencimento("nrLote").Value) Then
                        supRollback()
                        GoTo Saida
                    End If
                    ' A lot whose ID is 0 after Inicializa is left untouched, so only lot records
                    ' that exist have their balance changed.
                    If locClsMaterialVencimento.ID > 0 Then
                        ' Undoes the quantity this entry added to the lot: a lot balance of 100
                        ' with qtdeMovimentada 40 becomes 60.
                        locClsMaterialVencimento.sldQuantidade = locClsMaterialVencimento.sldQuantidade - snpMovimentoVencimento("qtdeMovimentada").Value
                        If Not locClsMaterialVencimento.Grava() Then
                            supRollback()
                            GoTo Saida
                        End If
                    End If
                    snpMovimentoVencimento.MoveNext()
                Loop

                snpMovimentoVencimento.Close()
                ' The lot movement rows are deleted only after the loop above has used them to
                ' adjust the balances.
                glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                    supRollback()
                    GoTo Saida
                End If
                ' Called for the same almoxarifado, material and entry launch once its
                ' MovimentoVencimento rows are gone; a False result rolls back.
                If Not funExcluiMovimentoLoteLocal(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, CInt(snpMovimento("nrLancamento").Value)) Then
                    supRollback()
                    GoTo Saida
                End If

                'Atualiza o Saldo Local Físico
                glbSQL = "SELECT cdMaterial, cdLocalFisicoReduzido, qtdeEntrada, vlCusto"
                glbSQL = glbSQL & " FROM MovimentoLocalFisico"
                glbSQL = glbSQL & " WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimentoLocalFisico) Then
                    supRollback()
                    GoTo Saida
                End If
                Do Until snpMovimentoLocalFisico.EOF

                    glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpSaldoLocalFisico) Then
                        supRollback()
                        GoTo Saida
                    End If

                    ' A local-physical row without a balance row is treated as inconsistent data:
                    ' the transaction is rolled back and the reversal stops with a message.
                    If snpSaldoLocalFisico.EOF = True Then
                        supRollback()
                        supSMsgBox("Erro de Leitura da tabela de Saldo Local Físico!", MB_ICONSTOP)
                        GoTo Saida
                    End If

                    'Calculos dos Novos Saldos Para Saldo Local Físico
                    locsldQuantidade = CDec(0)
                    locSldValor = CDec(0)
                    ' The new quantity is formatted with the material quantity mask, and the value
                    ' is that quantity times the movement's vlCusto rounded to two decimals: a
                    ' balance of 50 minus qtdeEntrada 20 at vlCusto 3.25 gives 30 and 97.50.
                    locsldQuantidade = CDec(Format6(snpSaldoLocalFisico("sldQuantidade").Value - snpMovimentoLocalFisico("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara))
                    locSldValor = CDec(Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00"))

                    'Atualização do Saldo Local Físico
                    glbSQL = "UPDATE SaldoLocalFisico SET "
                    ' Numbers pass through supConverteNumeroFormatoAmericano so the SQL literal is
                    ' in the number format the statement needs, whatever the user's regional
                    ' format.
                    glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                    glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00"))
                    glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                        supRollback()
                        GoTo Saida
                    End If

                    snpSaldoLocalFisico.Close()
                    snpMovimentoLocalFisico.MoveNext()
                Loop

                snpMovimentoLocalFisico.Close()
                ' As with the lot rows, the local-physical movement rows are deleted only after
                ' every balance they touched was updated.
                glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                    supRollback()
                    GoTo Saida
                End If
                ' ===> Gravação do Log de Atualização
                If Not supLogAtualizacao(mdiPrincipal.mnuDoacao, "EXC MOVIMENTO DOAÇÃO" &
                                         "-cdAlmoxarifado:" & mskcdAlmoxarifado.Text &
                                         ";cdMaterial:" & snpMovimento("cdMaterial").Value &
                                         ";QtdeOperacao:" & snpMovimento("qtdeEntrada").Value &
                                         ";dtMovimento:" & snpMovimento("dtMovimento").Value &
                                         ";nrLancamento:" & snpMovimento("nrLancamento").Value &
                                         ";nrDocumento:" & snpMovimento("nrDocumento").Value &
                                         ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada &
                                         ";Integrado-CP:" & If(glfIntegradoCP, "SIM", "NAO")) Then
                    ' A failed log write also rolls back, so a reversal that cannot be logged is
                    ' never kept.
                    supRollback()
                    GoTo Saida
                End If

                ' ===> Gravação do Movimento Estorno
                locCamposTabela = funRetornaCamposTabela("MOVIMENTO")
                glbSQL = "INSERT INTO MOVIMENTOESTORNO (" & locCamposTabela & ") ("
                glbSQL = glbSQL & " SELECT " & locCamposTabela
                glbSQL = glbSQL & " FROM MOVIMENTO"
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " AND (cdOperacao = 1 OR cdOperacao = 2 OR cdOperacao = 7)"
                glbSQL = glbSQL & " AND nrNota = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
                glbSQL = glbSQL & " AND nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
                glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                glbSQL = glbSQL & " AND cdfornecedor = " & CStr(CInt(mskcdFornecedor.Text)) & ")"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                    supRollback()
                    GoTo Saida
                End If
                ' Only archived rows with no dtEstorno yet get the justification and glbDtEstorno,
                ' so rows archived by an earlier reversal keep their own stamp.
                glbSQL = "UPDATE MOVIMENTOESTORNO SET dsJustificativaEstorno = " & ChrW(34) & supDuplicaAspas(glbJustificativaEstorno) & ChrW(34)
                glbSQL = glbSQL & " , dtEstorno = " & supRetornaDataSQL(glbDtEstorno)
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " AND (cdOperacao = 1 OR cdOperacao = 2 OR cdOperacao = 7)"
                glbSQL = glbSQL & " AND nrNota = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
                glbSQL = glbSQL & " AND nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
                glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                glbSQL = glbSQL & " AND dtEstorno IS NULL"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                    supRollback()
                    GoTo Saida
                End If

                ' The entry row's launch numbers are read now because the row itself is deleted
                ' once the material's loop ends, while the accounting block below still needs
                ' them.
                glbSQL = "SELECT nrLancamento, nrLancamentoContabil FROM MOVIMENTO"
                glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                glbSQL = glbSQL & " AND cdOperacao = 7 "
                glbSQL = glbSQL & "  AND cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))
                glbSQL = glbSQL & " AND nrDocumento = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
                glbSQL = glbSQL & " AND nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
                glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimentoRequisicao) Then
                    supRollback()
                    GoTo Saida
                End If

                ' ==========> testa se está aplicando no CP
                If glbAplicacao = True Then
                    glbSQL = "SELECT nrLancamento, cdOperacao, qtdeSaida, nrDocumento, qtdeEntrada, qtdeSaida, nrLancamentoContabil FROM Movimento WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                    glbSQL = glbSQL & " AND (cdOperacao = 1 OR cdOperacao = 2)"
                    ' Nota and série are taken from the entry row as stored, not from the form, so
                    ' the match does not depend on how the form text is padded.
                    glbSQL = glbSQL & " AND nrNota = " & "'" & Convert.ToString(snpMovimento("nrnota").Value).Replace("'", "''") & "'"
                    glbSQL = glbSQL & " AND nrSerie = " & "'" & Convert.ToString(snpMovimento("nrSerie").Value).Replace("'", "''") & "'"
                    glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                    glbSQL = glbSQL & " AND cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))
                    glbSQL = glbSQL & " AND inAplicacaoImediata = true"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimentoAplicacao) Then
                        supRollback()
                        GoTo Saida
                    End If
                    Do Until snpMovimentoAplicacao.EOF
                        ' An operation-2 row's qtdeSaida is removed from qtdeFornecida of the
                        ' operation-1 row with the same material and nrDocumento: 10 supplied with
                        ' 4 reversed leaves 6.
                        If snpMovimentoAplicacao("cdOperacao").Value = 2 Then
                            glbSQL = "UPDATE Movimento SET qtdeFornecida = qtdeFornecida - " & supConverteNumeroFormatoAmericano(snpMovimentoAplicacao("qtdeSaida"))
                            glbSQL = glbSQL & " WHERE cdOperacao = 1"
                            glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                            glbSQL = glbSQL & " AND nrDocumento= " & "'" & Convert.ToString(snpMovimentoAplicacao("nrDocumento").Value).Replace("'", "''") & "'"
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                                supRollback()
                                GoTo Saida
                            End If
                        End If
                        locExcluiRequisicao = True

                        If locExcluiRequisicao = True Then
                            ' The requisition is matched by the application row's nrDocumento and
                            ' must have inAplicacao 'I'.
                            glbSQL = "DELETE FROM Requisicao WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                            glbSQL = glbSQL & " AND nrRequisicao = """ & supDuplicaAspas(Convert.ToString(snpMovimentoAplicacao("nrDocumento").Value)) & """"
                            glbSQL = glbSQL & " AND inAplicacao = 'I'"
                        Else
                            glbSQL = "UPDATE Requisicao SET "
                            glbSQL = glbSQL & " inAplicacao = " & ChrW(34) & supDuplicaAspas("E") & ChrW(34)
                            glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                            glbSQL = glbSQL & " AND nrRequisicao = """ & supDuplicaAspas(Convert.ToString(snpMovimentoAplicacao("nrDocumento").Value)) & """"
                        End If

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                            supRollback()
                            GoTo Saida
                        End If
                        ' The launch number is kept before the movement row is deleted, because
                        ' the lot, local-physical and accounting steps below still need it.
                        locnrLancamento = snpMovimentoAplicacao("nrLancamento").Value

                        glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))

                        If locExcluiRequisicao = False Then
                            glbSQL = glbSQL & " AND cdOperacao = 2"
                        Else
                            glbSQL = glbSQL & " AND (cdOperacao = 1 OR cdOperacao = 2)"
                        End If

                        ' Again nota and série come from the entry row, so the delete hits the
                        ' same rows the application query returned.
                        glbSQL = glbSQL & " AND nrNota = " & "'" & Convert.ToString(snpMovimento("nrnota").Value).Replace("'", "''") & "'"
                        glbSQL = glbSQL & " AND nrSerie = " & "'" & Convert.ToString(snpMovimento("nrSerie").Value).Replace("'", "''") & "'"
                        glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                        glbSQL = glbSQL & " AND cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))
                        glbSQL = glbSQL & " AND inAplicacaoImediata = true"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                            supRollback()
                            GoTo Saida
                        End If

                        ' Lot rows of the application launch are read before deletion so each lot
                        ' gets its quantity back.
                        glbSQL = "SELECT nrLote, dtValidade, sldQuantidade, qtdeMovimentada"
                        glbSQL = glbSQL & " FROM MovimentoVencimento"
                        glbSQL = glbSQL & " WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                        glbSQL = glbSQL & " AND nrLancamento = " & CStr(locnrLancamento)
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimentoVencimento) Then
                            supRollback()
                            GoTo Saida
                        End If
                        Do Until snpMovimentoVencimento.EOF
                            'Atualizar no Vencimento o lote e o saldo quantidade menos qt a Qt Movimentada
                            If Not locClsMaterialVencimento.Inicializa(mskcdAlmoxarifado.Text, CInt(locMaterial(locIndice).cdMaterial), snpMovimentoVencimento("nrLote").Value) Then
                                supRollback()
                                GoTo Saida
                            End If
                            locClsMaterialVencimento.dtValidade = snpMovimentoVencimento("dtValidade").Value
                            ' The application had taken stock out of the lot, so reversing it adds
                            ' back: a lot balance of 5 with qtdeMovimentada 3 becomes 8;
                            ' dtValidade is also copied from the movement row.
                            locClsMaterialVencimento.sldQuantidade = locClsMaterialVencimento.sldQuantidade + CDec(snpMovimentoVencimento("qtdeMovimentada").Value)
                            If Not locClsMaterialVencimento.Grava() Then
                                supRollback()
                                GoTo Saida
                            End If
                            snpMovimentoVencimento.MoveNext()
                        Loop
                        snpMovimentoVencimento.Close()
                        glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                        glbSQL = glbSQL & " AND nrLancamento = " & CStr(locnrLancamento)
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                            supRollback()
                            GoTo Saida
                        End If

                        ' Same clean-up as for the entry launch, here for the application launch
                        ' kept in locnrLancamento.
                        If Not funExcluiMovimentoLoteLocal(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, CInt(locnrLancamento)) Then
                            supRollback()
                            GoTo Saida
                        End If

                        glbSQL = "SELECT cdMaterial, cdLocalFisicoReduzido, qtdeEntrada, vlCusto"
                        glbSQL = glbSQL & " FROM MovimentoLocalFisico"
                        glbSQL = glbSQL & " WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                        glbSQL = glbSQL & " AND nrLancamento = " & CStr(locnrLancamento)
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimentoLocalFisico) Then
                            supRollback()
                            GoTo Saida
                        End If
                        Do Until snpMovimentoLocalFisico.EOF

                            glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                            glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpSaldoLocalFisico) Then
                                supRollback()
                                GoTo Saida
                            End If

                            ' When no balance row exists for the material and local code, one is
                            ' inserted with qtdeEntrada as its quantity; otherwise qtdeEntrada is
                            ' added: 10 plus 4 at vlCusto 2.50 gives 14 and 35.00.
                            If snpSaldoLocalFisico.EOF = True Then

                                'Calculos dos Novos Saldos Para Saldo Local Físico
                                locsldQuantidade = CDec(0)
                                locSldValor = CDec(0)
                                locsldQuantidade = CDec(Format6(snpMovimentoLocalFisico("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara))
                                locSldValor = CDec(Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00"))

                                'Inclusão do Saldo Local Físico
                                glbSQL = "INSERT INTO SaldoLocalFisico ("
                                glbSQL = glbSQL & "cdMaterial, "
                                glbSQL = glbSQL & "cdAlmoxarifado, "
                                glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                                glbSQL = glbSQL & "sldQuantidade, "
                                glbSQL = glbSQL & "sldValor) "
                                glbSQL = glbSQL & "VALUES ("
                                glbSQL = glbSQL & snpMovimentoLocalFisico("cdMaterial").Value
                                glbSQL = glbSQL & ", " & CStr(CInt(mskcdAlmoxarifado.Text))
                                glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00"))
                                glbSQL = glbSQL & ")"

                            Else
                                'Calculos dos Novos Saldos Para Saldo Local Físico
                                locsldQuantidade = CDec(0)
                                locSldValor = CDec(0)
                                locsldQuantidade = CDec(Format6(snpSaldoLocalFisico("sldQuantidade").Value + snpMovimentoLocalFisico("qtdeEntrada").Value, glbMascaraQtdeMaterial.Mascara))
                                locSldValor = CDec(Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00"))

                                'Atualização do Saldo Local Físico
                                glbSQL = "UPDATE SaldoLocalFisico SET "
                                glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara))
                                glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00"))
                                glbSQL = glbSQL & " WHERE "
                                glbSQL = glbSQL & " cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                                glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                                glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                            End If
                            ' Runs whichever statement the branch above built, the INSERT or the
                            ' UPDATE.
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                                supRollback()
                                GoTo Saida
                            End If
                            snpSaldoLocalFisico.Close()
                            snpMovimentoLocalFisico.MoveNext()
                        Loop
                        snpMovimentoLocalFisico.Close()
                        glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                        glbSQL = glbSQL & " AND nrLancamento = " & CStr(locnrLancamento)
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                            supRollback()
                            GoTo Saida
                        End If

                        ' The accounting value is unit price times quantity rounded to two
                        ' decimals, taken from locMaterial rather than the movement row: 4.20 × 3
                        ' gives 12.60.
                        locValorMovimento = CDec(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial), "0.00"))

                        'ao estornar o movimento a favor de o compras é programado para dar entrada quanto existir estorno final só será carregado para integração compras quando a soma 
                        If glfIntegradoCP And (snpMovimentoAplicacao("qtdeEntrada").Value > 0 Or snpMovimentoAplicacao("qtdeSaida").Value > 0) Then

                            ' In a closed year the entry is dated glbDtEstorno, uses
                            ' locnrLancamento and the last argument 1, and the history text is
                            ' marked "(Ajuste)".
                            If glbAnoAtualFechado Then

                                locHistorico = "Requisição de Material - CM (Ajuste)" & vbCr &
                                           "Número da Requisição: " & txtnrRequisicao.Text & vbCr &
                                         "Data da Emissão: " & mskdtEmissao.Text & vbCr &
                                         "Órgão Requisitante: " & mskcdLocalReduzido.Text & vbCr &
                                         "Projeto: " & mskcdProjeto.Text
                                glfEngrenagemCM.InsereLancamento(1, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, locValorMovimento, glbDtEstorno, locCdUg, locHistorico, If(chkAplicacaoImediata.Value <> 0, "1", "0"), CInt(locnrLancamento), 0, TipoExecucao_POR_MOVIMENTO, 1)

                            Else
                                ' Without an nrLancamentoContabil the application row never
                                ' reached the accounting side, so an inventory-adjustment entry is
                                ' queued per movement with no CP launch; otherwise the CP launch
                                ' is looked up and the entry is queued by pairs against it.
                                If IsNull(snpMovimentoAplicacao("nrLancamentoContabil")) Then
                                    locMovimentoCP = 0
                                    locHistorico = "Acerto de Inventário (Acrescentar) referente a:" & vbCr &
                                               "Requisição de Material - CM" & vbCr &
                                               "Número da Requisição: " & txtnrRequisicao.Text & vbCr &
                                             "Data da Emissão: " & mskdtEmissao.Text & vbCr &
                                             "Órgão Requisitante: " & mskcdLocalReduzido.Text & vbCr &
                                             "Projeto: " & mskcdProjeto.Text
                                    glfEngrenagemCM.InsereLancamento(8, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, locValorMovimento, glbDtEstorno, locCdUg, locHistorico, If(chkAplicacaoImediata.Value <> 0, "1", "0"), snpMovimentoAplicacao("nrLancamento").Value, 0, TipoExecucao_POR_MOVIMENTO, 0)
                                Else
                                    locHistorico = "Requisição de Material - CM (Estorno)" & vbCr &
                                       "Número da Requisição: " & txtnrRequisicao.Text & vbCr &
                                     "Data da Emissão: " & mskdtEmissao.Text & vbCr &
                                     "Órgão Requisitante: " & mskcdLocalReduzido.Text & vbCr &
                                     "Projeto: " & mskcdProjeto.Text
                                    ' funProcuraNrLancamentoCP turns the stored
                                    ' nrLancamentoContabil into the CP launch number that is
                                    ' passed with TipoExecucao_POR_PARES.
                                    locMovimentoCP = glfEngrenagemCM.funProcuraNrLancamentoCP(snpMovimentoAplicacao("nrLancamentoContabil").Value)
                                    glfEngrenagemCM.InsereLancamento(1, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, locValorMovimento, glbDtEstorno, locCdUg, locHistorico, If(chkAplicacaoImediata.Value <> 0, "1", "0"), snpMovimentoAplicacao("nrLancamento").Value, locMovimentoCP, TipoExecucao_POR_PARES, 0)
                                End If
                            End If
                        End If
                        ' Passes locMaterial with the material code and this launch number;
                        ' locMaterial(locIndice).nrLancamento is what InsereLancamentosAcerto
                        ' receives after the recalculation.
                        subPreencheNumeroLancamentoMaterial(locMaterial, locMaterial(locIndice).cdMaterial, snpMovimentoAplicacao("nrLancamento").Value)
                        snpMovimentoAplicacao.MoveNext()
                    Loop
                    snpMovimentoAplicacao.Close()

                    'Estorno da Requisição gerado em Aquisição
                    glbSQL = "SELECT nrLancamento, nrDocumento, nrRecibo FROM Movimento WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                    glbSQL = glbSQL & " AND cdOperacao = 2 "
                    glbSQL = glbSQL & " AND cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))
                    glbSQL = glbSQL & " AND nrNota = " & "'" & Convert.ToString(snpMovimento("nrnota").Value).Replace("'", "''") & "'"
                    glbSQL = glbSQL & " AND nrSerie = " & "'" & Convert.ToString(snpMovimento("nrSerie").Value).Replace("'", "''") & "'"
                    glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpRecibo) Then
                        supRollback()
                        GoTo Saida
                    End If
                    ' Only the first returned row is used: its receipt is deleted by requisition
                    ' number (the row's nrDocumento) and receipt number.
                    If snpRecibo.EOF = False Then
                        glbSQL = "DELETE FROM Recibo WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                        glbSQL = glbSQL & " AND nrRequisicao = """ & supDuplicaAspas(Convert.ToString(snpRecibo("nrDocumento").Value)) & """"
                        glbSQL = glbSQL & " AND nrRecibo = " & "'" & Convert.ToString(snpRecibo("nrRecibo").Value).Replace("'", "''") & "'"
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                            supRollback()
                            GoTo Saida
                        End If
                        ' When no receipt row exists, locnrLancamento keeps the value last set in
                        ' the application loop, and the lot clean-up below uses that launch.
                        locnrLancamento = snpRecibo("nrLancamento").Value
                    End If
                    Call snpRecibo.Close()

                    ' Deletes every remaining operation-2 row of the nota and material for this
                    ' fornecedor.
                    glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                    glbSQL = glbSQL & " AND cdOperacao = 2 "
                    glbSQL = glbSQL & " AND cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))
                    glbSQL = glbSQL & " AND nrNota = " & "'" & Convert.ToString(snpMovimento("nrnota").Value).Replace("'", "''") & "'"
                    glbSQL = glbSQL & " AND nrSerie = " & "'" & Convert.ToString(snpMovimento("nrSerie").Value).Replace("'", "''") & "'"
                    glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                        supRollback()
                        GoTo Saida
                    End If

                    glbSQL = "SELECT nrLote, dtValidade, sldQuantidade FROM MovimentoVencimento WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                    glbSQL = glbSQL & " AND nrLancamento = " & CStr(locnrLancamento)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenForwardOnly, glbPlataforma, snpMovimentoVencimento) Then
                        supRollback()
                        GoTo Saida
                    End If
                    Do Until snpMovimentoVencimento.EOF
                        If Not locClsMaterialVencimento.Inicializa(mskcdAlmoxarifado.Text, CInt(locMaterial(locIndice).cdMaterial), snpMovimentoVencimento("nrLote").Value) Then
                            supRollback()
                            GoTo Saida
                        End If
                        If locClsMaterialVencimento.ID > 0 Then
                            ' Here the lot is lowered by the movement row's sldQuantidade, not by
                            ' qtdeMovimentada as in the other lot loops.
                            locClsMaterialVencimento.sldQuantidade = locClsMaterialVencimento.sldQuantidade - snpMovimentoVencimento("sldQuantidade").Value
                            If Not locClsMaterialVencimento.Grava() Then
                                supRollback()
                                GoTo Saida
                            End If
                        End If
                        snpMovimentoVencimento.MoveNext()
                    Loop
                    snpMovimentoVencimento.Close()
                    glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
                    glbSQL = glbSQL & " AND nrLancamento = " & CStr(locnrLancamento)
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                        supRollback()
                        GoTo Saida
                    End If
                    If Not funExcluiMovimentoLoteLocal(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, CInt(locnrLancamento)) Then
                        supRollback()
                        GoTo Saida
                    End If
                End If

                'Gravar o Estorno no Histórico Contábil
                If glfIntegradoCP = True Then

                    ' With integration on, one accounting entry per entry row is queued for the
                    ' donation itself, valued at unit price times quantity as above.
                    If glbAnoAtualFechado Then

                        ' The CFOP part is added only when mskcdCFOP has text: nota 123, série 1
                        ' and no CFOP give "Nota: 123 - Série 1".
                        locHistorico = "Entrada por Doação de Material - CM (Ajuste)" & vbCr &
                     "Nota: " & msknrNota.Text & " - Série " & txtnrSerie.Text & If(String.IsNullOrEmpty(mskcdCFOP.Text), "", " - C.F.O.P: " & mskcdCFOP.Text) & vbCr &
                     "Fornecedor: " & mskcdFornecedor.Text

                        glfEngrenagemCM.InsereLancamento(18, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, CDec(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial), "0.00")), glbDtEstorno, locCdUg, locHistorico, If(chkAplicacaoImediata.Value <> 0, "1", "0"), snpMovimentoRequisicao("nrLancamento").Value, 0, TipoExecucao_POR_MOVIMENTO, 1)

                    Else

                        ' As for application rows, a missing nrLancamentoContabil queues an
                        ' inventory-adjustment entry per movement; an existing one looks up the CP
                        ' launch and queues the entry by pairs against it.
                        If IsNull(snpMovimentoRequisicao("nrLancamentoContabil")) Then
                            locMovimentoCP = 0
                            locHistorico = "Acerto de Inventário (Diminuir) referente a:" & vbCr &
                        "Entrada por Doação de Material - CM" & vbCr &
                        "Nota: " & msknrNota.Text & " - Série " & txtnrSerie.Text & If(String.IsNullOrEmpty(mskcdCFOP.Text), "", " - C.F.O.P: " & mskcdCFOP.Text) & vbCr &
                        "Fornecedor: " & mskcdFornecedor.Text

                            glfEngrenagemCM.InsereLancamento(9, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, CDec(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial), "0.00")), glbDtEstorno, locCdUg, locHistorico, If(chkAplicacaoImediata.Value <> 0, "1", "0"), snpMovimentoRequisicao("nrLancamento").Value, 0, TipoExecucao_POR_MOVIMENTO, 0)
                        Else
                            locHistorico = "Entrada por Doação de Material - CM (Estorno)" & vbCr &
                                           "Nota: " & msknrNota.Text & " - Série " & txtnrSerie.Text & If(String.IsNullOrEmpty(mskcdCFOP.Text), "", " - C.F.O.P: " & mskcdCFOP.Text) & vbCr &
                                "Fornecedor: " & mskcdFornecedor.Text

                            locMovimentoCP = glfEngrenagemCM.funProcuraNrLancamentoCP(snpMovimentoRequisicao("nrLancamentoContabil").Value)
                            glfEngrenagemCM.InsereLancamento(18, mskcdAlmoxarifado.Text, locMaterial(locIndice).cdClassificacao, CDec(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial), "0.00")), glbDtEstorno, locCdUg, locHistorico, If(chkAplicacaoImediata.Value <> 0, "1", "0"), snpMovimentoRequisicao("nrLancamento").Value, locMovimentoCP, TipoExecucao_POR_PARES, 0)
                        End If

                    End If

                    ' Runs after any call made in the application loop for the same material, and
                    ' passes the entry row's launch number.
                    subPreencheNumeroLancamentoMaterial(locMaterial, locMaterial(locIndice).cdMaterial, snpMovimentoRequisicao("nrLancamento").Value)
                End If
                snpMovimentoRequisicao.Close()
                ' Advances to the next entry row of the same material; the archive, application
                ' and accounting steps repeat for it.
                snpMovimento.MoveNext()
            Loop

            'Exclusão do Movimento Entrada da Requisição
            glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & CStr(CInt(mskcdAlmoxarifado.Text))
            glbSQL = glbSQL & " AND cdOperacao = 7 "
            glbSQL = glbSQL & " AND nrDocumento = " & ChrW(34) & supDuplicaAspas(msknrNota.Text) & ChrW(34)
            glbSQL = glbSQL & " AND nrSerie = " & ChrW(34) & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & ChrW(34)
            glbSQL = glbSQL & " AND cdMaterial = " & CStr(CInt(locMaterial(locIndice).cdMaterial))
            glbSQL = glbSQL & " AND cdFornecedor = " & CStr(CInt(mskcdFornecedor.Text))
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, supRecordsetTypeConstants.rsOpenDynamic, glbPlataforma) Then
                supRollback()
                GoTo Saida
            End If

            ' Closed here so the next material can reopen snpMovimento with its own query.
            snpMovimento.Close()
        Next

        ' ===> Rotina de Recálculo
        Dim supProgresso As SULibrary.clsProgresso = subCriaJanelaProgresso()


        ' The progress maximum is the number of materials, and the bar advances by one per
        ' recalculated material.
        supProgresso.ValorMaximo = UBound6(locMaterial)
        supProgresso.MostraJanela()

        For locIndice = 1 To UBound6(locMaterial)

            ' Each material's movements are recalculated from the reversed movement's date onward,
            ' with the integration flag and the text "Entrada por Doação".
            If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, CDate6(mskdtMovimento.FormattedText), locMensagem, glfIntegradoCP, "Entrada por Doação") Then
                supProgresso.EscondeJanela()
                If locMensagem <> "" Then
                    supRollback()
                    supSMsgBox(locMensagem, MB_ICONEXCLAMATION)
                End If
                ' Any recalculation failure ends in TrataErroFatal, which rolls back and clears
                ' the form, even when no message was returned.
                GoTo TrataErroFatal
            End If
            If glfIntegradoCP = True Then
                If chkAplicacaoImediata.Value = Button_Value.vbUnchecked Then
                    ' Adjustment entries are queued only for entries that were not applied
                    ' immediately, using the launch number recorded on locMaterial.
                    glfEngrenagemCM.InsereLancamentosAcerto(locMaterial(locIndice).cdMaterial, locMaterial(locIndice).nrLancamento)
                End If
            End If

            supProgresso.Valor = locIndice

        Next

        supProgresso.EscondeJanela()

        ' ===> Grava os Lancamentos Contábeis
        If glfIntegradoCP Then

            ' The accounting engine connects again for the glbDtEstorno year, this time to write
            ' every entry queued during the reversal.
            glfEngrenagemCM.Conectar(Year(CDate(glbDtEstorno)))

            ' If writing the entries fails, the stock transaction is rolled back too, so stock and
            ' accounting stay in step; the engine's MsgRetorno is shown.
            If glfEngrenagemCM.GravaLancamentos("Entrada por Doação de Material", True, glbJustificativaEstorno, CDate(glbDtEstorno)) = False Then
                supRollback()
                glfEngrenagemCM.Desconectar()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, MB_ICONEXCLAMATION)
                GoTo Saida
            End If

            glfEngrenagemCM.Desconectar()
        End If


        ' Reached only after every delete, update, recalculation and accounting write succeeded.
        supCommitTrans()

' Shared exit for success and for handled failures; the button bar is reset either way.
Saida:

        DoEvents6()
        sbbButtonBar_Limpa()
        Exit Sub

TrataErro:

        ' A result of 1 retries the failing statement and 2 clears the form and continues after
        ' it; any other result falls through to TrataErroFatal.
        Select Case supVerificaErro(Err)

            Case 1
                Resume
            Case 2
                DoEvents6()
                supLimpaForm(MyBase.Form)
                Resume Next

        End Select

TrataErroFatal:

        ' Errors are ignored from here so the rollback and form clean-up always both run.
        On Error Resume Next

        supRollback()
        supLimpaForm(MyBase.Form)

        Exit Sub

MostraErro:

        ' Reached only by errors raised before the checks switched to skipping errors, so there is
        ' nothing to roll back.
        supSMsgBox(supRetornaErroTraduzido(Err, True), MB_ICONSTOP)
    End Sub

End Class
