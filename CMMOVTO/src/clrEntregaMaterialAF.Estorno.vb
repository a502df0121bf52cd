' Reverses a material delivery made against an AF requisition and receipt in one storeroom, inside
' a single database transaction. Work runs in a fixed order: check the materials, screen data,
' authorization and accounts; lock the storeroom and the materials; and copy the delivery rows
' into MOVIMENTOESTORNO. When accounting integration is active, it also queues accounting entries.
' It then deletes the receipt and, for each material, returns lot and physical-location balances
' before deleting the child rows and the movements. Finally it recalculates each material and
' commits. The steps share state through the form controls, the locMaterial array, the class-level
' recordsets, glbSQL and the glfEngrenagemCM accounting engine.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports SUControls.modControles
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modCONSISTE
Imports CM.Comum.modGRAVA
Imports CM.Comum.modRECALC
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMUG
Imports CM.Comum.modCMBD
Imports CM.Comum.modCMVENLOC
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrEntregaMaterialAF
    Inherits SULibrary.SUControlador


    ''' <summary>
    ''' Labels decide how each exit is cleaned up: Erro only clears the form, so callers roll back
    ''' before jumping there. Err_Cancela and Err_Critico roll back themselves, and Err_Handler asks
    ''' supVerificaErro whether to retry. Every path ends by clearing the form with supLimpaForm.
    ''' </summary>
    Private Sub subEstorna()
        Dim snpSaldoMaterialVencimento As VBLibrary.DAORecordset
        On Error GoTo Err_

        Dim strCamposMovimento As String = "", strWhere As String = ""
        Dim lngNrLancamento As Integer
        Dim blnMovimentoAntigo As Boolean
        Dim dblCustoUnitario As Decimal

        Dim clsMaterialVencimento As New [AS].Comum.clsMaterialVencimento

        ' Each entry of locMaterial, read from index 1 up to UBound6, must pass
        ' funVerificaMaterial. The first failure leaves before any transaction is opened, so there
        ' is nothing to undo.
        For locIndice = 1 To UBound6(locMaterial, 1)
            If Not funVerificaMaterial(locMaterial(locIndice).cdMaterial) Then
                Exit Sub
            End If
        Next

        ' Loads the remaining screen data needed for the reversal from the movement date. False
        ' stops here, still outside any transaction.
        If Not funCarregaTelaDadosEstorno(CDate(mskdtMovimento.Text)) Then Exit Sub

        blnMovimentoAntigo = False

        ' A movement is old when its calendar year is earlier than the reversal year. For example,
        ' a December movement reversed the next January gives True, while one reversed in the same
        ' year gives False. This flag picks the accounting branch below.
        If Year(CDate(mskdtMovimento.Text)) < Year(CDate(modCMLIB.glbDtEstorno)) Then
            blnMovimentoAntigo = True
        End If

        ' Integration is judged by the reversal year, not the movement year. The flag gates every
        ' call to glfEngrenagemCM that follows.
        glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(CDate(modCMLIB.glbDtEstorno))))

        ' Resume Next lets the shared recordsets be closed even when they were never opened, so
        ' each can be reused by supCreateRecordset below.
        On Error Resume Next

        snpMovimento.Close()
        snpSaldoLocalFisico.Close()
        snpMovimentoVencimento.Close()
        snpMaterialVencimento.Close()
        snpMovimentoLocalFisico.Close()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then Exit Sub
        On Error GoTo Err_Handler
        ' Runs before the transaction starts, so a failure jumps to Erro, which only clears the
        ' form.
        If Not funValidaContasLancamentoContabil(locMaterial, CDate(modCMLIB.glbDtEstorno), True, blnMovimentoAntigo) Then GoTo Erro

        ' From here on, every failure path must call supRollback before leaving so the lock and
        ' the partial changes are released.
        supBeginTrans()
        ' The lock name is the fixed prefix plus the storeroom code, so storeroom 3 gives
        ' CTRLMULTIUSUARIO3. If the lock is refused, the transaction is rolled back and the method
        ' exits with no message from this code.
        If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & mskcdAlmoxarifado.Text, glbPlataforma) Then
            Call supRollback()
            Exit Sub
        End If

        Dim strMaterial As String = ""

        ' Builds a comma list of material codes. Materials 10 and 25 give "10, 25, ", and the Left
        ' call then removes the trailing comma and space to give "10, 25".
        For locIndice = 1 To UBound6(locMaterial, 1)
            strMaterial = strMaterial & locMaterial(locIndice).cdMaterial & ", "
        Next

        strMaterial = Left(strMaterial, Len6(strMaterial) - 2)

        ' Locks the listed materials of the storeroom. A failure goes to Err_Critico, which rolls
        ' back.
        If Not funBloqueioWith(mskcdAlmoxarifado.Text, strMaterial, False) Then GoTo Err_Critico

        ' The engine must be initialized before any InsereLancamento or InsereLancamentosAcerto
        ' call below.
        If glfIntegradoCP Then
            Call glfEngrenagemCM.InicializaLancamentos()
        End If

        ' The same column list is used on both sides of the INSERT…SELECT, so the columns match by
        ' position.
        strCamposMovimento = Global.CM.Comum.modCMLIB.funRetornaCamposTabela("MOVIMENTO")

        glbSQL = "INSERT INTO MOVIMENTOESTORNO (" & strCamposMovimento & ") ("

        ' strWhere holds a complete SELECT, not just a filter. That lets it be reused below to
        ' read the same delivery rows (operation 1, this requisition and receipt) for accounting.
        strWhere = strWhere & " SELECT " & strCamposMovimento
        strWhere = strWhere & " FROM Movimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
        strWhere = strWhere & " AND cdOperacao = 1"
        strWhere = strWhere & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
        strWhere = strWhere & " AND nrRecibo = """ & supDuplicaAspas(txtnrRecibo.Text) & """"

        ' Copies the delivery rows into MOVIMENTOESTORNO before they are deleted further down.
        ' Text values are wrapped in double quotes, with embedded quotes doubled by
        ' supDuplicaAspas.
        glbSQL = glbSQL & strWhere & ")"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DYNASET_CONSISTENTE, glbPlataforma) Then
            Call supRollback()
            GoTo Erro
        End If

        ' Stamps the copied rows with the reversal justification and date, using the same filter
        ' as the copy.
        glbSQL = "UPDATE MOVIMENTOESTORNO "
        glbSQL = glbSQL & " SET dsJustificativaEstorno = """ & supDuplicaAspas(modCMLIB.glbJustificativaEstorno) & """"
        glbSQL = glbSQL & ", dtEstorno = " & supRetornaDataSQL(modCMLIB.glbDtEstorno)
        glbSQL = glbSQL & " WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
        glbSQL = glbSQL & " AND cdOperacao = 1"
        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
        glbSQL = glbSQL & " AND nrRecibo = """ & supDuplicaAspas(txtnrRecibo.Text) & """"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DYNASET_CONSISTENTE, glbPlataforma) Then
            Call supRollback()
            GoTo Erro
        End If

        If glfIntegradoCP Then
            ' Re-reads the delivery rows with the saved SELECT so that one accounting entry is
            ' queued per row.
            If Not supCreateRecordset(strWhere, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SNAPSHOT, glbPlataforma, _
                snpSaldoMaterialVencimento) Then
                Call supRollback()
                GoTo Erro
            End If

            While Not snpSaldoMaterialVencimento.EOF

                If blnMovimentoAntigo Then

                    ' For old movements the unit cost falls back in order:
                    ' vlCustoMedioContabilizado if nonzero, else vlCustoMedio if nonzero, else
                    ' vlCustoItem. With 0, 4.50 and 5.00 and a quantity of 10, the amount is 4.50
                    ' × 10 = "45.00".
                    dblCustoUnitario = snpSaldoMaterialVencimento("vlCustoItem").Value
                    If snpSaldoMaterialVencimento("vlCustoMedioContabilizado").Value <> 0 Then
                        dblCustoUnitario = snpSaldoMaterialVencimento("vlCustoMedioContabilizado").Value
                    ElseIf snpSaldoMaterialVencimento("vlCustoMedio").Value <> 0 Then
                        dblCustoUnitario = snpSaldoMaterialVencimento("vlCustoMedio").Value
                    End If

                    ' The history lines are joined with CR LF. In this branch the requesting unit
                    ' is described using the reversal year, while the two branches below use the
                    ' movement year.
                    glfHistorico = "Entrega de Materiais - AF (Ajuste)" & Chr(13) & Chr(10) & _
                        "Número da Requisição: " & txtnrRequisicao.Text & Chr(13) & Chr(10) & _
                        "Número do Recibo: " & txtnrRecibo.Text & Chr(13) & Chr(10) & _
                        "Data da Emissão: " & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & Chr(13) & Chr(10) & _
                        "Órgão Requisitante: " & SnpRequisicao("cdLocalReduzido").Value & " - " & _
                        [AS].Comum.modXLIB.funProcuraLocalizacao_CM(SnpRequisicao("cdLocalReduzido").Value, _
                        Year(modCMLIB.glbDtEstorno), "TODOS") & Chr(13) & Chr(10) & _
                        "Projeto: " & SnpRequisicao("cdProjeto").Value & " - " & _
                        [AS].Comum.modPROCURA.funProcuraDsProjeto(SnpRequisicao("cdProjeto").Value)

                    ' Queued as operation 1, debit, with amount formatted to two decimals,
                    ' reversal date and the storeroom's UG. The linked entry number is 0 and the
                    ' final argument is 1, whereas both current-year branches pass 0 as the final
                    ' argument.
                    Call glfEngrenagemCM.InsereLancamento(1, CShort(mskcdAlmoxarifado.Text), _
                        funProcuraClassificacaoMaterial(snpSaldoMaterialVencimento("cdMaterial").Value), _
                        Format6(dblCustoUnitario * CDec(snpSaldoMaterialVencimento("qtdeFornecida").Value), "0.00"), _
                        modCMLIB.glbDtEstorno, funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem), _
                        glfHistorico, "0", snpSaldoMaterialVencimento("nrLancamento").Value, 0, enumTipoExecucao_DLL.Debito, 1)

                Else

                    ' A null nrLancamentoContabil is sent as 0. A nonzero result means the engine
                    ' holds an entry for the original movement.
                    lngNrLancamento = glfEngrenagemCM.funProcuraNrLancamentoCP( _
                        If(IsNull(snpSaldoMaterialVencimento("nrLancamentoContabil")), _
                        0, snpSaldoMaterialVencimento("nrLancamentoContabil").Value))

                    ' When an entry is found, it is reversed at vlCustoMedioContabilizado ×
                    ' qtdeFornecida and linked to the number found.
                    If lngNrLancamento <> 0 Then
                        glfHistorico = "Entrega de Materiais - AF (Estorno)" & Chr(13) & Chr(10) & _
                            "Número da Requisição: " & txtnrRequisicao.Text & Chr(13) & Chr(10) & _
                            "Número do Recibo: " & txtnrRecibo.Text & Chr(13) & Chr(10) & _
                            "Data da Emissão: " & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & Chr(13) & Chr(10) & _
                            "Órgão Requisitante: " & SnpRequisicao("cdLocalReduzido").Value & " - " & _
                            [AS].Comum.modXLIB.funProcuraLocalizacao_CM(SnpRequisicao("cdLocalReduzido").Value, _
                            Year(mskdtMovimento.FormattedText), "TODOS") & Chr(13) & Chr(10) & _
                            "Projeto: " & SnpRequisicao("cdProjeto").Value & " - " & _
                            [AS].Comum.modPROCURA.funProcuraDsProjeto(SnpRequisicao("cdProjeto").Value)

                        Call glfEngrenagemCM.InsereLancamento(1, CShort(mskcdAlmoxarifado.Text), _
                            funProcuraClassificacaoMaterial(snpSaldoMaterialVencimento("cdMaterial").Value), _
                            Format6(snpSaldoMaterialVencimento("vlCustoMedioContabilizado").Value * _
                            CDec(snpSaldoMaterialVencimento("qtdeFornecida").Value), "0.00"), modCMLIB.glbDtEstorno, _
                            funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, _
                            "0", snpSaldoMaterialVencimento("nrLancamento").Value, lngNrLancamento, enumTipoExecucao_DLL.Debito, 0)
                    Else
                        ' When no entry is found, an inventory adjustment is queued under
                        ' operation 8 instead.
                        glfHistorico = "Acerto de Inventário referente a Entrega de Materiais - AF " & Chr(13) & Chr(10) & _
                            "Número da Requisição: " & txtnrRequisicao.Text & Chr(13) & Chr(10) & _
                            "Número do Recibo: " & txtnrRecibo.Text & Chr(13) & Chr(10) & _
                            "Data da Emissão: " & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & Chr(13) & Chr(10) & _
                            "Órgão Requisitante: " & SnpRequisicao("cdLocalReduzido").Value & " - " & _
                            [AS].Comum.modXLIB.funProcuraLocalizacao_CM(SnpRequisicao("cdLocalReduzido").Value, _
                            Year(mskdtMovimento.FormattedText), "TODOS") & Chr(13) & Chr(10) & _
                            "Projeto: " & SnpRequisicao("cdProjeto").Value & " - " & _
                            [AS].Comum.modPROCURA.funProcuraDsProjeto(SnpRequisicao("cdProjeto").Value)

                        ' Unit cost is vlCustoMedio, or vlCustoItem when vlCustoMedio is 0. For
                        ' example, cost 0 and 5.00 with a quantity of 4 gives "20.00".
                        Call glfEngrenagemCM.InsereLancamento(8, CShort(mskcdAlmoxarifado.Text), _
                            funProcuraClassificacaoMaterial(snpSaldoMaterialVencimento("cdMaterial").Value), _
                            Format6(If(snpSaldoMaterialVencimento("vlCustoMedio").Value <> 0, _
                            snpSaldoMaterialVencimento("vlCustoMedio").Value, snpSaldoMaterialVencimento("vlCustoItem").Value) * _
                            CDec(snpSaldoMaterialVencimento("qtdeFornecida").Value), "0.00"), modCMLIB.glbDtEstorno, _
                            funProcuraUGAlmoxarifado(CShort(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, _
                            "0", snpSaldoMaterialVencimento("nrLancamento").Value, 0, enumTipoExecucao_DLL.Debito, 0)
                    End If

                End If

                ' Records the movement's nrLancamento in the matching locMaterial entry.
                ' InsereLancamentosAcerto reads it back after the recalculation.
                Call subPreencheNumeroLancamentoMaterial(locMaterial, _
                    snpSaldoMaterialVencimento("cdMaterial").Value, snpSaldoMaterialVencimento("nrLancamento").Value)

                snpSaldoMaterialVencimento.MoveNext()
            End While

            snpSaldoMaterialVencimento.Close()
        End If

        ' The receipt number is escaped by doubling single quotes because it is written inside
        ' single quotes.
        glbSQL = "DELETE FROM Recibo WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
        glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DYNASET_CONSISTENTE, glbPlataforma) Then
            Call supRollback()
            GoTo Erro
        End If

        ' For each material, the child rows keyed by the movement's nrLancamento are read and
        ' their balances restored before they are deleted. The Movimento rows themselves are
        ' deleted only after the inner loop, since the child queries depend on snpMovimento.
        For locIndice = 1 To UBound6(locMaterial, 1)

            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND cdOperacao = 1 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SNAPSHOT, glbPlataforma, _
                snpMovimento) Then
                Call supRollback()
                GoTo Erro
            End If

            While Not snpMovimento.EOF

                ' Undoes the CM×AF side of this delivery row. A failure goes to Err_Cancela, which
                ' rolls back and closes snpMovimento.
                If Not funGravaSaidaCMxAF(snpMovimento, locMaterial(locIndice).qtdeFornecida, enuTipoMovtoCMAF.Estorno) Then
                    GoTo Err_Cancela
                End If

                ' Lot rows written by this movement, identified by material, storeroom and
                ' nrLancamento.
                glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SNAPSHOT, glbPlataforma, _
                    snpMovimentoVencimento) Then
                    Call supRollback()
                    GoTo Erro
                End If

                While Not snpMovimentoVencimento.EOF

                    'Primeiro, atualiza MaterialVencimento.sldQuantidade, caso haja a existencia do registro.
                    If Not clsMaterialVencimento.Inicializa(CShort(mskcdAlmoxarifado.Text), _
                        snpMovimentoVencimento("cdMaterial").Value, snpMovimentoVencimento("nrLote").Value) Then
                        Call supRollback()
                        GoTo Erro
                    End If

                    ' The validity date is always taken from the movement row, whether the lot
                    ' balance already existed or not.
                    clsMaterialVencimento.dtValidade = snpMovimentoVencimento("dtValidade").Value

                    ' A positive ID means a lot balance row exists, so the delivered quantity is
                    ' added back: balance 3 plus 5 moved gives 8. Otherwise a new balance starts
                    ' at the moved quantity.
                    If clsMaterialVencimento.ID > 0 Then
                        clsMaterialVencimento.sldQuantidade = clsMaterialVencimento.sldQuantidade + _
                            snpMovimentoVencimento("qtdeMovimentada").Value
                    Else
                        clsMaterialVencimento.sldQuantidade = snpMovimentoVencimento("qtdeMovimentada").Value
                    End If

                    If Not clsMaterialVencimento.Grava Then
                        Call supRollback()
                        GoTo Erro
                    End If

                    snpMovimentoVencimento.MoveNext()
                End While

                snpMovimentoVencimento.Close()

                ' The lot rows are removed only after their quantities have been returned to
                ' MaterialVencimento.
                glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DYNASET_CONSISTENTE, glbPlataforma) Then
                    Call supRollback()
                    GoTo Erro
                End If

                ' Removes this movement's lot-by-location rows for the material.
                If Not funExcluiMovimentoLoteLocal(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, _
                    snpMovimento("nrLancamento").Value) Then
                    Call supRollback()
                    GoTo Erro
                End If


                ' Physical-location rows written by this movement. Their qtdeSaida is added back
                ' to SaldoLocalFisico below.
                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SNAPSHOT, glbPlataforma, _
                    snpMovimentoLocalFisico) Then
                    Call supRollback()
                    GoTo Erro
                End If


                While Not snpMovimentoLocalFisico.EOF

                    glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SNAPSHOT, glbPlataforma, _
                        snpSaldoLocalFisico) Then
                        Call supRollback()
                        GoTo Erro
                    End If

                    ' With no balance row at this location, one is inserted holding qtdeSaida. Its
                    ' value is the quantity times vlCusto, rounded to two decimals: 2 × 3.25 gives
                    ' 6.50.
                    If snpSaldoLocalFisico.EOF Then

                        Dim dblQuantidade As Decimal = 0
                        Dim dblValor As Decimal = 0

                        ' Rounds the quantity to the configured quantity mask before it is used in
                        ' the value and the SQL.
                        dblQuantidade = Format6(snpMovimentoLocalFisico("qtdeSaida").Value, _
                            glbMascaraQtdeMaterial.Mascara)

                        dblValor = Format6(dblQuantidade * _
                            snpMovimentoLocalFisico("vlCusto").Value, "0.00")

                        glbSQL = "INSERT INTO SaldoLocalFisico ("
                        glbSQL = glbSQL & "cdAlmoxarifado, "
                        glbSQL = glbSQL & "cdMaterial, "
                        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
                        glbSQL = glbSQL & "sldQuantidade, "
                        glbSQL = glbSQL & "sldValor) "
                        glbSQL = glbSQL & "VALUES ("
                        glbSQL = glbSQL & CShort(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdMaterial").Value
                        glbSQL = glbSQL & ", " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                        ' Numbers are formatted first and then converted to decimal-point notation
                        ' for the SQL text.
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(dblQuantidade, _
                            glbMascaraQtdeMaterial.Mascara))
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(dblValor, "0.00"))
                        glbSQL = glbSQL & ")"
                    Else

                        Dim dblQuantidade As Decimal = 0
                        Dim dblValor As Decimal = 0

                        ' With an existing row, the quantity becomes balance plus qtdeSaida. The
                        ' value is recomputed from that total at this movement's vlCusto, not
                        ' added to the old sldValor: 4 + 2 = 6, and 6 × 3.25 = 19.50.
                        dblQuantidade = Format6(snpSaldoLocalFisico("sldQuantidade").Value + _
                            snpMovimentoLocalFisico("qtdeSaida").Value, _
                            glbMascaraQtdeMaterial.Mascara)

                        dblValor = Format6(dblQuantidade * _
                            snpMovimentoLocalFisico("vlCusto").Value, "0.00")

                        glbSQL = "UPDATE SaldoLocalFisico SET "
                        glbSQL = glbSQL & "sldQuantidade = " & _
                            supConverteNumeroFormatoAmericano(Format6(dblQuantidade, _
                            glbMascaraQtdeMaterial.Mascara))
                        glbSQL = glbSQL & ", sldValor = " & _
                            supConverteNumeroFormatoAmericano(Format6(dblValor, "0.00"))
                        glbSQL = glbSQL & " WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value

                    End If

                    ' Runs whichever INSERT or UPDATE the branch above built.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DYNASET_CONSISTENTE, _
                        glbPlataforma) Then
                        Call supRollback()
                        GoTo Erro
                    End If

                    ' Closed on every pass so the next location's query can reopen the same shared
                    ' recordset.
                    snpSaldoLocalFisico.Close()

                    snpMovimentoLocalFisico.MoveNext()
                End While

                snpMovimentoLocalFisico.Close()

                ' The location rows are deleted only after their quantities have been returned to
                ' SaldoLocalFisico.
                glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DYNASET_CONSISTENTE, glbPlataforma) Then
                    Call supRollback()
                    GoTo Erro
                End If

                ' Writes an audit entry with the key movement fields, the system version and the
                ' integration flag. If logging fails, the whole reversal is rolled back.
                If supLogAtualizacao(My.Forms.mdiPrincipal.mnuEntregaAFcetil, _
                    "EXC MOVIMENTO ENTREGA-cdAlmoxarifado:" & _
                    mskcdAlmoxarifado.Text & ";cdMaterial:" & snpMovimento("cdMaterial").Value & _
                    ";QtdeOperacao:" & snpMovimento("qtdeSaida").Value & _
                    ";dtMovimento:" & snpMovimento("dtMovimento").Value & _
                    ";nrLancamento:" & snpMovimento("nrLancamento").Value & _
                    ";nrDocumento:" & snpMovimento("nrDocumento").Value & _
                    ";nrVersao:" & [AS].Comum.clsVersaoSistema.CompletaFormatada & _
                    ";Integrado-CP:" & If(glfIntegradoCP, "SIM", "NAO")) = False Then
                    Call supRollback()
                    GoTo Erro
                End If

                snpMovimento.MoveNext()
            End While

            snpMovimento.Close()

            ' Deletes this material's delivery rows once all of their child rows have been
            ' handled.
            glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
            glbSQL = glbSQL & " AND cdOperacao = 1 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(txtnrRequisicao.Text) & """"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.DYNASET_CONSISTENTE, glbPlataforma) Then
                Call supRollback()
                GoTo Erro
            End If
        Next

        ' Cleared so that any text found after a failed recalculation comes from
        ' funRecalculaMovimento.
        glfMensagem = ""
        Dim GLBProgresso As SULibrary.clsProgresso = subCriaJanelaProgresso()
        ' The progress bar counts materials, one step per entry of locMaterial.
        GLBProgresso.ValorMaximo = UBound6(locMaterial, 1)
        GLBProgresso.MostraJanela()

        For locIndice = 1 To UBound6(locMaterial, 1)

            ' Recalculates each material from the movement date onward inside the same
            ' transaction. On failure it rolls back, hides the progress window, shows the returned
            ' message if there is one, and ends at Err_Critico.
            If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, _
                locMaterial(locIndice).cdMaterial, CDate6(mskdtMovimento.FormattedText), glfMensagem, _
                glfIntegradoCP, "Entrega de Material AF") Then

                Call supRollback()

                GLBProgresso.EscondeJanela()

                If glfMensagem <> "" Then
                    Call supSMsgBox(glfMensagem, vbExclamation)
                Else
                    GoTo Err_Critico
                End If

                GoTo Err_Critico

            End If

            If glfIntegradoCP Then
                ' Uses the nrLancamento stored earlier by subPreencheNumeroLancamentoMaterial to
                ' queue the adjustment entries for this material.
                Call glfEngrenagemCM.InsereLancamentosAcerto(locMaterial(locIndice).cdMaterial, locMaterial(locIndice).nrLancamento)
            End If

            GLBProgresso.Valor = locIndice

        Next

        GLBProgresso.EscondeJanela()

        If glfIntegradoCP Then
            ' Writes the queued entries before the commit, so a failure here also undoes all stock
            ' changes. The engine is disconnected on both outcomes.
            If Not glfEngrenagemCM.GravaLancamentos("Estorno de Transferência de Almoxarifado", _
                True, modCMLIB.glbJustificativaEstorno, CDate(modCMLIB.glbDtEstorno)) Then
                Call glfEngrenagemCM.Desconectar()
                Call supRollback()
                Call supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                GoTo Erro
            End If
            Call glfEngrenagemCM.Desconectar()
        End If

        ' Commits only after every step has succeeded, then falls through to Erro to clear the
        ' form.
        Call supCommitTrans()

' Reached on success and on handled failures. Any rollback has already been done by the jumping
' code.
Erro:

        DoEvents6()
        Call supLimpaForm(Form)
        Exit Sub

' Reached when funGravaSaidaCMxAF fails, and closes snpMovimento while it is still open.
Err_Cancela:

        Call supRollback()

        On Error Resume Next
        snpMovimento.Close()

        DoEvents6()
        Call supLimpaForm(Form)
        Exit Sub

Err_Handler:

        ' A result of 1 retries the failing statement. A result of 2 rolls back, clears the form
        ' and leaves. Any other value falls through into Err_Critico, which rolls back.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                On Error Resume Next
                Call supRollback()
                DoEvents6()
                Call supLimpaForm(Form)
                Exit Sub
        End Select

' Reached directly, or when supVerificaErro returns neither 1 nor 2. Errors are ignored during
' cleanup so the rollback and the form reset always run.
Err_Critico:

        On Error Resume Next
        Call supRollback()

        DoEvents6()
        Call supLimpaForm(Form)

        Exit Sub

' Active only as the handler before the switch to Resume Next, when no transaction is open, so it
' just shows the translated error.
Err_:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub



End Class
