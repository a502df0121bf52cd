' Nota Fiscal de Compra (material de consumo): the recording that frmNota's Grava button calls,
' the reversal and attachments its other buttons call (sbbButtonBar_OutrosEventos: "Estorna",
' "Anexos") and the order check funValidaCamposNota uses (funPedNmMaterial), all missing in the
' first commit's controller. Written from what the controller loads back (txtnrSerie_Leave:
' NotaFiscal, ItemNota, Movimento rows of operation 7 with their MovimentoLocalFisico and
' MovimentoVencimento, and for immediate application the operation 2 rows under a Requisicao
' and a Recibo), from what it gathers while typing (locMaterial, locMaterialLocalFisico,
' locMaterialVencimento, locPedido, locAplicacaoImediata, locEmpenhoMaterial) and after the goods
' note of clrNotaBens.sbbButtonBar_Grava (same cost shares of discount, IPI, freight, expenses).
' A loaded note cannot be altered, only reversed, so Grava records new notes.
Imports SULibrary
Imports SULibrary.modSUSQL
Imports SULibrary.modSULIB
Imports CM.Comum
Imports CM.Comum.modCMLIB
Imports [AS].Comum
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrNota

    ''' <summary>A requisition served at once by the note (immediate application).</summary>
    Private Class clsAplicacaoNota
        Public nrRequisicao As String
        Public nrRecibo As String
        Public cdLocalReduzido As Integer
        Public cdProjeto As Integer
        Public Itens As New Dictionary(Of Integer, Decimal)
    End Class

    ''' <summary>
    ''' Records a new purchase note in one transaction. Every check runs first and any failure
    ''' leaves before the transaction starts. Then come the NotaFiscal header and, per item, its
    ''' ItemNota, operation 7 Movimento, locations or lots, order delivery, supplier link, Produto
    ''' update and log line. Commitments, immediate application and recalculation follow. A GoTo
    ''' Desfaz anywhere after supBeginTrans rolls all of it back.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        Dim locAlmoxarifado As Short
        Dim locFornecedor As Integer
        Dim locSerie As String
        Dim locDtMovimento, locDtEmissao As Date
        Dim locAplicacaoNota As Boolean
        ' Unit cost of each material, keyed by material code, after its shares of discount, IPI,
        ' freight and expenses. funGravaAplicacaoImediata reads it so the operation 2 rows carry
        ' the same cost as the entry.
        Dim locCustos As New Dictionary(Of Integer, Decimal)
        Dim locNrLanc As Integer
        Dim locQtde, locUnitario, locCusto As Decimal
        Dim rs As DAORecordset = Nothing

        Try
            ' Permission to record is checked before any field validation.
            If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub
            If Not ValidaCampos() Then Exit Sub
            ' A note with no item in locMaterial is refused and focus goes back to the material
            ' code on its tab.
            If UBound6(locMaterial, 1) = 0 Then
                supSMsgBox("Material da nota não digitado.", vbExclamation)
                supVoltaCampoComSSTab(SSTabNota, mskcdMaterial)
                Exit Sub
            End If
            ' The materials of the grid, as funValidaCamposNota reads them (glfMateriais).
            BuscaListaMateriais(locMaterial)
            ' Runs after BuscaListaMateriais because it reads the list that call fills.
            If Not funValidaCamposNota() Then Exit Sub
            For locIndice = 1 To UBound6(locMaterial, 1)
                ' Each item's material is checked in turn and the first that fails stops the
                ' recording.
                If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
            Next
            ' Authorization is asked only once every field check has passed.
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            locAlmoxarifado = CShort(mskcdAlmoxarifado.Text)
            locFornecedor = CInt(mskcdFornecedor.Text)
            ' A blank series is stored as a single space. subEstornaNota and the reloads in
            ' chkinDesconto_Leave use the same convention, so their keys match the rows written
            ' here.
            locSerie = If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)
            ' .Date drops any time part, so the movement is keyed by day only.
            locDtMovimento = CDate(mskdtMovimento.FormattedText).Date
            locDtEmissao = CDate(mskdtEmissao.FormattedText).Date
            locAplicacaoNota = (chkAplicacaoImediata.Value = 1)
            ' glfIntegradoCP is set from the movement year before the checks and the recording
            ' that follow.
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(locDtMovimento)))
            If Not funValidaSaldoLiquidarEmpenhos() Then Exit Sub
            If Not funValidaContasLancamentoContabil(locMaterial, locAplicacaoNota, locDtMovimento, False, 0) Then Exit Sub

            ' From here on, every way out restores the mouse pointer and either commits or rolls
            ' back.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            ' Takes the per-warehouse control lock inside the transaction; failing to get it
            ' undoes the transaction.
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz
            ' An order number is fetched only when the field is blank. It fills mskNrOrdem, which
            ' the NotaFiscal insert and the final message read.
            If Trim(mskNrOrdem.Text) = "" AndAlso Not modCMMOVTO.funProximoNumeroOrdem(locAlmoxarifado, CShort(Year(locDtMovimento)), mskNrOrdem) Then GoTo Desfaz

            ' Header row. inAplicacao is fixed at 'C'; perICMS, FK_NFSE and inDoacao are fixed at
            ' 0. Amounts come from the text boxes through TryParseDecimal, and the CFOP, order and
            ' NF-e numbers come through Val.
            supExecutaParametros("INSERT INTO NotaFiscal (cdAlmoxarifado, nrNota, nrSerie, cdFornecedor, dtEmissao, inAplicacao, vlTotalProduto, vlDesconto, vlIPI, vlFrete, vlDespesa," &
                                 " perICMS, dtMovimento, vlTotalNota, vlBaseDesconto, vlBaseIPI, vlArredondamentoNota, cdCFOP, FK_NFE, FK_NFSE, nrOrdemNota, NR_NFE, inDoacao)" &
                                 " VALUES (@p0, @p1, @p2, @p3, @p4, 'C', @p5, @p6, @p7, @p8, @p9, 0, @p10, @p11, @p12, @p13, @p14, @p15, @p16, 0, @p17, @p18, 0)",
                                 locAlmoxarifado, msknrNota.Text, locSerie, locFornecedor, locDtEmissao, TryParseDecimal(txtvlTotalProduto.Text), TryParseDecimal(txtvlDesconto.Text),
                                 TryParseDecimal(txtvlIPI.Text), TryParseDecimal(txtvlFrete.Text), TryParseDecimal(txtvlDespesa.Text), locDtMovimento, TryParseDecimal(txtvlTotalNota.Text),
                                 TryParseDecimal(txtvlBaseDesconto.Text), TryParseDecimal(txtvlBaseIPI.Text), TryParseDecimal(txtVlArredondamentoNota.Text),
                                 CInt(Val(mskcdCFOP.Text)), glfPkNFe, CInt(Val(mskNrOrdem.Text)), CLng(Val(mskNrNFe.Text)))
            ' glfPkNFe above zero links the note to an NFE row. That row gets situation 7 and the
            ' user, date and time of processing, and its NFe_Critica rows are removed.
            If glfPkNFe > 0 Then
                supExecutaParametros("UPDATE NFE SET FK_NFE_NFSE_SITUACAO = 7, CD_USUARIO_PROCESSAMENTO = @p0, DT_PROCESSAMENTO = @p1, HR_PROCESSAMENTO = @p2 WHERE PKID = @p3",
                                     glbCdUsuario, Now.ToString("MM-dd-yyyy"), Now.ToString("HH:mm:ss"), glfPkNFe)
                supExecutaParametros("DELETE FROM NFe_Critica WHERE FK_NFe = @p0", glfPkNFe)
            End If

            ' One pass per item. Costs, entries and side rows are written item by item, so a
            ' failure on a later item also undoes the earlier ones through the rollback.
            For locIndice = 1 To UBound6(locMaterial, 1)
                With locMaterial(locIndice)
                    locQtde = TryParseDecimal(.qtdeMaterial)
                    locUnitario = TryParseDecimal(.vlPrecoUnitario)
                    ' Unit cost with its share of discount, IPI, freight and expenses.
                    locCusto = locUnitario
                    ' Each share is taken from the original unit price, not from the running cost.
                    ' Example: unit 10, discount 5 on base 100, IPI 8 on base 80, freight 20 on
                    ' total 200. The result is 10 − 0.5 + 1 + 1 = 11.5. The discount applies only
                    ' to items flagged "S"; IPI only where perIPI is non-zero.
                    If .inDesconto.Value = "S" AndAlso TryParseDecimal(txtvlDesconto.Text) > 0 Then locCusto -= locUnitario / TryParseDecimal(txtvlBaseDesconto.Text) * TryParseDecimal(txtvlDesconto.Text)
                    If TryParseDecimal(.perIPI) <> 0 AndAlso TryParseDecimal(txtvlIPI.Text) > 0 Then locCusto += locUnitario / TryParseDecimal(txtvlBaseIPI.Text) * TryParseDecimal(txtvlIPI.Text)
                    ' Freight and expenses are spread over every item in proportion to the unit
                    ' price against the total of products.
                    If TryParseDecimal(txtvlFrete.Text) > 0 Then locCusto += locUnitario / TryParseDecimal(txtvlTotalProduto.Text) * TryParseDecimal(txtvlFrete.Text)
                    If TryParseDecimal(txtvlDespesa.Text) > 0 Then locCusto += locUnitario / TryParseDecimal(txtvlTotalProduto.Text) * TryParseDecimal(txtvlDespesa.Text)
                    ' A cost of zero or below rolls back at once, before the message, undoing the
                    ' rows of earlier items.
                    If locCusto <= 0 Then
                        supRollback()
                        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                        supSMsgBox("O Custo do material " & .cdMaterial & " não pode ser zero.", vbExclamation)
                        Exit Sub
                    End If
                    ' Keyed by material code, so an item repeated in the grid keeps the cost of
                    ' its last occurrence.
                    locCustos(CInt(.cdMaterial)) = locCusto

                    ' The material's movement date is rewritten before its entry is inserted, and
                    ' a failure undoes the note.
                    If Not funRegravaDtMovimento(locAlmoxarifado, .cdMaterial, mskdtMovimento.Text, Form.Name) Then GoTo Desfaz
                    ' The IPI, discount and conference flags are stored as −1/0. A manufacturer
                    ' code that is empty or 0 is stored as NULL.
                    supExecutaParametros("INSERT INTO ItemNota (cdAlmoxarifado, nrNota, nrSerie, cdFornecedor, cdMaterial, inIncideIPI, inIncideDesconto, perIPI, qtdeMaterial, vlPrecoUnitario," &
                                         " cdFabricante, InNecessitaConferencia) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11)",
                                         locAlmoxarifado, msknrNota.Text, locSerie, locFornecedor, CInt(.cdMaterial), If(TryParseDecimal(.perIPI) <> 0, -1, 0), If(.inDesconto.Value = "S", -1, 0),
                                         TryParseDecimal(.perIPI), locQtde, locUnitario, If(Val(.cdfabricante & "") = 0, CObj(DBNull.Value), CObj(CInt(Val(.cdfabricante & "")))),
                                         If(chkConferenciaNota.Value = 1, -1, 0))
                    ' Inserts the operation 7 entry: the item's quantity comes in and nothing goes
                    ' out. The cost is rounded to 4 and to 8 places for the two cost arguments.
                    ' The returned number keys the rows that follow.
                    locNrLanc = funInsereMovimento(locAlmoxarifado, Enum_TipoOperacao.NotaFiscal, msknrNota.Text, CInt(.cdMaterial), locDtMovimento, Math.Round(locCusto, 4), Math.Round(locCusto, 8),
                                                   locQtde, 0D, cdFornecedor:=locFornecedor, qtdeComprada:=locQtde, vlPrecoUnitario:=locUnitario, nrNota:=msknrNota.Text,
                                                   nrSerie:=locSerie, dtEmissao:=locDtEmissao, inAplicacaoImediata:=If(locAplicacaoNota, -1, 0))
                    ' Completes the entry with the discount and IPI fields that funInsereMovimento
                    ' does not take.
                    supExecutaParametros("UPDATE Movimento SET inIncideDesconto = @p0, inIncideIPI = @p1, perIPI = @p2 WHERE nrLancamento = @p3",
                                         If(.inDesconto.Value = "S", -1, 0), If(TryParseDecimal(.perIPI) <> 0, -1, 0), TryParseDecimal(.perIPI), locNrLanc)
                    ' Keeps the entry number on the item.
                    .nrLancamento = locNrLanc

                    ' What entered goes to its physical locations and lots (none when it is applied at once).
                    If Not locAplicacaoNota Then
                        For i As Integer = 1 To UBound6(locMaterialLocalFisico, 1)
                            If Val(locMaterialLocalFisico(i).cdMaterial & "") = CInt(.cdMaterial) AndAlso Val(locMaterialLocalFisico(i).qtdeMaterial & "") <> 0 Then
                                subMovimentaLocalFisico(locAlmoxarifado, CInt(.cdMaterial), CInt(Val(locMaterialLocalFisico(i).cdLocalFisicoReduzido & "")), locDtMovimento, locNrLanc,
                                                        locCusto, CDec(locMaterialLocalFisico(i).qtdeMaterial), True)
                            End If
                        Next
                        ' Every lot row of this material is moved against the same entry. A lot
                        ' that fails undoes the whole note.
                        For i As Integer = 1 To UBound6(locMaterialVencimento, 1)
                            If Val(locMaterialVencimento(i).cdMaterial & "") = CInt(.cdMaterial) Then
                                If Not funMovimentaLote(locAlmoxarifado, CInt(.cdMaterial), locMaterialVencimento(i).lote, locMaterialVencimento(i).dtValidade, locDtMovimento,
                                                        locNrLanc, TryParseDecimal(locMaterialVencimento(i).qtdeMaterial), True, Enum_TipoOperacao.NotaFiscal) Then GoTo Desfaz
                            End If
                        Next
                    End If

                    ' Records the order deliveries for this material from locPedido. The entry
                    ' type is derived from glfEntradaNota.
                    If Not clsNotaCompraService.Gravar(locAlmoxarifado, locFornecedor, msknrNota.Text, locSerie, CInt(.cdMaterial), locDtEmissao, locPedido, False,
                                                       clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota)) Then GoTo Desfaz
                    If locIncluiMaterialFornecedor Then
                        ' NOT EXISTS keeps one MaterialFornecedor row per supplier and material
                        ' when the same pair comes in again.
                        supExecutaParametros("INSERT INTO MaterialFornecedor (cdFornecedor, cdMaterial) SELECT @p0, @p1 WHERE NOT EXISTS" &
                                             " (SELECT 1 FROM MaterialFornecedor WHERE cdFornecedor = @p0 AND cdMaterial = @p1)", locFornecedor, CInt(.cdMaterial))
                    End If
                    ' The returned row count tells whether the Produto row exists. Zero means it
                    ' is missing, and the note is undone. The last purchase price is stored
                    ' rounded to 2 places.
                    If supExecutaParametros("UPDATE Produto SET dtUltimoMovimento = @p0, dtUltimaCompra = @p1, nrLancamentoUltimaCompra = @p2, vlUltimaCompra = @p3 WHERE cdMaterial = @p4",
                                            locDtMovimento, locDtEmissao, locNrLanc, Math.Round(locUnitario, 2), CInt(.cdMaterial)) = 0 Then
                        supSMsgBox("Erro de Leitura da tabela Produto.", vbCritical)
                        GoTo Desfaz
                    End If
                    ' A log line that cannot be written undoes the note as well.
                    If Not supLogAtualizacao(mdiPrincipal.mnuDigNota, "INC MOVIMENTO NOTA FISCAL-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & .cdMaterial &
                                             ";QtdeOperacao:" & locQtde & ";dtMovimento:" & mskdtMovimento.FormattedText & ";nrLancamento:" & locNrLanc &
                                             ";nrDocumento:" & msknrNota.Text & ";nrSerie:" & locSerie & ";cdFornecedor:" & locFornecedor) Then GoTo Desfaz
                End With
            Next
            ' Commitment rows are written once for all items, after every entry exists.
            If Not funEmpIncTabelaItemNotaEmpenho(locEmpenhoMaterial, locAlmoxarifado, locFornecedor, msknrNota.Text, locSerie) Then GoTo Desfaz

            ' Immediate application runs after all entries, so the outgoing rows follow the
            ' entries they draw on and reuse locCustos.
            If locAplicacaoNota AndAlso Not funGravaAplicacaoImediata(locAlmoxarifado, locFornecedor, locSerie, locDtMovimento, locDtEmissao, locCustos) Then GoTo Desfaz

            For locIndice = 1 To UBound6(locMaterial, 1)
                ' Balances are recalculated per item from the movement date, after both the
                ' entries and any outgoing rows are in.
                If Not funRecalcula(locAlmoxarifado, CInt(locMaterial(locIndice).cdMaterial), locDtMovimento, "Nota Fiscal") Then GoTo Desfaz
            Next

            ' Commit comes first. The message then shows the order number that was used, and
            ' printing is offered before supLimpaForm clears the screen.
            supCommitTrans()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox("Nota fiscal gravada sob número de ordem " & mskNrOrdem.Text & ".", vbInformation)
            If glbinImprimeNotaRecebimento <> TipoImpressaoMovimento.Nenhum AndAlso supFMsgBox("Deseja imprimir a Nota?", vbYesNo + vbQuestion, 0) = vbYes Then sbbButtonBar_Imprime()
            supLimpaForm(Form)
            Exit Sub
' Reached only by GoTo after supBeginTrans. It rolls back and shows no message of its own.
Desfaz:
            supRollback()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            ' An unexpected error also rolls back, then shows the translated Err text.
            supRollback()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Immediate application: the material of the note leaves at once to the requisitions typed
    ''' (one per order when the orders came from requisitions, else the one of the screen), each with
    ''' its receipt, in operation 2 rows that carry the note.
    ''' </summary>
    Private Function funGravaAplicacaoImediata(parAlmoxarifado As Short, parFornecedor As Integer, parSerie As String, parDtMovimento As Date, parDtEmissao As Date,
                                               parCustos As Dictionary(Of Integer, Decimal)) As Boolean
        ' One entry per requisition to serve. Each is turned into a Requisicao (when new), a
        ' Recibo and operation 2 rows.
        Dim locAplicacoes As New List(Of clsAplicacaoNota)
        Dim locAplic As clsAplicacaoNota
        Dim rs As DAORecordset = Nothing
        Dim locMensagem As String = ""

        ' When the orders came from requisitions, each locAplicacaoImediata row becomes one
        ' application. Its items are the delivered quantities of the order lines with the same
        ' order number. Example: order lines with 3 and 2 of material 10 give Itens(10) = 5.
        If locTemPedidoComRequisicao Then
            For i As Integer = 1 To UBound6(locAplicacaoImediata, 1)
                locAplic = New clsAplicacaoNota With {.nrRequisicao = Trim(locAplicacaoImediata(i).nrRequisicao & ""), .nrRecibo = Trim(locAplicacaoImediata(i).nrRecibo & ""),
                                                       .cdLocalReduzido = CInt(Val(locAplicacaoImediata(i).cdLocalReduzido & "")), .cdProjeto = CInt(Val(locAplicacaoImediata(i).cdProjeto & ""))}
                For Each objPedido In locPedido
                    ' Lines with nothing delivered add nothing.
                    If Trim(objPedido.nrPedido) = Trim(locAplicacaoImediata(i).nrPedido & "") AndAlso objPedido.qtdeEntregue > 0 Then
                        locAplic.Itens(objPedido.cdMaterial) = If(locAplic.Itens.ContainsKey(objPedido.cdMaterial), locAplic.Itens(objPedido.cdMaterial), 0D) + objPedido.qtdeEntregue
                    End If
                Next
                locAplicacoes.Add(locAplic)
            Next
        Else
            ' Otherwise there is a single application with the requisition, receipt, location and
            ' project typed on the screen, holding every note item at its quantity.
            locAplic = New clsAplicacaoNota With {.nrRequisicao = Trim(txtnrRequisicao.Text), .nrRecibo = Trim(txtnrRecibo.Text),
                                                   .cdLocalReduzido = CInt(Val(mskcdLocalReduzido.Text)), .cdProjeto = CInt(Val(mskcdProjeto.Text))}
            For i As Integer = 1 To UBound6(locMaterial, 1)
                locAplic.Itens(CInt(locMaterial(i).cdMaterial)) = TryParseDecimal(locMaterial(i).qtdeMaterial)
            Next
            locAplicacoes.Add(locAplic)
        End If

        For Each locAplic In locAplicacoes
            ' A blank requisition gets a number. funAlimentaRequisicao supplies it when no order
            ' came with requisitions; otherwise the next number is taken. A zero number shows any
            ' message returned and makes the caller roll back.
            If locAplic.nrRequisicao = "" Then
                If Not locTemPedidoComRequisicao Then
                    If Not funAlimentaRequisicao(locAplic.nrRequisicao) Then Return False
                Else
                    locAplic.nrRequisicao = funProximaRequisicao(parAlmoxarifado, Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0), "", locMensagem)
                    If Val(locAplic.nrRequisicao) = 0 Then
                        If locMensagem <> "" Then supSMsgBox(locMensagem, vbExclamation)
                        Return False
                    End If
                    ' When glbinRequisicaoGeral is 0, the number carries "/" and the movement
                    ' year.
                    If glbinRequisicaoGeral = 0 Then locAplic.nrRequisicao &= "/" & Year(parDtMovimento)
                End If
            End If
            ' A blank receipt takes the next number. A typed one is passed to
            ' subAtualizaProxRecibo for the movement year.
            If locAplic.nrRecibo = "" Then
                locAplic.nrRecibo = funProximoRecibo(parAlmoxarifado, Format6(mskdtMovimento.FormattedText, "dd/mm/yyyy", 0, 0))
            Else
                subAtualizaProxRecibo(parAlmoxarifado, locAplic.nrRecibo, CShort(Year(parDtMovimento)))
            End If
            ' Requisicao is inserted only when absent, with inAplicacao 'I'. That is the value
            ' subEstornaNota matches before deleting it.
            If Not supCreateRecordsetParametros("SELECT nrRequisicao FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1", rs, parAlmoxarifado, locAplic.nrRequisicao) Then Return False
            If rs.EOF Then
                supExecutaParametros("INSERT INTO Requisicao (cdAlmoxarifado, nrRequisicao, inAplicacao, cdLocalReduzido, cdProjeto, dtMovimento, dtRequisicao, idOrigem, dsObservacao)" &
                                     " VALUES (@p0, @p1, 'I', @p2, @p3, @p4, @p5, 0, ' ')", parAlmoxarifado, locAplic.nrRequisicao, locAplic.cdLocalReduzido, locAplic.cdProjeto,
                                     parDtMovimento, parDtEmissao)
            End If
            ' Closed on every pass, because rs is reused for the next application.
            rs.Close()
            ' One Recibo row per application, dated with the movement date for both dates.
            supExecutaParametros("INSERT INTO Recibo (cdAlmoxarifado, nrRecibo, cdLocalReduzido, nrRequisicao, dtMovimento, dtRecibo) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                                 parAlmoxarifado, locAplic.nrRecibo, locAplic.cdLocalReduzido, locAplic.nrRequisicao, parDtMovimento, parDtMovimento)
            For Each locItem In locAplic.Itens
                ' Items with zero or negative quantity get no movement.
                If locItem.Value <= 0 Then Continue For
                ' A material with no cost in parCustos is recorded at cost 0.
                Dim locCusto As Decimal = If(parCustos.ContainsKey(locItem.Key), parCustos(locItem.Key), 0D)
                ' The operation 2 row takes the quantity out. Its document number is the
                ' requisition, which subEstornaNota reads back from nrDocumento to find the
                ' requisitions to remove. It also carries the note, series, receipt and supplier.
                Dim locNrLanc As Integer = funInsereMovimento(parAlmoxarifado, Enum_TipoOperacao.RequisicaoImediato, locAplic.nrRequisicao, locItem.Key, parDtMovimento, Math.Round(locCusto, 4), Math.Round(locCusto, 8),
                                                              0D, locItem.Value, cdFornecedor:=parFornecedor, qtdeRequisitada:=locItem.Value, qtdeFornecida:=locItem.Value,
                                                              nrNota:=msknrNota.Text, nrSerie:=parSerie, nrRequisicao:=locAplic.nrRequisicao, nrRecibo:=locAplic.nrRecibo,
                                                              dtEmissao:=parDtEmissao, cdOrgaoReduzido:=locAplic.cdLocalReduzido, inAplicacaoImediata:=-1)
                ' A failed log line returns False, and the caller then rolls back everything.
                If Not supLogAtualizacao(mdiPrincipal.mnuDigNota, "INC MOVIMENTO APLICAÇÃO IMEDIATA-cdAlmoxarifado:" & parAlmoxarifado & ";cdMaterial:" & locItem.Key &
                                         ";QtdeOperacao:" & locItem.Value & ";nrRequisicao:" & locAplic.nrRequisicao & ";nrRecibo:" & locAplic.nrRecibo & ";nrLancamento:" & locNrLanc) Then Return False
            Next
        Next
        Return True
    End Function

    Public Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String)
        ' Any event other than "Estorna" and "Anexos" does nothing.
        Select Case parEvento
            Case "Estorna"
                subEstornaNota()
            Case "Anexos"
                Dim oAnexoController As New Global.CM.Comum.clsAnexoController
                ' The attachment window gets 0 as its first argument, plus the supplier, note and
                ' series. The record and delete permissions are evaluated without showing
                ' messages.
                oAnexoController.subChamaAnexosNF(0, CInt(mskcdFornecedor.Text), mskcdFornecedor.Description, msknrNota.Text, txtnrSerie.Text,
                                                  supPermiteGravacao(Me.Form, False, False), supPermiteExclusao(Me.Form, False, False))
        End Select
    End Sub

    ''' <summary>
    ''' Reversal of the note loaded: its entries (and, for immediate application, the deliveries
    ''' they served) are kept in MOVIMENTOESTORNO with the justification typed and leave, with
    ''' their lots, physical locations, order deliveries, commitments, items and the note itself.
    ''' </summary>
    Private Sub subEstornaNota()
        ' Same note key as in sbbButtonBar_Grava, including the single-space series.
        Dim locAlmoxarifado As Short = CShort(mskcdAlmoxarifado.Text)
        Dim locFornecedor As Integer = CInt(mskcdFornecedor.Text)
        Dim locSerie As String = If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)
        ' The rows to reverse are read in full and the recordset is closed before any Movimento
        ' row is deleted.
        Dim locLinhas As New List(Of Object())
        Dim locMateriais As New List(Of Integer)
        Dim locRequisicoes As New List(Of String)
        Dim rs As DAORecordset = Nothing
        Dim locMensagem As String = ""

        Try
            ' Reversal needs the delete permission, not the record permission.
            If Not supPermiteExclusao(Me.Form, False, True) Then Exit Sub
            For locIndice = 1 To UBound6(locMaterial, 1)
                If Not funVerificaMaterial(CInt(locMaterial(locIndice).cdMaterial)) Then Exit Sub
            Next
            ' After this call, glbDtEstorno gives the year used for glfIntegradoCP and the date of
            ' the account check. glbJustificativaEstorno goes into each log line.
            If Not funCarregaTelaDadosEstorno(CDate(mskdtMovimento.Text)) Then Exit Sub
            glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(CShort(Year(CDate(glbDtEstorno))))
            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Estorna") Then Exit Sub
            ' The application flag comes from locAplicacao, which the loaded note set.
            If Not funValidaContasLancamentoContabil(locMaterial, locAplicacao <> 0, CDate(glbDtEstorno), True, 0) Then Exit Sub

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
            supBeginTrans()
            If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO" & locAlmoxarifado, glbPlataforma) Then GoTo Desfaz

            ' Ordering by operation puts the operation 2 rows first. The immediate-application
            ' outflows are therefore gone before each operation 7 entry has its balance checked.
            If Not supCreateRecordsetParametros("SELECT nrLancamento, cdMaterial, cdOperacao, qtdeEntrada, dtMovimento, nrDocumento, nrRecibo FROM Movimento WHERE cdAlmoxarifado = @p0" &
                                                " AND cdFornecedor = @p1 AND nrNota = @p2 AND nrSerie = @p3 AND (cdOperacao = 7 OR (cdOperacao = 2 AND inAplicacaoImediata <> 0))" &
                                                " ORDER BY cdOperacao", rs, locAlmoxarifado, locFornecedor, msknrNota.Text, locSerie) Then GoTo Desfaz
            While Not rs.EOF
                ' Row layout: 0 entry number, 1 material, 2 operation, 3 quantity in, 4 date, 5
                ' document number, 6 receipt.
                locLinhas.Add(New Object() {CInt(rs("nrLancamento").Value), CInt(rs("cdMaterial").Value), CInt(rs("cdOperacao").Value), CDec(rs("qtdeEntrada").Value),
                                            CDate(rs("dtMovimento").Value), Trim(rs("nrDocumento").Value & ""), Trim(rs("nrRecibo").Value & "")})
                rs.MoveNext()
            End While
            rs.Close()

            For Each locLinha In locLinhas
                Dim locNrLanc As Integer = CInt(locLinha(0))
                Dim locCdMaterial As Integer = CInt(locLinha(1))
                ' Only operation 7 entries are checked for a balance that would fail without them,
                ' using their own date and quantity.
                If CInt(locLinha(2)) = 7 AndAlso Not funValidaSaldoMaterial_MovimentoEntrada(locAlmoxarifado, locCdMaterial, CDate(locLinha(4)), locNrLanc,
                                                                                            "o estorno da Nota Fiscal", CDec(locLinha(3))) Then GoTo Desfaz
                ' The movement is copied to the reversal table before it is deleted; its lots and
                ' locations are undone next.
                If Not funGravaMovimentoEstorno(locNrLanc) Then GoTo Desfaz
                If Not funEstornaLotesLocais(locAlmoxarifado, locCdMaterial, locNrLanc, True) Then GoTo Desfaz
                supExecutaParametros("DELETE FROM Movimento WHERE nrLancamento = @p0", locNrLanc)
                ' An outflow also removes its receipt and records its requisition once, for the
                ' cleanup below.
                If CInt(locLinha(2)) = 2 Then
                    supExecutaParametros("DELETE FROM Recibo WHERE cdAlmoxarifado = @p0 AND nrRecibo = @p1", locAlmoxarifado, locLinha(6))
                    If Not locRequisicoes.Contains(CStr(locLinha(5))) Then locRequisicoes.Add(CStr(locLinha(5)))
                End If
                ' Each material is kept once so it is recalculated only once.
                If Not locMateriais.Contains(locCdMaterial) Then locMateriais.Add(locCdMaterial)
                If Not supLogAtualizacao(mdiPrincipal.mnuDigNota, "EXC MOVIMENTO NOTA FISCAL-cdAlmoxarifado:" & locAlmoxarifado & ";cdMaterial:" & locCdMaterial &
                                         ";nrDocumento:" & msknrNota.Text & ";nrSerie:" & locSerie & ";cdFornecedor:" & locFornecedor & ";nrLancamento:" & locNrLanc &
                                         ";Justificativa:" & glbJustificativaEstorno) Then GoTo Desfaz
            Next
            ' The requisitions made for the immediate application leave when nothing else is under them.
            For Each locRequisicao In locRequisicoes
                ' A requisition goes only when it was made for immediate application and no
                ' operation 1 or 2 row still has it as its document.
                supExecutaParametros("DELETE FROM Requisicao WHERE cdAlmoxarifado = @p0 AND nrRequisicao = @p1 AND inAplicacao = 'I'" &
                                     " AND NOT EXISTS (SELECT 1 FROM Movimento WHERE cdAlmoxarifado = @p0 AND nrDocumento = @p1 AND cdOperacao IN (1, 2))", locAlmoxarifado, locRequisicao)
            Next

            ' Order deliveries, commitments, items and the header are removed only after every
            ' movement is gone.
            If Not clsNotaCompraService.Excluir(locAlmoxarifado, locFornecedor, msknrNota.Text, locSerie, locPedido) Then GoTo Desfaz
            If Not funEmpDelTabelaItemNotaEmpenho(locAlmoxarifado, locFornecedor, msknrNota.Text, locSerie) Then GoTo Desfaz
            supExecutaParametros("DELETE FROM ItemNota WHERE cdAlmoxarifado = @p0 AND cdFornecedor = @p1 AND nrNota = @p2 AND nrSerie = @p3", locAlmoxarifado, locFornecedor, msknrNota.Text, locSerie)
            supExecutaParametros("DELETE FROM NotaFiscal WHERE cdAlmoxarifado = @p0 AND cdFornecedor = @p1 AND nrNota = @p2 AND nrSerie = @p3", locAlmoxarifado, locFornecedor, msknrNota.Text, locSerie)

            For Each locCdMaterial In locMateriais
                ' Recalculation starts from the note's movement date, not from the reversal date.
                If Not funRecalcula(locAlmoxarifado, locCdMaterial, CDate(mskdtMovimento.FormattedText), "Estorno da Nota Fiscal") Then GoTo Desfaz
            Next

            ' Commits and clears the screen with no confirmation message.
            supCommitTrans()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supLimpaForm(Form)
            Exit Sub
Desfaz:
            supRollback()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Catch ex As Exception
            supRollback()
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' True for an order line with a quantity to deliver whose material is not among the items of
    ''' the note (funValidaCamposNota: the quantities must be typed in the items' grid).
    ''' </summary>
    Private Function funPedNmMaterial(ByVal parPedido As clsPedido) As Boolean
        ' A missing line, or one with nothing delivered, never counts.
        If parPedido Is Nothing OrElse parPedido.qtdeEntregue <= 0 Then Return False
        For i As Integer = 1 To UBound6(locMaterial, 1)
            ' Material codes are compared numerically. Example: a line of material 25 with 4
            ' delivered, on a note holding 10 and 12, returns True.
            If CInt(Val(locMaterial(i).cdMaterial & "")) = parPedido.cdMaterial Then Return False
        Next
        Return True
    End Function

End Class
