' Undoes a material delivery identified by the almoxarifado, requisition number and receipt number
' on the form. It first validates the materials and the reversal data. When accounting integration
' is active for the reversal year, it builds test entries through glfEngrenagemCM and checks their
' accounts before opening any transaction. Inside a single transaction it then copies the delivery
' rows to MOVIMENTOESTORNO and queues accounting entries for them. Next it deletes the receipt,
' puts lot and physical-location quantities back, deletes the movement rows, recalculates each
' material, and writes the queued entries before committing. State is shared through the form
' controls, the locMaterial array, glb/glf globals and the snp recordsets, and error handling is
' split across three labels.
Imports CM.Comum.modCMLIB
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrEntregaMaterial
    Inherits SULibrary.SUControlador
#Region "Procedimentos e Funções Privadas"
    '-----------------------------------
    ' Procedimentos e Funções Privadas
    '-----------------------------------
    Private Sub subEstorno()

        ' Errors raised during the first material and form checks come here and only show a
        ' translated message, which is enough because nothing has been written yet.
        On Error GoTo ErrMensagem
        Dim locSQL As String
        Dim locNrLancamento As Integer
        Dim locCampos As String

        Dim locRcdValor As VBLibrary.DAORecordset
        ' One instance is reused for every lot row in the restore loop, and Inicializa is called
        ' on each row before dtValidade and sldQuantidade are set.
        Dim locMaterialVencimento As New [AS].Comum.clsMaterialVencimento

        ' Set when the movement's year is earlier than the reversal year. It switches the
        ' accounting path from reversal entries to adjustment entries of type enCMEntrega whose
        ' last argument is 1.
        Dim locEncargoCorrec As Boolean

        ' Declared as Object because it holds whichever cost column wins, taken straight from the
        ' recordset field.
        Dim locCustoItem As Object

        Dim locUG As Short
        Dim locMateriais As String

        Dim cjpProgresso As SULibrary.clsProgresso

        ' If any single material fails funVerificaMaterial, the whole operation stops before
        ' anything is changed.
        For locIndice = 1 To UBound6(locMaterial, 1)
            If funVerificaMaterial(locMaterial(locIndice).cdMaterial) = False Then Exit Sub
        Next

        ' Loads the reversal data for the movement date, including glbDtEstorno and
        ' glbJustificativaEstorno, which are used throughout. A False result ends quietly.
        If funCarregaTelaDadosEstorno(mskdtMovimento.Text) = False Then Exit Sub

        ' Integration is decided by the year of the reversal date, not the year of the original
        ' movement.
        glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(glbDtEstorno)))

        ' Closes recordsets that an earlier operation may have left open. Resume Next keeps a
        ' recordset that was never opened from raising an error.
        On Error Resume Next
        snpMovimento.Close()
        snpSaldoLocalFisico.Close()
        snpMovimentoVencimento.Close()
        snpMaterialVencimento.Close()
        snpMovimentoLocalFisico.Close()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' Permission check for the "Estorna" action. A refusal exits with no rollback because no
        ' transaction has started yet.
        If supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") = False Then Exit Sub

        ' From here on, errors go to errlow2, where the user can retry, cancel, or fall through to
        ' a rollback.
        On Error GoTo errlow2

        locEncargoCorrec = False
        ' Only the years are compared. A December movement reversed in January of the following
        ' year sets the flag, while two dates months apart within the same year do not.
        If Year(mskdtMovimento.Text) < Year(glbDtEstorno) Then locEncargoCorrec = True

        ' Pre-validation runs before supBeginTrans, so its failure path jumps straight to
        ' ErrLowSemRollback with nothing to undo.
        If glfIntegradoCP Then
            Call glfEngrenagemCM.InicializaLancamentos()

            ' Looks for the original delivery rows by almoxarifado and requisition only; the
            ' receipt number is not part of this filter.
            glbSQL = "SELECT NRLANCAMENTOCONTABIL "
            glbSQL = glbSQL & " FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " AND cdOperacao = 1"
            glbSQL = glbSQL & " AND nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTEQUERY, glbPlataforma, snpMovimento) Then Call supRollback() : GoTo ErrLowSemRollback

            ' Runs when no such row exists or when the years differ. For each material it queues a
            ' test entry of 0.01 so that ValidaContasLancamentos can check the accounts the real
            ' entries will use.
            If snpMovimento.EOF Or locEncargoCorrec Then

                ' The UG is looked up once for all materials here, while the costing loop further
                ' down looks it up again on every row.
                locUG = Global.CM.Comum.modCMUG.funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem)

                For locIndice = 1 To UBound6(locMaterial, 1)
                    ' The entry types mirror the later costing loop: enCMTransferencia with last
                    ' argument 0 in the same year, and enCMEntrega with 1 across years.
                    If locEncargoCorrec = False Then
                        Call glfEngrenagemCM.InsereLancamento(enumCMLancamento.enCMTransferencia, CShort(mskcdAlmoxarifado.Text), [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01D, CDate(glbDtEstorno), CInt(locUG), "", 0, -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.enPrimeiraContabilizacao, 0)
                    Else
                        Call glfEngrenagemCM.InsereLancamento(enumCMLancamento.enCMEntrega, CShort(mskcdAlmoxarifado.Text), [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01D, CDate(glbDtEstorno), CInt(locUG), "", 0, -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.enPrimeiraContabilizacao, 1)
                    End If

                    ' When glbDtAnterior is set and the material has movements after this movement
                    ' date, test entries for enCMTrocaLocal and enCMTrocaUG are added so their
                    ' accounts are checked too.
                    If [AS].Comum.modXLIB.glbDtAnterior And funPossuiMovimentosFuturosMaterial(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CDate(mskdtMovimento.Text)) Then
                        Call glfEngrenagemCM.InsereLancamento(enumCMLancamento.enCMTrocaLocal, CShort(mskcdAlmoxarifado.Text), [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01D, CDate(glbDtEstorno), CInt(locUG), "", 0, -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.enPrimeiraContabilizacao, 0)
                        Call glfEngrenagemCM.InsereLancamento(enumCMLancamento.enCMTrocaUG, CShort(mskcdAlmoxarifado.Text), [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01D, CDate(glbDtEstorno), CInt(locUG), "", 0, -1, 0, Global.CM.Comum.enumTipoExecucao_DLL.enPrimeiraContabilizacao, 0)
                    End If
                Next

                ' Connects for the reversal year before validating. On failure it disconnects and
                ' shows MsgRetorno; there is no transaction to roll back at this point.
                Call glfEngrenagemCM.Conectar(Year(glbDtEstorno))
                If glfEngrenagemCM.ValidaContasLancamentos() = False Then
                    Call glfEngrenagemCM.Desconectar()
                    Call supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                    GoTo ErrLowSemRollback
                End If

            End If

            snpMovimento.Close()
        End If

        ' Everything from here to supCommitTrans is one transaction. Each failure path below calls
        ' supRollback before jumping to ErrLowSemRollback, except the lock failure, which goes to
        ' ErrLow.
        Call supBeginTrans()

        ' Builds the material list for the lock. For example, materials 10 and 25 give "10, 25, ",
        ' and the trailing two characters are then trimmed to leave "10, 25".
        locMateriais = ""
        For locIndice = 1 To UBound6(locMaterial, 1)
            locMateriais = locMateriais & locMaterial(locIndice).cdMaterial & ", "
        Next
        locMateriais = Left(locMateriais, Len6(locMateriais) - 2)

        ' Locks those materials in the almoxarifado. If this fails, ErrLow rolls back and clears
        ' the form.
        If Global.CM.Comum.modRECALC.funBloqueioWith(CShort(mskcdAlmoxarifado.Text), locMateriais, False) = False Then GoTo ErrLow

        '   Recupera os campos da tabela
        locCampos = funRetornaCamposTabela("MOVIMENTO")

        ' locSQL picks the delivery rows by almoxarifado, requisition and receipt. It serves both
        ' as the INSERT source and as the costing query, so both see the same rows before they are
        ' deleted.
        locSQL = ""
        locSQL = locSQL & " SELECT " & locCampos
        locSQL = locSQL & " FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        locSQL = locSQL & " AND cdOperacao = 1"
        locSQL = locSQL & " AND nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
        locSQL = locSQL & " AND nrRecibo = """ & supDuplicaAspas(txtnrRecibo.Text) & """"

        ' Copies the rows using the column list returned for MOVIMENTO, so MOVIMENTOESTORNO has to
        ' accept those same columns.
        glbSQL = "INSERT INTO MOVIMENTOESTORNO (" & locCampos & ") ("
        glbSQL = glbSQL & locSQL & ")"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTE, glbPlataforma) Then Call supRollback() : GoTo ErrLowSemRollback

        '   Atualiza justificativa e dt. estorno
        glbSQL = "UPDATE MOVIMENTOESTORNO "
        ' Stamps the copied rows with the justification and reversal date, matching them on the
        ' same keys that selected them.
        glbSQL = glbSQL & " SET dsJustificativaEstorno = """ & supDuplicaAspas(glbJustificativaEstorno) & """"
        glbSQL = glbSQL & ", dtEstorno = " & supRetornaDataSQL(glbDtEstorno)
        glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & " AND cdOperacao = 1"
        glbSQL = glbSQL & " AND nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
        glbSQL = glbSQL & " AND nrRecibo = """ & supDuplicaAspas(txtnrRecibo.Text) & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTE, glbPlataforma) Then Call supRollback() : GoTo ErrLowSemRollback

        ' For each original row, a unit cost is chosen and an accounting entry is queued. The
        ' entry amount is the cost times qtdeFornecida, formatted as "0.00".
        If glfIntegradoCP Then
            If Not supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTEQUERY, glbPlataforma, locRcdValor) Then Call supRollback() : GoTo ErrLowSemRollback

            Do While Not locRcdValor.EOF
                ' Cost order: vlCustoMedioContabilizado if nonzero, otherwise vlCustoMedio if
                ' nonzero, otherwise vlCustoItem. For example, with contabilizado 0, medio 4.5 and
                ' item 5 the cost is 4.5, and a qtdeFornecida of 3 gives 13.50.
                locCustoItem = locRcdValor("vlCustoItem").Value

                If locRcdValor("vlCustoMedioContabilizado").Value <> 0 Then
                    locCustoItem = locRcdValor("vlCustoMedioContabilizado").Value
                ElseIf locRcdValor("vlCustoMedio").Value <> 0 Then
                    locCustoItem = locRcdValor("vlCustoMedio").Value
                End If

                ' Across years, an adjustment entry is queued in enProcessamentoLote mode with no
                ' link to an earlier accounting entry.
                If locEncargoCorrec Then
                    glfHistorico = ("Entrega de Materiais - CM (Ajuste)" & ControlChars.CrLf & "Número da Requisição: " & txtnrRequisicao.Text & ControlChars.CrLf & "Número do Recibo: " & txtnrRecibo.Text & ControlChars.CrLf & "Data da Emissão: " & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & ControlChars.CrLf & "Órgão Requisitante: " & SnpRequisicao("cdLocalReduzido").Value & " - " & [AS].Comum.modXLIB.funProcuraLocalizacao_CM(CInt(SnpRequisicao("cdLocalReduzido").Value), CShort(Year(mskdtMovimento.FormattedText)), "TODOS") & ControlChars.CrLf & "Projeto: " & SnpRequisicao("cdProjeto").Value & " - " & [AS].Comum.modPROCURA.funProcuraDsProjeto(CInt(SnpRequisicao("cdProjeto").Value)))
                    Call glfEngrenagemCM.InsereLancamento(enumCMLancamento.enCMEntrega, CShort(mskcdAlmoxarifado.Text), [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(CInt(locRcdValor("cdMaterial").Value)), Format6(locCustoItem * CDec(locRcdValor("qtdeFornecida").Value), "0.00", 0, 0), CDate(glbDtEstorno), Global.CM.Comum.modCMUG.funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, "0", CInt(locRcdValor("nrLancamento").Value), 0, Global.CM.Comum.enumTipoExecucao_DLL.enProcessamentoLote, 1)
                Else
                    ' Within the year, the CP entry is found from nrLancamentoContabil, with null
                    ' treated as 0. A nonzero result leads to a linked enEstorno entry; zero leads
                    ' to an inventory adjustment recorded as enCMTransferencia in batch mode.
                    locNrLancamento = glfEngrenagemCM.funProcuraNrLancamentoCP(CInt(If(IsNull(locRcdValor("nrLancamentoContabil")), 0, locRcdValor("nrLancamentoContabil").Value)))

                    If locNrLancamento Then
                        glfHistorico = ("Entrega de Materiais - CM (Estorno)" & ControlChars.CrLf & "Número da Requisição: " & txtnrRequisicao.Text & ControlChars.CrLf & "Número do Recibo: " & txtnrRecibo.Text & ControlChars.CrLf & "Data da Emissão: " & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & ControlChars.CrLf & "Órgão Requisitante: " & SnpRequisicao("cdLocalReduzido").Value & " - " & [AS].Comum.modXLIB.funProcuraLocalizacao_CM(CInt(SnpRequisicao("cdLocalReduzido").Value), CShort(Year(mskdtMovimento.FormattedText)), "TODOS") & ControlChars.CrLf & "Projeto: " & SnpRequisicao("cdProjeto").Value & " - " & [AS].Comum.modPROCURA.funProcuraDsProjeto(CInt(SnpRequisicao("cdProjeto").Value)))
                        Call glfEngrenagemCM.InsereLancamento(enumCMLancamento.enCMEntrega, CShort(mskcdAlmoxarifado.Text), [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(CInt(locRcdValor("cdMaterial").Value)), Format6(locCustoItem * CDec(locRcdValor("qtdeFornecida").Value), "0.00", 0, 0), CDate(glbDtEstorno), Global.CM.Comum.modCMUG.funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, "0", CInt(locRcdValor("nrLancamento").Value), locNrLancamento, Global.CM.Comum.enumTipoExecucao_DLL.enEstorno, 0)
                    Else
                        glfHistorico = ("Acerto de Inventário referente a Entrega de Materiais - CM " & ControlChars.CrLf & "Número da Requisição: " & txtnrRequisicao.Text & ControlChars.CrLf & "Número do Recibo: " & txtnrRecibo.Text & ControlChars.CrLf & "Data da Emissão: " & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & ControlChars.CrLf & "Órgão Requisitante: " & SnpRequisicao("cdLocalReduzido").Value & " - " & [AS].Comum.modXLIB.funProcuraLocalizacao_CM(CInt(SnpRequisicao("cdLocalReduzido").Value), CShort(Year(mskdtMovimento.FormattedText)), "TODOS") & ControlChars.CrLf & "Projeto: " & SnpRequisicao("cdProjeto").Value & " - " & [AS].Comum.modPROCURA.funProcuraDsProjeto(CInt(SnpRequisicao("cdProjeto").Value)))
                        Call glfEngrenagemCM.InsereLancamento(enumCMLancamento.enCMTransferencia, CShort(mskcdAlmoxarifado.Text), [AS].Comum.modPROCURA.funProcuraClassificacaoMaterial(CInt(locRcdValor("cdMaterial").Value)), Format6(locCustoItem * CDec(locRcdValor("qtdeFornecida").Value), "0.00", 0, 0), CDate(glbDtEstorno), Global.CM.Comum.modCMUG.funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, "0", CInt(locRcdValor("nrLancamento").Value), 0, Global.CM.Comum.enumTipoExecucao_DLL.enProcessamentoLote, 0)
                    End If
                End If

                '   Mantem o numero de lancamento para uso futuro
                Call subPreencheNumeroLancamentoMaterial(locMaterial, CInt(locRcdValor("cdMaterial").Value), CInt(locRcdValor("nrLancamento").Value))

                ' Before this point, the row's nrLancamento is stored in locMaterial so that
                ' InsereLancamentosAcerto can use it after the recalculation.
                locRcdValor.MoveNext()
            Loop

            locRcdValor.Close()
        End If

        ' Deletes the receipt header by almoxarifado and receipt number only, regardless of the
        ' requisition.
        glbSQL = "DELETE FROM Recibo WHERE " & _
            "cdAlmoxarifado = " & mskcdAlmoxarifado.Text

        glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTE, glbPlataforma) Then Call supRollback() : GoTo ErrLowSemRollback

        ' For each material, finds its outgoing rows for this receipt and either this requisition
        ' or a blank one. The side effects of every row are undone before the rows themselves are
        ' deleted.
        For locIndice = 1 To UBound6(locMaterial, 1)

            glbSQL = "" & _
                "SELECT dtMovimento, nrLancamento, cdMaterial, qtdeSaida, nrDocumento " & _
                "FROM Movimento WHERE " & _
                "cdAlmoxarifado = " & mskcdAlmoxarifado.Text

            glbSQL = glbSQL & " AND cdOperacao = 1 "

            '   Recupera o movimento da requisicao
            glbSQL = glbSQL & " AND ((nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """) OR (nrRequisicao = """"))"

            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

            glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

            '   Soh movimentos de saida
            glbSQL = glbSQL & " AND qtdeSaida > 0"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTEQUERY, glbPlataforma, snpMovimento) Then Call supRollback() : GoTo ErrLowSemRollback

            ' nrLancamento from each movement row is the key that ties it to its
            ' MovimentoVencimento and MovimentoLocalFisico rows.
            Do While Not snpMovimento.EOF

                glbSQL = "" & _
                    "SELECT cdMaterial, nrLote, dtValidade, sldQuantidade, qtdeMovimentada " & _
                    "FROM MovimentoVencimento WHERE " & _
                    "cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTEQUERY, glbPlataforma, snpMovimentoVencimento) Then Call supRollback() : GoTo ErrLowSemRollback

                Do While Not snpMovimentoVencimento.EOF

                    ' Inicializa loads the lot for this almoxarifado, material and lot number. An
                    ' ID above 0 means the lot already exists, so the quantity is added back: an
                    ' existing balance of 7 plus 3 from the row gives 10. Otherwise the row's
                    ' quantity is set as the balance.
                    If locMaterialVencimento.Inicializa(CShort(mskcdAlmoxarifado.Text), CInt(snpMovimentoVencimento("cdMaterial").Value), CStr(snpMovimentoVencimento("nrLote").Value)) = False Then Call supRollback() : GoTo ErrLowSemRollback

                    locMaterialVencimento.dtValidade = CDate(snpMovimentoVencimento("dtValidade").Value)

                    If locMaterialVencimento.ID > 0 Then
                        '   Se ja existe sldQuantidade, acrescenta ao existente.
                        locMaterialVencimento.sldQuantidade = locMaterialVencimento.sldQuantidade + snpMovimentoVencimento("sldQuantidade").Value
                    Else
                        '   Senao, apenas aloca sldQuantidade
                        locMaterialVencimento.sldQuantidade = CDec(snpMovimentoVencimento("sldQuantidade").Value)
                    End If
                    ' Each lot is written immediately, and a failed Grava rolls back everything
                    ' done so far.
                    If locMaterialVencimento.Grava() = False Then Call supRollback() : GoTo ErrLowSemRollback

                    snpMovimentoVencimento.MoveNext()
                Loop
                snpMovimentoVencimento.Close()

                '   Exclui MovimentoVencimento
                glbSQL = "" & _
                    "DELETE FROM MovimentoVencimento WHERE " & _
                    "cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                ' The lot movement rows are deleted only after their quantities have been written
                ' back into the lot balances.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTE, glbPlataforma) Then Call supRollback() : GoTo ErrLowSemRollback

                ' Also removes the lot-by-location movements that belong to the same nrLancamento.
                If Not funExcluiMovimentoLoteLocal(CShort(mskcdAlmoxarifado.Text), CInt(locMaterial(locIndice).cdMaterial), CInt(snpMovimento("nrLancamento").Value)) Then Call supRollback() : GoTo ErrLowSemRollback

                '   Inclui saldo/movimento local fisico
                glbSQL = "" & _
                    "SELECT cdMaterial, cdLocalFisicoReduzido, qtdeSaida, vlCusto " & _
                    "FROM MovimentoLocalFisico WHERE " & _
                    "cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                ' For each physical location the material left from, qtdeSaida is added back to
                ' SaldoLocalFisico.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTEQUERY, glbPlataforma, snpMovimentoLocalFisico) Then Call supRollback() : GoTo ErrLowSemRollback

                Do While Not snpMovimentoLocalFisico.EOF

                    glbSQL = "SELECT sldQuantidade FROM SaldoLocalFisico WHERE " & _
                        "cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value

                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTEQUERY, glbPlataforma, snpSaldoLocalFisico) Then Call supRollback() : GoTo ErrLowSemRollback

                    ' With no balance row, a row is inserted with qtdeSaida; otherwise the
                    ' quantity becomes the existing balance plus qtdeSaida. The value is
                    ' recomputed from the whole new quantity at this row's vlCusto: a balance of 4
                    ' plus 6 at 2.5 gives a quantity of 10 and a value of 25.00.
                    If snpSaldoLocalFisico.EOF Then

                        locsldQuantidade = 0
                        locSldValor = 0

                        '   Se nao existe, insere o saldo
                        locsldQuantidade = Format6(snpMovimentoLocalFisico("qtdeSaida").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.enFormatacao), 0, 0)
                        locSldValor = Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00", 0, 0)

                        glbSQL = "INSERT INTO SaldoLocalFisico ("
                        glbSQL = glbSQL & "cdAlmoxarifado, "
                        glbSQL = glbSQL & "cdMaterial, "
                        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                        glbSQL = glbSQL & "sldQuantidade, "
                        glbSQL = glbSQL & "sldValor) "
                        glbSQL = glbSQL & "VALUES ("
                        glbSQL = glbSQL & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdMaterial").Value
                        glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                        ' Numbers are formatted with the quantity mask or "0.00" and then passed
                        ' through supConverteNumeroFormatoAmericano before being put into the SQL
                        ' literal.
                        glbSQL = glbSQL & ", " & SULibrary.modSUSQL.supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.enFormatacao), 0, 0))
                        glbSQL = glbSQL & ", " & SULibrary.modSUSQL.supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00", 0, 0))
                        glbSQL = glbSQL & ")"

                    Else

                        locsldQuantidade = 0
                        locSldValor = 0

                        locsldQuantidade = Format6(snpSaldoLocalFisico("sldQuantidade").Value + snpMovimentoLocalFisico("qtdeSaida").Value, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.enFormatacao), 0, 0)
                        locSldValor = Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00", 0, 0)

                        glbSQL = "UPDATE SaldoLocalFisico SET "
                        glbSQL = glbSQL & "sldQuantidade = " & SULibrary.modSUSQL.supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara([AS].Comum.enuTipoMascara.enFormatacao), 0, 0))
                        glbSQL = glbSQL & ", sldValor = " & SULibrary.modSUSQL.supConverteNumeroFormatoAmericano(Format6(locSldValor, "0.00", 0, 0))
                        glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value

                    End If

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTE, glbPlataforma) Then Call supRollback() : GoTo ErrLowSemRollback
                    ' The balance recordset is closed per location because the next location
                    ' reopens it with a different filter.
                    snpSaldoLocalFisico.Close()

                    snpMovimentoLocalFisico.MoveNext()
                Loop

                snpMovimentoLocalFisico.Close()

                '   Exclui MovimentoLocalFisico
                glbSQL = "" & _
                    "DELETE FROM MovimentoLocalFisico WHERE " & _
                    "cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                ' Location movements are removed only after the balances above have absorbed them.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTE, glbPlataforma) Then Call supRollback() : GoTo ErrLowSemRollback

                '   Log de atualizacao.
                If supLogAtualizacao(My.Forms.mdiPrincipal.mnuEntrega, "EXC MOVIMENTO ENTREGA;cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";cdMaterial:" & snpMovimento("cdMaterial").Value & ";QtdeOperacao:" & snpMovimento("qtdeSaida").Value & ";dtMovimento:" & snpMovimento("dtMovimento").Value & ";nrLancamento:" & snpMovimento("nrLancamento").Value & ";nrDocumento:" & snpMovimento("nrDocumento").Value & ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada & ";Integrado-CP:" & If(glfIntegradoCP, "SIM", "NAO")) = False Then Call supRollback() : GoTo ErrLowSemRollback

                ' A log line is written for each deleted movement row, including the version and
                ' the integration flag, before moving on to the next row.
                snpMovimento.MoveNext()
            Loop
            snpMovimento.Close()

            ' Uses the same filters as the select above, so the rows deleted are the ones whose
            ' lot and location effects were just undone.
            glbSQL = "" & _
                "DELETE FROM Movimento WHERE " & _
                "cdAlmoxarifado = " & mskcdAlmoxarifado.Text

            glbSQL = glbSQL & " AND cdOperacao = 1 "

            glbSQL = glbSQL & " AND ((nrRequisicao = """ & supDuplicaAspas(txtnrRequisicao.Text) & """) OR (nrRequisicao = """"))"

            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

            glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

            'Soh movimentos de saida
            glbSQL = glbSQL & " AND qtdeSaida > 0"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, VBLibrary.VBRDO.VBRDO_EXECUTE, glbPlataforma) Then Call supRollback() : GoTo ErrLowSemRollback

        Next

        '   Confere o recalculo do material e seus movimentos
        cjpProgresso = Global.CM.Comum.modRECALC.subCriaJanelaProgresso()
        ' The progress bar's maximum is the number of materials, and it advances by one per
        ' recalculated material.
        cjpProgresso.ValorMaximo = UBound6(locMaterial, 1)
        cjpProgresso.MostraJanela()

        For locIndice = 1 To UBound6(locMaterial, 1)

            ' Recalculates the material from the movement date onward. In this single-line If,
            ' everything after Then is the failure branch: it rolls back, hides the progress
            ' window, shows the message if there is one, and ends at ErrLowSemRollback either way.
            If Not Global.CM.Comum.modRECALC.funRecalculaMovimento(CShort(mskcdAlmoxarifado.Text), locMaterial(locIndice).cdMaterial, CDate6(mskdtMovimento.FormattedText), glfStrMensagem, glfIntegradoCP, "Entrega de Material") Then Call supRollback() : cjpProgresso.EscondeJanela() : If glfStrMensagem <> "" Then Call supSMsgBox(glfStrMensagem, vbExclamation) : GoTo ErrLowSemRollback Else GoTo ErrLowSemRollback

            If glfIntegradoCP Then
                ' Uses the nrLancamento stored during the costing loop. That loop runs only when
                ' integrated, which is the same condition as here.
                Call glfEngrenagemCM.InsereLancamentosAcerto(locMaterial(locIndice).cdMaterial, locMaterial(locIndice).nrLancamento)
            End If

            cjpProgresso.Valor = locIndice
        Next
        cjpProgresso.EscondeJanela()

        If glfIntegradoCP Then
            ' Writes the queued entries for the reversal year inside the open transaction. Both
            ' branches disconnect, and a failure also rolls back and shows MsgRetorno.
            Call glfEngrenagemCM.Conectar(Year(glbDtEstorno))
            'estorna o lancamento contabil
            If glfEngrenagemCM.GravaLancamentos("Estorno de Transferência de Almoxarifado", True, glbJustificativaEstorno, CDate(glbDtEstorno)) = False Then
                Call glfEngrenagemCM.Desconectar()
                Call supRollback()
                Call supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                GoTo ErrLowSemRollback
            Else
                Call glfEngrenagemCM.Desconectar()
            End If

        End If

        ' Reached only after every step above has succeeded.
        Call supCommitTrans()

' Shared exit for success and for failures that have already rolled back or needed no rollback; it
' refreshes the button bar.
ErrLowSemRollback:
        Call DoEvents6()
        Call sbbButtonBar_Limpa()
        Exit Sub

' vbOK retries the failing statement. vbCancel rolls back and clears the form. Any other
' answer falls through to ErrLow, which rolls back.
errlow2:
        Select Case supVerificaErro(Err())
            Case vbOK
                Resume
            Case vbCancel
                On Error Resume Next
                Call supRollback()
                Call DoEvents6()
                Call supLimpaForm(MyBase.Form)
                Exit Sub
        End Select

' Reached from the lock failure and from any errlow2 answer other than OK or Cancel. Resume Next
' keeps the cleanup itself from raising.
ErrLow:
        On Error Resume Next
        Call supRollback()
        Call DoEvents6()
        Call supLimpaForm(MyBase.Form)
        Exit Sub

' Active only during the opening checks, before a transaction exists, so it just shows the
' translated error.
ErrMensagem:
        Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
    End Sub

#End Region

End Class
