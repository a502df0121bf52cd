' Requisição de Material (AF): the recording that frmRequisicaoAF's Grava button calls and the
' reversal its Estorna button calls (sbbButtonBar_OutrosEventos → cmdEstornoClick), both missing
' in the first commit's controller. Written from what the controller loads back
' (txtnrRequisicao_Leave: a Requisicao row, Movimento rows of operation 1 under the requisition
' with nrRecibo " ", their MovimentoLocalFisico/MovimentoVencimento rows and cdTqCombustivel),
' from what it gathers while typing (locMaterial, locMaterialLocalFisico, locMaterialVencimento)
' and after the delivery and reversal of clrEntregaMaterialAF: without pending requisitions
' (glbinRequisicaoPendente) the items leave stock at once and go to the AF integration.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports CM.Comum.modGRAVA
Imports CM.Comum.modRECALC
Imports [AS].Comum.modPROCURA
Imports [AS].Comum.modXLIB
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrRequisicaoAF

    Public Sub sbbButtonBar_Grava()
        Dim locAlmoxarifado As Short
        Dim locDtMovimento As Date
        Dim locNumeroGerado As Boolean
        ' The requisition is recorded as delivered unless pending requisitions are enabled. When
        ' pending, each item is stored only as requested, with zero cost and zero supplied
        ' quantity, and no stock, lot, location or AF movement is made here.
        Dim locEntregue As Boolean = Not glbinRequisicaoPendente
        Dim locNrLanc As Integer
        Dim locQtde, locCusto As Decimal

        Try
            If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub
            If Not ValidaCampos() Then Exit Sub
            ' Item arrays are used from index 1, so an upper bound of 0 means no item was typed.
            If UBound6(locMaterial, 1) = 0 Then
                supSMsgBox("Material da requisição não digitado.", vbExclamation + vbOKOnly)
                supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If
            ' Every item's material is checked before the transaction opens, so the first refusal
            ' stops the save with nothing written.
            For locIndice = 1 To UBound6(locMaterial, 1)
                If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
            Next
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            locAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
            locDtMovimento = CDate(mskdtMovimento.FormattedText).Date
            ' Evaluated for the year of the movement date and kept in the class field before any
            ' write happens.
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(locDtMovimento)))
            ' Accounts are validated only when the items leave stock now. A pending requisition
            ' produces no cost or stock exit in this method.
            If locEntregue AndAlso Not funValidaContasLancamentoContabil(locMaterial, locDtMovimento, False, False) Then Exit Sub

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' The per-warehouse lock is taken inside the transaction and before the number is
            ' drawn. The next requisition number is therefore read under the lock and held until
            ' commit or rollback.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz

            ' An empty field means a number is generated. Only in that case is the user told the
            ' number after the commit.
            locNumeroGerado = String.IsNullOrEmpty(txtnrRequisicao.Text)
            txtnrRequisicao.Text = funProximaRequisicao(locAlmoxarifado, Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0), txtnrRequisicao.Text, glfMensagem)
            ' Val gives 0 for an empty or non-numeric result, which means no number was obtained.
            ' The rollback releases the lock, and the message left in glfMensagem is shown when
            ' one was set.
            If Val(txtnrRequisicao.Text) = 0 Then
                supRollback()
                VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                supSMsgBox(If(glfMensagem = "", "Erro na tentativa de localizar próxima requisição.", glfMensagem), vbExclamation + vbOKOnly)
                txtnrRequisicao.Clear()
                txtnrRequisicao.Enabled = True
                supVoltaCampo(txtnrRequisicao)
                Exit Sub
            End If
            ' With glbinRequisicaoGeral at 0, a number without a slash gets the movement year
            ' appended. For example, 15 becomes 15/ followed by the four-digit year.
            If glbinRequisicaoGeral = 0 AndAlso InStr(txtnrRequisicao.Text, "/") = 0 Then txtnrRequisicao.Text &= "/" & Format6(mskdtMovimento.FormattedText, "yyyy", 0, 0)

            ' A requisition of this screen is the AF system's: only this screen and Entrega de
            ' Materiais (AF) take it again (funSistemaDestinoReciboEntrega "AF"), the CM screens refuse it.
            supExecutaParametros("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, inAplicacao, cdLocalReduzido, cdProjeto, dtMovimento, dtRequisicao, idOrigem, dsObservacao, dsSistemaDestino)" &
                                 " VALUES (@p0, @p1, 'E', @p2, @p3, @p4, @p5, 0, ' ', 'AF')",
                                 locAlmoxarifado, txtnrRequisicao.Text, CInt(mskcdLocalReduzido.Text), CInt(mskcdProjeto.Text), locDtMovimento, CDate(mskdtEmissao.FormattedText).Date)

            ' Each item produces exactly one Movimento row. Everything after this loop depends on
            ' every item succeeding.
            For locIndice = 1 To UBound6(locMaterial, 1)
                With locMaterial(locIndice)
                    locQtde = CDec(.qtdePedida)
                    ' The cost is the average cost at the movement date, looked up only for
                    ' delivered items. The requested quantity is always kept, while the supplied
                    ' and output quantities are zero when pending.
                    locCusto = If(locEntregue, funProcuravlCustoMedioSaldoData(locAlmoxarifado, CInt(.cdMaterial), locDtMovimento, 0), 0D)
                    ' The returned launch number is the key for the tank update, the location and
                    ' lot movements, the AF read-back and the log line.
                    locNrLanc = funInsereMovimento(locAlmoxarifado, Enum_TipoOperacao.Requisicao, txtnrRequisicao.Text, CInt(.cdMaterial), locDtMovimento, locCusto,
                                                   locCusto, 0D, If(locEntregue, locQtde, 0D),
                                                   qtdeRequisitada:=locQtde, qtdeFornecida:=If(locEntregue, locQtde, 0D), dtEmissao:=mskdtEmissao.FormattedText,
                                                   cdOrgaoReduzido:=CInt(mskcdLocalReduzido.Text))
                    ' Appending "" before Val turns a Nothing or empty tank code into 0, so items
                    ' without a tank store 0.
                    supExecutaParametros("UPDATE Movimento SET cdTqCombustivel = @p0 WHERE nrLancamento = @p1", CInt(Val(.cdTanqueCombustivel & "")), locNrLanc)
                    ' The item keeps its launch number after the save.
                    .nrLancamento = locNrLanc

                    If locEntregue Then
                        ' Only location entries of this material with a non-zero quantity are
                        ' moved, each at the item's cost.
                        For i As Integer = 1 To UBound6(locMaterialLocalFisico, 1)
                            If Val(locMaterialLocalFisico(i).cdMaterial & "") = CInt(.cdMaterial) AndAlso Val(locMaterialLocalFisico(i).qtdeMaterial & "") <> 0 Then
                                subMovimentaLocalFisico(locAlmoxarifado, CInt(.cdMaterial), CInt(Val(locMaterialLocalFisico(i).cdLocalFisicoReduzido & "")), locDtMovimento, locNrLanc,
                                                        locCusto, CDec(locMaterialLocalFisico(i).qtdeMaterial), False)
                            End If
                        Next
                        ' Every lot entry matching the material is taken out of its lot. A refused
                        ' lot movement undoes the whole save, including items already written.
                        For i As Integer = 1 To UBound6(locMaterialVencimento, 1)
                            If Val(locMaterialVencimento(i).cdMaterial & "") = CInt(.cdMaterial) Then
                                If Not funMovimentaLote(locAlmoxarifado, CInt(.cdMaterial), locMaterialVencimento(i).lote, locMaterialVencimento(i).dtValidade, locDtMovimento,
                                                        locNrLanc, CDec(Val(locMaterialVencimento(i).qtdeMaterial & "")), False, Enum_TipoOperacao.Requisicao) Then GoTo Desfaz
                            End If
                        Next
                        ' Balances are recalculated from the movement date after the location and
                        ' lot exits and before the row is read back for AF.
                        If Not funRecalcula(locAlmoxarifado, CInt(.cdMaterial), locDtMovimento, "Requisição de Material - AF") Then GoTo Desfaz

                        ' The material handed out goes to the AF integration.
                        If Not supCreateRecordsetParametros("SELECT * FROM Movimento WHERE nrLancamento = @p0", snpMovimento, locNrLanc) Then GoTo Desfaz
                        ' The inserted row is read back and sent to AF as an exit of the full
                        ' quantity.
                        If Not funGravaSaidaCMxAF(snpMovimento, locQtde, enuTipoMovtoCMAF.Saida) Then GoTo Desfaz
                        snpMovimento.Close()
                    End If

                    ' The log is written inside the transaction, so a failed log line rolls back
                    ' the save as well.
                    If Not supLogAtualizacao(mdiPrincipal.mnuDReqAFcetil, "INC MOVIMENTO REQUISIÇÃO AF-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & .cdMaterial &
                                             ";QtdeOperacao:" & locQtde & ";dtMovimento:" & mskdtMovimento.FormattedText & ";nrLancamento:" & locNrLanc &
                                             ";nrDocumento:" & txtnrRequisicao.Text) Then GoTo Desfaz
                End With
            Next

            ' The commit happens only after every item has passed all its steps.
            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            If locNumeroGerado Then supSMsgBox("Requisição gravada sob número " & txtnrRequisicao.Text & ".", vbInformation + vbOKOnly)
            ' Printing is offered only in the variable and fixed modes. It runs after the commit
            ' and before the form is cleared, while the form still shows the saved requisition.
            If glbinImprimeRequisicao = TipoImpressaoMovimento.Variavel Or glbinImprimeRequisicao = TipoImpressaoMovimento.Fixo Then
                If supFMsgBox("Deseja imprimir a Requisição?", vbYesNo + vbQuestion, 0) = vbYes Then sbbButtonBar_Imprime()
            End If
            supLimpaForm(Me.Form)
            Exit Sub
' Reached by GoTo from any failed step. The rollback discards every row written so far and leaves
' the typed form in place.
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Reversal (the deletion, for this screen) of the requisition loaded: its movements are kept
    ''' in MOVIMENTOESTORNO with the justification typed, what was handed out goes back to its
    ''' physical locations and lots and to the AF integration, and the Requisicao row leaves.
    ''' </summary>
    Private Sub cmdEstornoClick()
        Dim locAlmoxarifado As Short = CShort(mskcdAlmoxarifado.Text)
        Dim locMovimentoAntigo As Boolean
        Dim locLinhas As New List(Of Object())
        Dim rs As DAORecordset = Nothing

        Try
            For locIndice = 1 To UBound6(locMaterial, 1)
                If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
            Next
            ' The reversal date and justification used below are read from glbDtEstorno and
            ' glbJustificativaEstorno after this call.
            If Not funCarregaTelaDadosEstorno(CDate(mskdtMovimento.Text)) Then Exit Sub
            ' A movement dated in an earlier year than the reversal date is treated as old. For
            ' example, movement year N-1 with reversal year N gives True.
            locMovimentoAntigo = Year(CDate(mskdtMovimento.Text)) < Year(CDate(glbDtEstorno))
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(CDate(glbDtEstorno))))
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then Exit Sub
            If Not funValidaContasLancamentoContabil(locMaterial, CDate(glbDtEstorno), True, locMovimentoAntigo) Then Exit Sub

            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz

            ' Only operation 1 or 2 rows of this requisition with a blank receipt number are
            ' reversed.
            If Not supCreateRecordsetParametros("SELECT nrLancamento, cdMaterial, qtdeFornecida, dtMovimento FROM Movimento WHERE cdAlmoxarifado = @p0 AND (cdOperacao = 1 OR cdOperacao = 2)" &
                                                " AND nrDocumento = @p1 AND nrRecibo = ' '", rs, locAlmoxarifado, txtnrRequisicao.Text) Then GoTo Desfaz
            ' The rows are copied out and the recordset closed before any change is made, because
            ' the loop below opens snpMovimento and deletes these same rows.
            While Not rs.EOF
                locLinhas.Add(New Object() {CInt(rs("nrLancamento").Value), CInt(rs("cdMaterial").Value), CDec(rs("qtdeFornecida").Value), CDate(rs("dtMovimento").Value)})
                rs.MoveNext()
            End While
            rs.Close()

            For Each locLinha In locLinhas
                ' Only a supplied quantity went to AF, so only rows above zero are reversed there
                ' and recalculated. Pending rows with 0 skip both steps.
                If CDec(locLinha(2)) > 0 Then
                    If Not supCreateRecordsetParametros("SELECT * FROM Movimento WHERE nrLancamento = @p0", snpMovimento, locLinha(0)) Then GoTo Desfaz
                    If Not funGravaSaidaCMxAF(snpMovimento, CDec(locLinha(2)), enuTipoMovtoCMAF.Estorno) Then GoTo Desfaz
                    snpMovimento.Close()
                End If
                ' Takes only the launch number, so it runs while the Movimento row still exists,
                ' before the delete below.
                If Not funGravaMovimentoEstorno(CInt(locLinha(0))) Then GoTo Desfaz

                ' The lots and physical locations get back what left them.
                If Not funEstornaLotesLocais(locAlmoxarifado, CInt(locLinha(1)), CInt(locLinha(0)), False) Then GoTo Desfaz
                supExecutaParametros("DELETE FROM Movimento WHERE nrLancamento = @p0", locLinha(0))
                ' The recalculation starts at the row's own movement date, so balances from that
                ' day onward are rebuilt without it.
                If CDec(locLinha(2)) > 0 AndAlso Not funRecalcula(locAlmoxarifado, CInt(locLinha(1)), CDate(locLinha(3)), "Estorno da Requisição de Material - AF") Then GoTo Desfaz
                If Not supLogAtualizacao(mdiPrincipal.mnuDReqAFcetil, "EXC MOVIMENTO REQUISIÇÃO AF-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & locLinha(1) &
                                         ";nrDocumento:" & txtnrRequisicao.Text & ";nrLancamento:" & locLinha(0) & ";Justificativa:" & glbJustificativaEstorno) Then GoTo Desfaz
            Next

            ' The Requisicao row is removed only after all its movements have been reversed in the
            ' same transaction.
            supExecutaParametros("DELETE FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", locAlmoxarifado, txtnrRequisicao.Text)

            ' Any failure before this point rolls back every reversed row together.
            supCommitTrans()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supLimpaForm(Me.Form)
            Exit Sub
Desfaz:
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical + vbOKOnly)
        End Try
    End Sub

End Class
