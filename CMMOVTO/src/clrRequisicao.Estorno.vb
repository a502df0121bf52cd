' Reverses a material requisition for one warehouse. It first checks each material, reloads the
' screen data and confirms the user may reverse. It then deletes the Requisicao row and the
' Movimento rows of operations 1 and 2 with the same document number, along with their expiry,
' lot/location and physical location rows, adding the quantities back to the balances. When public
' accounting integration is active, it queues entries through glfEngrenagemCM, validates them and
' records them under the reversal year. The database work between supBeginTrans and supCommitTrans
' is one transaction, and every failing step rolls back and ends at FimEstorno, which clears the
' form.
Imports SULibrary.modSUSQL
Imports [AS].Comum.modXLIB
Imports CM.Comum.modCMLIB
Imports CM.Comum.modMENSAGEM
Imports CM.Comum.modRECALC
Imports [AS].Comum.modPROCURA
Imports SULibrary.modSULIB
Imports [AS].Comum
Imports SUControls
Imports CM.Comum
Imports CM.Comum.modCMUG
Imports CM.Comum.modCOTAS
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VisualBasic6_Support

Partial Public Class clrRequisicao
    Inherits SULibrary.SUControlador

#Region " Subs e Funções Containers váriaveis "

    ''' <summary>
    ''' Works only through side effects on the database, the accounting engine and the form. The
    ''' error handling changes as the sub proceeds: ErroEstorno covers the initial checks, then
    ''' close errors are ignored, and from the recordset phase on errors go to ErroRecordSet.
    ''' </summary>
    Private Sub subEstorno()
        On Error GoTo ErroEstorno

        Dim locMovimentoVE As New clsMaterialVencimento

        ' locMaterial is read from index 1 to UBound6. If any material fails funVerificaMaterial,
        ' the sub exits before anything has been changed.
        For locIndice = 1 To UBound6(locMaterial, 1)
            If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then
                Exit Sub
            End If
        Next

        ' Some of these recordsets may not be open. Resume Next makes the closes best-effort, so
        ' any left open by an earlier run are released before they are reopened below.
        On Error Resume Next

        snpMovimento.Close()
        SnpRequisicao.Close()
        snpMovimentoVencimento.Close()
        snpMaterialVencimento.Close()
        snpxRef.Close()
        snpMaterialVencimento.Close()
        snpMovimentoLocalFisico.Close()
        snpSaldoLocalFisico.Close()

        ' If the screen data for the movement date cannot be loaded, nothing has been written yet,
        ' so the sub simply exits.
        If Not funCarregaTelaDadosEstorno(CDate(mskdtMovimento.Text)) Then Exit Sub

        'Verifica se integrado com Contabilidade Publica 
        glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CDate(glbDtEstorno)))
        'Verifica se data de movimento do estorno é de ano anteriror a data de estorno
        glfDtMovimentoAnoAnterior = False
        ' Compares only the years. For example, a movement from the previous year reversed this
        ' year sets the flag, and the accounting entries are then dated with glbDtEstorno and
        ' passed 1 as their last argument instead of 0.
        If Year(mskdtMovimento.Text) < Year(glbDtEstorno) Then
            glfDtMovimentoAnoAnterior = True
        End If

        ' A pending requisition can be reversed only if no delivery is recorded.
        ' funRequisicaoEntregue fills locEntrega, and a nonzero value means the requisition was
        ' delivered in whole or in part. A failed lookup returns focus to the number field
        ' instead.
        If glbinRequisicaoPendente = True Then
            If Not funRequisicaoEntregue(CInt(mskcdAlmoxarifado.Text), txtnrRequisicao.Text, , locEntrega) Then
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            Else
                If locEntrega <> 0 Then
                    supSMsgBox("Requisição já foi atendida no todo ou em parte. Estorno não pemitido.", vbExclamation)
                    supLimpaForm(Me.Form)
                    Exit Sub
                End If
            End If
        End If

        ' Every exit path from here on resets the pointer to normal.
        Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' The check is made against the button bar menu under the "Estorna" action. A refusal
        ' leaves before any database work.
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then
            Screen6.MousePointer = vbNormal
            Exit Sub
        End If

        ' From here, errors go to ErroRecordSet, which can retry the failing statement with
        ' Resume.
        On Error GoTo ErroRecordSet

        ' Not binds tighter than And, so this reads as integrated And (not pending Or immediate
        ' delivery). The same condition gates the entries inside the movement loop and the
        ' adjustment entries after recalculation.
        If glfIntegradoCP And (Not glbinRequisicaoPendente Or chkEntregaImediata.Value = vbChecked) Then

            ' Called once, before any InsereLancamento call of this reversal.
            glfEngrenagemCM.InicializaLancamentos()
            ' Procura na tabela movimento a nota
            glbSQL = "Select NrLancamentoContabil FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " And (cdOperacao = 1 Or cdOperacao = 2)"
            ' The document number is wrapped in double quotes, and any embedded double quote is
            ' doubled. For example, A"1 becomes "A""1".
            glbSQL = glbSQL & " And nrDocumento = " & Chr(34) & Replace(txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
            glbSQL = glbSQL & " And NrLancamentoContabil > 0 "

            If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adOpenDynamic, glbPlataforma, snpMovimento) Then
                supRollback()
                GoTo FimEstorno
            End If

            ' No row means no movement of this requisition carries an accounting number above
            ' zero. In that case each material gets type 8 entries, plus types 16 and 17 when
            ' later movements exist, all with the fixed value 0.01.
            If snpMovimento.EOF Then
                'Preenchendo lancamentos de contabilidade publica 
                Dim locUgAlmox As Short
                locUgAlmox = funProcuraUGAlmoxarifado(CInt(mskcdAlmoxarifado.Text), glfMensagem)
                For locIndice = 1 To UBound6(locMaterial, 1)
                    If glfDtMovimentoAnoAnterior Then
                        'Estorno de setembro 2015 então NP de movimento 
                        'refere-se a setembro de 2014 sendo registrada 
                        'em 2014 enviar como se fosse integrado 
                        glfEngrenagemCM.InsereLancamento(8, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01@, CDate(glbDtEstorno), CInt(locUgAlmox), "", CStr(0), -1, 0, enumTipoExecucao_DLL.EstornoDeMovimentacao, 1)

                        ' Types 16 and 17 are added only when glbDtAnterior is set and the
                        ' material has movements after the reversal date.
                        If glbDtAnterior And funPossuiMovimentosFuturosMaterial(CInt(mskcdAlmoxarifado.Text), locMaterial(locIndice).cdMaterial, CDate6(glbDtEstorno)) Then
                            glfEngrenagemCM.InsereLancamento(16, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01@, CDate(glbDtEstorno), CInt(locUgAlmox), "", CStr(0), -1, 0, enumTipoExecucao_DLL.EstornoDeMovimentacao, 0)
                            glfEngrenagemCM.InsereLancamento(17, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01@, CDate(glbDtEstorno), CInt(locUgAlmox), "", CStr(0), -1, 0, enumTipoExecucao_DLL.EstornoDeMovimentacao, 0)
                        End If
                    Else
                        glfEngrenagemCM.InsereLancamento(8, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01@, CDate(mskdtMovimento.Text), CInt(locUgAlmox), "", CStr(0), -1, 0, enumTipoExecucao_DLL.EstornoDeMovimentacao, 0)

                        ' In the current-year case, the future-movement check and the entry dates
                        ' use the movement date instead of glbDtEstorno.
                        If glbDtAnterior And funPossuiMovimentosFuturosMaterial(CInt(mskcdAlmoxarifado.Text), locMaterial(locIndice).cdMaterial, CDate(mskdtMovimento.Text)) Then
                            glfEngrenagemCM.InsereLancamento(16, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01@, CDate(mskdtMovimento.Text), CInt(locUgAlmox), "", CStr(0), -1, 0, enumTipoExecucao_DLL.EstornoDeMovimentacao, 0)
                            glfEngrenagemCM.InsereLancamento(17, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(locMaterial(locIndice).cdMaterial), 0.01@, CDate(mskdtMovimento.Text), CInt(locUgAlmox), "", CStr(0), -1, 0, enumTipoExecucao_DLL.EstornoDeMovimentacao, 0)
                        End If
                    End If
                Next locIndice

                'Gerencia a conexão 

                If glfDtMovimentoAnoAnterior Then
                    ' The connection year matches the dates given to the entries above: the
                    ' reversal year for a prior-year movement, otherwise the movement year.
                    glfEngrenagemCM.Conectar(Year((glbDtEstorno)))
                Else
                    glfEngrenagemCM.Conectar(Year(mskdtMovimento.Text))
                End If

                ' Invalid accounts stop the reversal before the transaction begins. No rollback is
                ' needed here, and FimEstorno clears the form.
                If Not glfEngrenagemCM.ValidaContasLancamentos Then
                    glfEngrenagemCM.Desconectar()
                    supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                    GoTo FimEstorno
                End If

            End If
            ' Closed so that snpMovimento can be reopened below with all columns.
            snpMovimento.Close()

        End If

        ' From here, every failure either calls supRollback or reaches ErroRollBack.
        supBeginTrans()

        ' Regra para acerto do saldo no Bloqueio
        Dim locMat As String = ""

        For locIndice = 1 To UBound6(locMaterial, 1)
            ' Builds a comma list of codes. For example, materials 10 and 25 give "10, 25, ",
            ' which is trimmed below to "10, 25".
            locMat = locMat & locMaterial(locIndice).cdMaterial & ", "
        Next

        ' An empty material list leaves locMat blank, and the block adjustment is skipped.
        If locMat <> "" Then
            locMat = Left(locMat, Len6(locMat) - 2)
            ' A failure here jumps to ErroRollBack, which rolls back and clears the form without
            ' showing a message.
            If Not funBloqueioWith(CInt(mskcdAlmoxarifado.Text), locMat, False) Then
                GoTo ErroRollBack
            End If
        End If

        ' Immediate delivery also produced a receipt, so the row for locRecibo is removed. Single
        ' quotes in it are doubled for the SQL literal.
        If chkEntregaImediata.Value = vbChecked Then
            glbSQL = "DELETE FROM Recibo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            glbSQL = glbSQL & " And nrRecibo = " & "'" & Replace(locRecibo, "'", "''") & "'"

            If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adExecuteNoRecords, glbPlataforma) Then
                supRollback()
                GoTo FimEstorno
            End If
        End If

        ' VALIDAÇÃO DO CÓDIGO DE COTA
        If glbCotasConsumo.UTILIZA_COTASCONSUMO Then
            ' Each material is returned to its quota with operation "E". The year and month come
            ' from the movement date, so a March movement gives pMes 3 after the "00" format. A
            ' blank qtdePedida counts as 0.
            For locIndice = 1 To UBound6(locMaterial, 1)
                With pCota
                    .tpOperacao = "E"
                    .pAno = CShort(Year(CDate(mskdtMovimento.Text)))
                    .pMes = CShort(Format6(Month(CDate(mskdtMovimento.Text)), "00", 0, 0))
                    .pcdLocalReduzido = CInt(mskcdLocalReduzido.Text)
                    .pcdMaterial = CInt(locMaterial(locIndice).cdMaterial)
                    .pqtdePedida = CDec(If(locMaterial(locIndice).qtdePedida = "", 0, locMaterial(locIndice).qtdePedida))
                End With

                ' Any quota refusal undoes everything deleted so far.
                If Not funControleCotas(pCota, tmpControle) Then
                    supRollback()
                    GoTo FimEstorno
                End If
            Next
        End If

        ' The header row goes first, and its movements are handled next.
        glbSQL = "DELETE FROM Requisicao WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & " AND nrRequisicao = " & Chr(34) & Replace(txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)

        If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adExecuteNoRecords, glbPlataforma) Then
            supRollback()
            GoTo FimEstorno
        End If

        'Procura os registros com movimentação 
        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & " AND (cdOperacao = 1 OR cdOperacao = 2)"
        glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & Replace(txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)

        Dim locAtualizou As Boolean
        ' Reopened with all columns, because the loop reads cost, quantity, material and number
        ' fields from each row.
        If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adOpenDynamic, glbPlataforma, snpMovimento) Then
            supRollback()
            GoTo FimEstorno
        End If

        ' For each movement, the loop records the reversal, queues its accounting entry, restores
        ' stock details when stock actually left, and writes a log line.
        While Not snpMovimento.EOF

            ' Runs for every movement, whether or not accounting integration is active.
            If Not funGravaMovimentoEstorno(snpMovimento("nrLancamento").Value) Then
                supRollback()
                GoTo FimEstorno
            End If

            If glfIntegradoCP And (Not glbinRequisicaoPendente Or chkEntregaImediata.Value = vbChecked) Then

                Dim xNrLancamentoCP As Integer
                Dim xValorTmpContabil As Decimal
                ' A Null accounting number is passed as 0 to the lookup.
                xNrLancamentoCP = glfEngrenagemCM.funProcuraNrLancamentoCP(CInt(If(IsNull(snpMovimento("nrLancamentoContabil")), 0, _
                                                                           snpMovimento("nrLancamentoContabil").Value)))
                ' The cost chosen is the contabilized average if nonzero, else the average cost if
                ' nonzero, else the item cost. For example, values 0, 2.50 and quantity 4 give an
                ' entry of 10.00, formatted "0.00".
                xValorTmpContabil = snpMovimento("vlCustoItem").Value
                If snpMovimento("vlCustoMedioContabilizado").Value <> 0 Then
                    xValorTmpContabil = snpMovimento("vlCustoMedioContabilizado").Value
                ElseIf snpMovimento("vlCustoMedio").Value <> 0 Then
                    xValorTmpContabil = snpMovimento("vlCustoMedio").Value
                End If

                ' A nonzero number means the original posting was found. Current-year type 1
                ' entries then reference it, while prior-year entries pass 0 and end with 1.
                If xNrLancamentoCP Then
                    glfHistorico = "Requisição de Material - CM (Estorno)" & Chr(13) & Chr(10) & _
                                   "Número da Requisição: " & txtnrRequisicao.Text & Chr(13) & Chr(10) & _
                                   "Data da Emissão: " & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & Chr(13) & Chr(10) & _
                                   "Órgão Requisitante: " & mskcdLocalReduzido.Text & " - " & mskcdLocalReduzido.Description & Chr(13) & Chr(10) & _
                                   "Projeto: " & mskcdProjeto.Text & " - " & mskcdProjeto.Description

                    If glfDtMovimentoAnoAnterior Then
                        glfEngrenagemCM.InsereLancamento(1, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(snpMovimento("cdMaterial").Value), Format6(xValorTmpContabil * CDec(snpMovimento("qtdeRequisitada").Value), "0.00", 0, 0), CDate(glbDtEstorno), funProcuraUGAlmoxarifado(CInt(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, "0", snpMovimento("nrLancamento").Value, 0, enumTipoExecucao_DLL.EstorDeRequisicao, 1)
                    Else
                        glfEngrenagemCM.InsereLancamento(1, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(snpMovimento("cdMaterial").Value), Format6(xValorTmpContabil * CDec(snpMovimento("qtdeRequisitada").Value), "0.00", 0, 0), CDate(glbDtEstorno), funProcuraUGAlmoxarifado(CInt(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, "0", snpMovimento("nrLancamento").Value, xNrLancamentoCP, enumTipoExecucao_DLL.EstorDeRequisicao, 0)
                    End If
                    ' Stores the movement number against its material in locMaterial.
                    ' InsereLancamentosAcerto reads it back after recalculation.
                    subPreencheNumeroLancamentoMaterial(locMaterial, snpMovimento("cdMaterial").Value, snpMovimento("nrLancamento").Value)
                Else
                    ' With no original posting, the history is worded as an inventory adjustment.
                    ' The organ code comes from the movement row, and the project description is
                    ' looked up.
                    glfHistorico = "Acerto de Inventário referente a Requisição de Material - CM " & Chr(13) & Chr(10) & _
                                   "Número da Requisição: " & txtnrRequisicao.Text & Chr(13) & Chr(10) & _
                                   "Data da Emissão: " & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & Chr(13) & Chr(10) & _
                                   "Órgão Requisitante: " & snpMovimento("cdOrgaoReduzido").Value & " - " & mskcdLocalReduzido.Description & vbCrLf & _
                                   "Projeto: " & mskcdProjeto.Text & " - " & funProcuraDsProjeto(mskcdProjeto.Text)

                    If glfDtMovimentoAnoAnterior Then
                        glfEngrenagemCM.InsereLancamento(1, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(snpMovimento("cdMaterial").Value), Format6(xValorTmpContabil * CDec(snpMovimento("qtdeRequisitada").Value), "0.00", 0, 0), CDate(glbDtEstorno), funProcuraUGAlmoxarifado(CInt(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, "0", snpMovimento("nrLancamento").Value, 0, enumTipoExecucao_DLL.EstorDeRequisicao, 1)

                    Else
                        ' In the current year without an original posting, the entry type is 8
                        ' instead of 1.
                        glfEngrenagemCM.InsereLancamento(8, CInt(mskcdAlmoxarifado.Text), funProcuraClassificacaoMaterial(snpMovimento("cdMaterial").Value), Format6(xValorTmpContabil * CDec(snpMovimento("qtdeRequisitada").Value), "0.00", 0, 0), CDate(glbDtEstorno), funProcuraUGAlmoxarifado(CInt(mskcdAlmoxarifado.Text), glfMensagem), glfHistorico, "0", snpMovimento("nrLancamento").Value, 0, enumTipoExecucao_DLL.EstorDeRequisicao, 0)
                    End If
                    subPreencheNumeroLancamentoMaterial(locMaterial, snpMovimento("cdMaterial").Value, snpMovimento("nrLancamento").Value)

                End If
            End If

            '#########################  INICIO REQUISIÇÃO PENDENTE  ###############################

            If glbinRequisicaoPendente = 0 Or chkEntregaImediata.Value = vbChecked Then

                ' Loads the expiry rows this movement consumed, so that their quantities can be
                ' returned to the lot balances.
                glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdMaterial = " & snpMovimento("cdMaterial").Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimento("cdAlmoxarifado").Value
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adOpenDynamic, glbPlataforma, snpMovimentoVencimento) Then
                    supRollback()
                    GoTo FimEstorno
                End If

                While Not snpMovimentoVencimento.EOF
                    ' Inicializa loads the lot record for warehouse, material and lot. An ID above
                    ' 0 means the record exists, so the quantity is added back, for example 5 + 3
                    ' = 8. Otherwise the balance starts at the moved quantity.
                    If Not locMovimentoVE.Inicializa(CInt(mskcdAlmoxarifado.Text), snpMovimentoVencimento("cdMaterial").Value, snpMovimentoVencimento("nrLote").Value) Then
                        supRollback()
                        GoTo FimEstorno
                    End If

                    ' The validity date is taken from the movement row even when the lot already
                    ' exists.
                    locMovimentoVE.dtValidade = CDate(snpMovimentoVencimento("dtValidade").Value)

                    If locMovimentoVE.ID > 0 Then
                        locMovimentoVE.sldQuantidade = locMovimentoVE.sldQuantidade + snpMovimentoVencimento("qtdeMovimentada").Value
                    Else
                        locMovimentoVE.sldQuantidade = snpMovimentoVencimento("qtdeMovimentada").Value
                    End If

                    If Not locMovimentoVE.Grava() Then
                        supRollback()
                        GoTo FimEstorno
                    End If

                    snpMovimentoVencimento.MoveNext()
                End While
                snpMovimentoVencimento.Close()

                ' Deleted only after every expiry row has been restored, so a row cannot be
                ' returned twice.
                glbSQL = "DELETE FROM MovimentoVencimento WHERE cdMaterial = " & snpMovimento("cdMaterial").Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimento("cdAlmoxarifado").Value
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adExecuteNoRecords, glbPlataforma) Then
                    supRollback()
                    GoTo FimEstorno
                End If

                ' Removes the lot/location rows for the same material and movement number.
                If Not funExcluiMovimentoLoteLocal(snpMovimento("cdAlmoxarifado").Value, snpMovimento("cdMaterial").Value, snpMovimento("nrLancamento").Value) Then
                    supRollback()
                    GoTo FimEstorno
                End If

                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdMaterial = " & snpMovimento("cdMaterial").Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & snpMovimento("cdAlmoxarifado").Value
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adOpenDynamic, glbPlataforma, snpMovimentoLocalFisico) Then
                    supRollback()
                    GoTo FimEstorno
                End If

                ' Each physical location row of the movement updates the balance at its own
                ' location.
                While Not snpMovimentoLocalFisico.EOF
                    glbSQL = "SELECT * FROM SaldoLocalFisico WHERE cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                    glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                    If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adOpenDynamic, glbPlataforma, snpSaldoLocalFisico) Then
                        supRollback()
                        GoTo FimEstorno
                    End If

                    ' If the location has no balance row, one is inserted with the row's
                    ' sldQuantidade and a value of quantity times vlCusto. Otherwise qtdeSaida is
                    ' added back, for example 10 + 2 = 12 at cost 1.5, giving 18.00. Numbers are
                    ' formatted with the mask and then converted to the American decimal format
                    ' for SQL.
                    If snpSaldoLocalFisico.EOF Then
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
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(snpMovimentoLocalFisico("sldQuantidade").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formato), 0, 0))
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(snpMovimentoLocalFisico("sldQuantidade").Value * snpMovimentoLocalFisico("vlCusto").Value, "0.00", 0, 0))
                        glbSQL = glbSQL & ")"
                    Else
                        ' locsldQuantidade holds the formatted sum and is reused for both the
                        ' quantity and the value in the UPDATE.
                        locsldQuantidade = Format6(snpSaldoLocalFisico("sldQuantidade").Value + snpMovimentoLocalFisico("qtdeSaida").Value, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formato), 0, 0)
                        glbSQL = "UPDATE SaldoLocalFisico SET "
                        glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formato), 0, 0))
                        glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade * snpMovimentoLocalFisico("vlCusto").Value, "0.00", 0, 0))
                        glbSQL = glbSQL & " WHERE "
                        glbSQL = glbSQL & " cdMaterial = " & snpMovimentoLocalFisico("cdMaterial").Value
                        glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                    End If
                    If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adExecuteNoRecords, glbPlataforma) Then
                        supRollback()
                        GoTo FimEstorno
                    End If

                    ' Closed on each pass because the next location reopens it with a different
                    ' query.
                    snpSaldoLocalFisico.Close()
                    snpMovimentoLocalFisico.MoveNext()
                End While

                snpMovimentoLocalFisico.Close()

                ' Deleted after the balances have been restored from these rows.
                glbSQL = "DELETE FROM MovimentoLocalFisico WHERE cdMaterial = " & snpMovimento("cdMaterial").Value
                glbSQL = glbSQL & " AND cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value

                If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adExecuteNoRecords, glbPlataforma) Then
                    supRollback()
                    GoTo FimEstorno
                End If

            End If

            '#########################  FIM REQUISIÇÃO PENDENTE  ###############################

            ' LOG DE ATUALIZAÇAO
            'Acrescentando a varivel cdMaterial para o log
            If Not supLogAtualizacao(mdiPrincipal.mnuDReqMaterial, "EXC MOVIMENTO REQUISIÇÃO;" & _
                                                                   "cdAlmoxarifado:" & mskcdAlmoxarifado.Text & ";" & _
                                                                   "cdMaterial:" & snpMovimento("cdMaterial").Value & ";" & _
                                                                   "QtdeOperacao:" & snpMovimento("qtdeRequisitada").Value & ";" & _
                                                                   "dtMovimento:" & snpMovimento("dtMovimento").Value & ";" & _
                                                                   "nrLancamento:" & snpMovimento("nrLancamento").Value & ";" & _
                                                                   "nrDocumento:" & snpMovimento("nrDocumento").Value & ";" & _
                                                                   "nrVersao:" & clsVersaoSistema.CompletaFormatada & ";" & _
                                                                   "Integrado-CP:" & If(glfIntegradoCP, "SIM", "NAO")) Then
                ' A failed log write also undoes the whole reversal, so a committed run has a log
                ' line for every deleted movement.
                supRollback()
                GoTo FimEstorno
            End If

            snpMovimento.MoveNext()
        End While

        snpMovimento.Close()

        ' The movements are deleted only after the loop, because the loop reads them through
        ' snpMovimento.
        glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
        glbSQL = glbSQL & " AND (cdOperacao = 1 or cdOperacao = 2)"
        glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & Replace(txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
        If Not supCreateRecordset(glbSQL, normal, glbDatabase, glbDataBaseODBC, adExecuteNoRecords, glbPlataforma) Then
            supRollback()
            GoTo FimEstorno
        End If

        'Recalcular as Quantidades no Movimento
        Dim locJanelaProgresso As SULibrary.clsProgresso
        locJanelaProgresso = subCriaJanelaProgresso()
        locJanelaProgresso.MostraJanela()
        ' The progress maximum is the material count, and Valor advances by one per material.
        locJanelaProgresso.ValorMaximo = UBound6(locMaterial, 1)

        For locIndice = 1 To UBound6(locMaterial, 1)
            ' Recalculates each material from the movement date onward. A failure rolls back,
            ' hides the window and shows glfStrMensagem if it is not empty.
            If Not funRecalculaMovimento(mskcdAlmoxarifado.Text, locMaterial(locIndice).cdMaterial, CDate6(mskdtMovimento.FormattedText), glfStrMensagem, glfIntegradoCP, "Estorno Requisição") Then
                supRollback()
                locJanelaProgresso.EscondeJanela()
                If glfStrMensagem <> "" Then
                    supSMsgBox(glfStrMensagem, vbExclamation)
                End If
                GoTo FimEstorno
            End If

            ' Set once any recalculation succeeds. The check at the end uses it to decide whether
            ' ExcluiLancamentosAcerto runs.
            locAtualizou = True

            ' GLPI: 6998
            If glfIntegradoCP Then
                ' chkEntregaImediata.Value is used here as a truth value, matching the vbChecked
                ' test used elsewhere.
                If Not glbinRequisicaoPendente Or chkEntregaImediata.Value Then
                    glfEngrenagemCM.InsereLancamentosAcerto(locMaterial(locIndice).cdMaterial, locMaterial(locIndice).nrLancamento)
                End If
            End If

            locJanelaProgresso.Valor = locIndice
        Next locIndice

        locJanelaProgresso.EscondeJanela()

        'Grava o Lançamento - Crédito e Débito
        'GLPI: 6998
        'Executa a procedure somente se NÂO for lançto. de estorno 
        'de materiais vindos de Requisição com status de Pendente
        If glfIntegradoCP AndAlso glbinRequisicaoPendente = False Then

            ' Entries are recorded under the reversal year, with glbJustificativaEstorno and
            ' glbDtEstorno. Pending requisitions never reach this block.
            glfEngrenagemCM.Conectar(Year(glbDtEstorno))

            ' A failure disconnects before rolling back and then shows the engine's message.
            If Not glfEngrenagemCM.GravaLancamentos("Estorno de Requisição de Material", True, glbJustificativaEstorno, CDate(glbDtEstorno)) Then
                glfEngrenagemCM.Desconectar()
                supRollback()
                supSMsgBox(glfEngrenagemCM.MsgRetorno, vbExclamation)
                GoTo FimEstorno
            End If
            glfEngrenagemCM.Desconectar()

        ElseIf locAtualizou Then
            ' Reached when integration is off or the requisition was pending, provided at least
            ' one recalculation succeeded.
            glfEngrenagemCM.ExcluiLancamentosAcerto()
        End If

        'Finaliza a transação da estorno da requisição
        supCommitTrans()

' Shared by the successful commit and the failure paths, so the form is cleared after every
' outcome.
FimEstorno:
        Screen6.MousePointer = vbNormal
        supLimpaForm(Me.Form)
        Exit Sub

ErroRecordSet:
        ' Case 1 retries the failed statement with Resume and Case 2 rolls back and leaves.
        ' Any other result has no Case and falls through into ErroRollBack, which rolls back and
        ' clears the form.
        Select Case supVerificaErro(Err)
            Case MSGError.Tratada
                Resume
            Case MSGError.Desabilitada
                supRollback()
                supLimpaForm(Me.Form)
                Screen6.MousePointer = vbNormal
                Exit Sub
        End Select

' Reached from a failed funBloqueioWith or by falling through from ErroRecordSet. Resume Next
' keeps a failing rollback from re-entering the handler.
ErroRollBack:
        On Error Resume Next
        supRollback()
        Screen6.MousePointer = vbNormal
        supLimpaForm(Me.Form)
        Exit Sub

' Handles errors raised before the recordset phase, when no data has been changed. It therefore
' only shows the translated error and resets the pointer, leaving the form as it was.
ErroEstorno:
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Screen6.MousePointer = vbNormal
        Exit Sub
        Resume

    End Sub

#End Region

End Class
