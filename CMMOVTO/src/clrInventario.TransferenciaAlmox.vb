' Moves a quantity of one material from an origin storeroom to a destination storeroom. It
' rewrites the stock balances and logs a pair of movements in the database. subTransferenciaAlmox
' first stamps the material's last-movement date, lowers the origin Saldo and raises or seeds the
' destination Saldo. It then writes an outgoing Movimento row with operation 5 and an incoming one
' with operation 6; the two share one document number but each takes its own launch number. After
' each Movimento insert, that side applies its matching entries of locMaterialVencimento, adjusts
' SaldoLocalFisico for the given physical location and records a MovimentoLocalFisico row. Every
' statement is built in the shared glbSQL string and run through supCreateRecordset, and every
' movement date comes from mskdtFinal.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports CM.Comum.modCOMUM
Imports [AS].Comum
Imports [AS].Comum.modXLIB
Imports [AS].Comum.modPROCURA
Imports CM.Comum.modRECALC
Imports SULibrary.modSUCONTROLS
Imports VBLibrary.modVBConversoes
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrInventario
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Runs one whole transfer for one material and one physical location, identified by
    ''' pcdLocalFisico on both sides. pQtdeOperacao arrives as text and is converted with CDec or
    ''' CDbl wherever it is used, so a value that does not convert raises an error handled at L1.
    ''' The result is 0 on every exit except the final Return.
    ''' </summary>
    Private Function subTransferenciaAlmox(ByVal pcdAlmoxarifadoOrigem As Short,
                                           ByVal pcdAlmoxarifadoDestino As Short,
                                           ByVal pcdMaterial As Integer,
                                           ByVal pcdLocalFisico As Integer,
                                           ByVal pQtdeOperacao As String) As Short

        ' Only the construction of clsMaterialVencimento on the New declaration runs under L2. The
        ' handler is switched to L1 right after, so every later error takes the L1 path.
        On Error GoTo L2

        Dim pNrLancamentoGera As Integer
        Dim locDocDestino As String = ""
        Dim locVlCustoItem As Double
        Dim locTranSldValorOrigem As Decimal
        Dim locTranSldQuantidadeOrigem As Decimal
        Dim locTranSldValorDestino As Decimal
        Dim locTranSldQuantidadeDestino As Decimal
        Dim objOrig As DAORecordset
        Dim objDest As DAORecordset
        Dim objMovimentoLocalFisico As DAORecordset

        Dim MaterialVencimento As New clsMaterialVencimento


        On Error GoTo L1

        ' Preset to 0 so that every Exit Function below reports failure, including the exit after
        ' the L1 handler; only the final Return changes it.
        subTransferenciaAlmox = 0

        ' Only Produto.dtUltimoMovimento changes here. The mskdtFinal text is reformatted to
        ' month/day/year inside # delimiters, the date literal form used by every statement in
        ' this method.
        glbSQL = "UPDATE Produto SET "
        glbSQL = glbSQL & "dtUltimoMovimento = #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & " WHERE "
        glbSQL = glbSQL & "cdMaterial = " & CStr(pcdMaterial)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            Exit Function
        End If

        'Atualiza a tabela de Saldo
        'Localiza o Saldo do Organizacao de origem para seja subtraido do saldo
        glbSQL = "SELECT * FROM Saldo WHERE cdAlmoxarifado = " & CStr(pcdAlmoxarifadoOrigem)
        glbSQL = glbSQL & " And cdMaterial = " & CStr(pcdMaterial)

        ' Opened as a dynaset so that the current quantity and average cost can be read below.
        ' Unlike the destination lookup, there is no EOF test on this origin row.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, objOrig) Then
            Exit Function
        End If

        ' The new origin quantity is the current one minus the transferred amount, formatted with
        ' the material quantity mask. The value is that quantity times the origin average cost, to
        ' two decimals. Example: 10 on hand, transfer "4", cost 2.5 gives 6 and 15.00.
        locsldQuantidade = Format6(objOrig("sldQuantidade").Value - CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
        locSldValor = Format6(locsldQuantidade * objOrig("vlCustoMedio").Value, "0.00", 0, 0)

        ' These copies keep the origin's post-transfer balance for the outgoing Movimento row.
        ' They are needed because locsldQuantidade and locSldValor are overwritten by the
        ' destination calculation further down.
        locTranSldValorOrigem = Format6(locSldValor, "0.00", 0, 0)
        locTranSldQuantidadeOrigem = Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)

        ' The origin average cost is reused as the unit cost in both Movimento rows. It is also
        ' the destination's new average cost when the destination is empty, and it prices every
        ' SaldoLocalFisico value and both MovimentoLocalFisico rows.
        locVlCustoItem = funConverteDecimal(objOrig("vlCustoMedio").Value)


        ' The origin vlCustoMedio is not touched; only quantity, value and last-movement date
        ' change.
        glbSQL = "UPDATE Saldo SET "
        glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(CDbl(locSldValor))
        glbSQL = glbSQL & ", dtUltimoMovimento = #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"

        glbSQL = glbSQL & " WHERE "
        glbSQL = glbSQL & " cdAlmoxarifado = " & CStr(pcdAlmoxarifadoOrigem)
        glbSQL = glbSQL & " And cdMaterial = " & CStr(pcdMaterial)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            Exit Function
        End If

        ' Closed once its values are copied. objOrig is reused later for both SaldoLocalFisico
        ' lookups.
        objOrig.Close()


        glbSQL = "SELECT * FROM Saldo WHERE cdAlmoxarifado = " & CStr(pcdAlmoxarifadoDestino)
        glbSQL = glbSQL & " And cdMaterial = " & CStr(pcdMaterial)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, objDest) Then
            Exit Function
        End If

        ' A destination with no Saldo row is seeded by funImplantaMovtoSaldoZero instead of
        ' updated. If seeding fails, the transaction is rolled back before exiting.
        If objDest.EOF Then
            'Implanta o Movimento Saldo Zero
            If Not funImplantaMovtoSaldoZero(pcdAlmoxarifadoDestino, pcdMaterial, CDate6(mskdtFinal.FormattedText), False, 0) Then
                Call supRollback()
                Exit Function
            End If
        Else
            ' Here the transferred amount is added and the value is priced at the destination's
            ' stored average cost. Example: 3 on hand at cost 3.0, transfer 4 gives 7 and 21.00.
            locsldQuantidade = Format6(objDest("sldQuantidade").Value + CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
            locSldValor = Format6(locsldQuantidade * objDest("vlCustoMedio").Value, "0.00", 0, 0)

            locTranSldQuantidadeDestino = Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
            locTranSldValorDestino = Format6(locSldValor, "0.00", 0, 0)

            glbSQL = "UPDATE Saldo SET "
            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            ' The destination average cost is replaced by the origin cost only when the existing
            ' destination quantity is exactly zero. Otherwise the destination keeps its own vlCustoMedio.
            If objDest("sldQuantidade").Value = 0 Then
                glbSQL = glbSQL & ", vlCustoMedio = " & supConverteNumeroFormatoAmericano(locVlCustoItem)
            End If
            glbSQL = glbSQL & ", dtUltimoMovimento = #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"

            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = " & CStr(pcdAlmoxarifadoDestino)
            glbSQL = glbSQL & " And cdMaterial = " & CStr(pcdMaterial)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                Exit Function
            End If
        End If

        objDest.Close()

        ' One document number serves both movement rows, which ties the outgoing and incoming
        ' entries together. It is requested with the origin storeroom and the movement date in
        ' day/month/year form.
        locDocDestino = funProximaTransferencia2(pcdAlmoxarifadoOrigem, Format6(mskdtFinal.FormattedText, "dd/mm/yyyy", 0, 0))

        ' When glbinTransferenciaGeral is 0, a slash and the four-digit year of mskdtFinal are
        ' appended; for example, "12" becomes "12/" followed by that year. Any other value leaves
        ' the number as returned.
        If glbinTransferenciaGeral = 0 Then
            locDocDestino = locDocDestino & "/" & Format6(mskdtFinal.FormattedText, "yyyy", 0, 0)
        End If

        ' Launch number for the outgoing row. The origin lot history and the origin
        ' MovimentoLocalFisico row are keyed to it before a second number is taken for the
        ' destination.
        pNrLancamentoGera = funProcuraProximoLancamento()

        ' The column list has 34 entries, and the VALUES below must follow the same order one to
        ' one.
        glbSQL = "INSERT INTO Movimento ("
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdOperacao, "
        glbSQL = glbSQL & "nrDocumento, "
        glbSQL = glbSQL & "cdFornecedor, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "nrLancamento, "
        glbSQL = glbSQL & "dtMovimento, "
        glbSQL = glbSQL & "vlCustoMedio, "
        glbSQL = glbSQL & "vlCustoItem, "
        glbSQL = glbSQL & "cdMotivo, "
        glbSQL = glbSQL & "qtdeRequisitada, "
        glbSQL = glbSQL & "qtdeFornecida, "
        glbSQL = glbSQL & "qtdeDevolvida, "
        glbSQL = glbSQL & "qtdeTransferida, "
        glbSQL = glbSQL & "qtdeComprada, "
        glbSQL = glbSQL & "vlFornecido, "
        glbSQL = glbSQL & "sldQuantidade, "
        glbSQL = glbSQL & "sldValor, "
        glbSQL = glbSQL & "vlPrecoUnitario, "
        glbSQL = glbSQL & "nrNota, "
        glbSQL = glbSQL & "nrSerie, "
        glbSQL = glbSQL & "nrRequisicao, "
        glbSQL = glbSQL & "nrRecibo, "
        glbSQL = glbSQL & "dtEmissao, "
        glbSQL = glbSQL & "cdOrgaoReduzido, "
        glbSQL = glbSQL & "cdAlmoxarifadoOrigem, "
        glbSQL = glbSQL & "cdAlmoxarifadoDestino, "
        glbSQL = glbSQL & "inIncideDesconto, "
        glbSQL = glbSQL & "inAplicacaoImediata, "

        glbSQL = glbSQL & "qtdeEntrada, "
        glbSQL = glbSQL & "qtdeSaida, "
        glbSQL = glbSQL & "cdTqCombustivel, "
        glbSQL = glbSQL & "inIncideIPI, "
        glbSQL = glbSQL & "perIPI) "


        ' Outgoing row under the origin storeroom with operation 5. Supplier, reason and the
        ' unused quantity columns are 0, while qtdeTransferida and qtdeSaida carry the transferred
        ' amount.
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & CStr(pcdAlmoxarifadoOrigem)
        glbSQL = glbSQL & ", " & CStr(5)
        glbSQL = glbSQL & ", """ & supDuplicaAspas(locDocDestino) & """"
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(pcdMaterial)
        glbSQL = glbSQL & ", " & CStr(pNrLancamentoGera)
        glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locVlCustoItem)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locVlCustoItem)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(pQtdeOperacao, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & CStr(0)
        ' vlFornecido is the transferred amount times the origin cost; for example, 4 × 2.5 gives
        ' 10.00.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDbl(pQtdeOperacao) * locVlCustoItem, "0.00", 0, 0))
        ' The balance columns hold the origin's post-transfer Saldo saved earlier, not the
        ' destination figures now held in locsldQuantidade.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locTranSldQuantidadeOrigem, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locTranSldValorOrigem, "0.00", 0, 0))
        glbSQL = glbSQL & ", " & CStr(0)
        ' nrNota, nrSerie, nrRequisicao and nrRecibo each receive a single space.
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        ' dtEmissao takes the same movement date as dtMovimento.
        glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(pcdAlmoxarifadoOrigem)
        glbSQL = glbSQL & ", " & CStr(pcdAlmoxarifadoDestino)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)

        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(pQtdeOperacao, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))

        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)

        glbSQL = glbSQL & ")"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            Exit Function
        End If

        ' Lot entries come from locMaterialVencimento and are scanned from index 1, so element 0
        ' is never read and an upper bound of 0 skips the whole block.
        If UBound6(locMaterialVencimento, 1) > 0 Then

            For glfContador = 1 To UBound6(locMaterialVencimento, 1)

                ' Only entries for the origin storeroom and this material are applied on the
                ' outgoing side; the destination loop below picks its own entries from the same
                ' array.
                If locMaterialVencimento(glfContador).cdAlmoxarifado = pcdAlmoxarifadoOrigem And
                    locMaterialVencimento(glfContador).cdMaterial = pcdMaterial Then

                    If Not MaterialVencimento.Inicializa(pcdAlmoxarifadoOrigem, pcdMaterial, locMaterialVencimento(glfContador).lote) Then
                        Exit Function
                    End If

                    ' An ID of 0 or less means no lot row was found. The origin lot must already
                    ' exist, so the transaction is rolled back and the user is warned.
                    If MaterialVencimento.ID <= 0 Then
                        Call supRollback()
                        Call supSMsgBox("Erro de Leitura na tabela Material Vencimento.", vbExclamation)
                        Exit Function
                    End If

                    ' The origin lot shrinks by the lot entry's own qtdeMaterial. Example: lot at
                    ' 5, entry of 2 leaves 3.
                    MaterialVencimento.sldQuantidade = MaterialVencimento.sldQuantidade - CDec(locMaterialVencimento(glfContador).qtdeMaterial)

                    If Not MaterialVencimento.Grava() Then
                        Call supRollback()
                        Exit Function
                    End If

                    ' Lot history row with operation 5, keyed by the outgoing launch number. Both
                    ' sldQuantidade and qtdeMovimentada hold the lot entry's quantity.
                    glbSQL = "INSERT INTO MovimentoVencimento ("
                    glbSQL = glbSQL & "cdAlmoxarifado, "
                    glbSQL = glbSQL & "cdMaterial, "
                    glbSQL = glbSQL & "nrLote, "
                    glbSQL = glbSQL & "dtValidade, "
                    glbSQL = glbSQL & "sldQuantidade, "
                    glbSQL = glbSQL & "nrLancamento, "
                    glbSQL = glbSQL & "dtMovimento, "
                    glbSQL = glbSQL & "qtdeMovimentada, "
                    glbSQL = glbSQL & "cdOperacao) "

                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & CStr(pcdAlmoxarifadoOrigem)
                    glbSQL = glbSQL & ", " & CStr(pcdMaterial)
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(locMaterialVencimento(glfContador).lote) & """"
                    glbSQL = glbSQL & ", #" & Format6(locMaterialVencimento(glfContador).dtValidade, "mm/dd/yyyy", 0, 0) & "#"
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & CStr(pNrLancamentoGera)
                    glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & CStr(5) & ")"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                        Exit Function
                    End If


                    ' The lot movement is also passed to funGravaMovimentoLote only when
                    ' funProcurainLocalFisico returns 0 for this material. The final argument is
                    ' False on this outgoing side and True on the incoming side.
                    If (funProcurainLocalFisico(pcdMaterial)) = 0 Then

                        If Not funGravaMovimentoLote(pcdAlmoxarifadoOrigem, pcdMaterial, pNrLancamentoGera, locMaterialVencimento(glfContador).lote, locMaterialVencimento(glfContador).dtValidade, locMaterialVencimento(glfContador).qtdeMaterial, False) Then
                            Exit Function
                        End If

                    End If

                End If
            Next glfContador
        End If


        ' The origin physical-location balance must exist. An empty result rolls back, warns,
        ' closes the recordset and exits with 0.
        glbSQL = "SELECT * FROM SaldoLocalFisico "
        glbSQL = glbSQL & " WHERE cdMaterial = " & CStr(pcdMaterial)

        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(pcdAlmoxarifadoOrigem)
        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(pcdLocalFisico)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, objOrig) Then
            Exit Function
        End If

        If objOrig.EOF Then
            Call supRollback()
            Call supSMsgBox("Erro de Leitura na tabela Saldo Local Físico.", vbExclamation)
            objOrig.Close()
            Exit Function
        End If

        ' The location balance drops by the transferred amount and is valued at the origin cost.
        ' Example: 8 on hand, transfer 4 gives 4, valued at 10.00 with cost 2.5.
        locsldQuantidade = Format6(objOrig("sldQuantidade").Value - CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)

        glbSQL = "UPDATE SaldoLocalFisico SET "
        glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(CDbl(locsldQuantidade) * locVlCustoItem, "0.00", 0, 0))

        glbSQL = glbSQL & " WHERE "
        glbSQL = glbSQL & " cdMaterial = " & CStr(pcdMaterial)
        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(pcdAlmoxarifadoOrigem)
        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(pcdLocalFisico)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            Exit Function
        End If

        objOrig.Close()

        'Atualiza a tabela Movimento Local Físico
        glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & CStr(pcdAlmoxarifadoOrigem)
        glbSQL = glbSQL & " AND cdMaterial = " & CStr(pcdMaterial)
        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(pcdLocalFisico)

        ' Matching also uses this transfer's launch number and date. An existing row is updated
        ' only if one was already written for this launch; otherwise a new row is inserted.
        glbSQL = glbSQL & " AND nrLancamento = " & CStr(pNrLancamentoGera)
        glbSQL = glbSQL & " AND dtMovimento = #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, objMovimentoLocalFisico) Then
            Exit Function
        End If

        ' The new row records no entry, the transferred amount as qtdeSaida, the location balance
        ' just computed and the origin cost.
        If objMovimentoLocalFisico.EOF Then
            'Monta a SQL para inserção do Movimento Local Físico
            glbSQL = "INSERT INTO MovimentoLocalFisico ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "cdMaterial, "
            glbSQL = glbSQL & "cdLocalFisicoReduzido, "
            glbSQL = glbSQL & "qtdeEntrada, "
            glbSQL = glbSQL & "qtdeSaida, "
            glbSQL = glbSQL & "sldQuantidade, "
            glbSQL = glbSQL & "vlCusto, "
            glbSQL = glbSQL & "nrLancamento, "
            glbSQL = glbSQL & "dtMovimento) "

            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & CStr(pcdAlmoxarifadoOrigem)

            glbSQL = glbSQL & ", " & CStr(pcdMaterial)
            glbSQL = glbSQL & ", " & CStr(pcdLocalFisico)
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locVlCustoItem)

            glbSQL = glbSQL & ", " & CStr(pNrLancamentoGera)
            glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"

            glbSQL = glbSQL & ")"
        Else
            'Monta a SQL para Atualizar o Movimento Local Físico
            glbSQL = "UPDATE MovimentoLocalFisico SET "
            ' The update branch accumulates on the stored row: qtdeSaida grows and sldQuantidade
            ' shrinks by the transferred amount, independent of the SaldoLocalFisico figure
            ' computed above.
            glbSQL = glbSQL & "qtdeSaida = " & supConverteNumeroFormatoAmericano(Format6(objMovimentoLocalFisico("qtdeSaida").Value + CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(objMovimentoLocalFisico("sldQuantidade").Value - CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))

            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = " & CStr(pcdAlmoxarifadoOrigem)
            glbSQL = glbSQL & " AND cdMaterial = " & CStr(pcdMaterial)
            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(pcdLocalFisico)

            glbSQL = glbSQL & " AND nrLancamento = " & CStr(pNrLancamentoGera)
            glbSQL = glbSQL & " AND dtMovimento = #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        End If


        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            Exit Function
        End If

        objMovimentoLocalFisico.Close()


        ' Atualiza o Movimento Afetando o Destino
        pNrLancamentoGera = funProcuraProximoLancamento()

        ' This list has 31 columns; cdTqCombustivel, inIncideIPI and perIPI are not written for
        ' the incoming row.
        glbSQL = "INSERT INTO Movimento ("
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdOperacao, "
        glbSQL = glbSQL & "nrDocumento, "
        glbSQL = glbSQL & "cdFornecedor, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "nrLancamento, "
        glbSQL = glbSQL & "dtMovimento, "
        glbSQL = glbSQL & "vlCustoMedio, "
        glbSQL = glbSQL & "vlCustoItem, "
        glbSQL = glbSQL & "cdMotivo, "
        glbSQL = glbSQL & "qtdeRequisitada, "
        glbSQL = glbSQL & "qtdeFornecida, "
        glbSQL = glbSQL & "qtdeDevolvida, "
        glbSQL = glbSQL & "qtdeTransferida, "
        glbSQL = glbSQL & "qtdeComprada, "
        glbSQL = glbSQL & "vlFornecido, "
        glbSQL = glbSQL & "sldQuantidade, "
        glbSQL = glbSQL & "sldValor, "
        glbSQL = glbSQL & "vlPrecoUnitario, "
        glbSQL = glbSQL & "nrNota, "
        glbSQL = glbSQL & "nrSerie, "
        glbSQL = glbSQL & "nrRequisicao, "
        glbSQL = glbSQL & "nrRecibo, "
        glbSQL = glbSQL & "dtEmissao, "
        glbSQL = glbSQL & "cdOrgaoReduzido, "
        glbSQL = glbSQL & "cdAlmoxarifadoOrigem, "
        glbSQL = glbSQL & "cdAlmoxarifadoDestino, "
        glbSQL = glbSQL & "inIncideDesconto, "
        glbSQL = glbSQL & "inAplicacaoImediata, "
        glbSQL = glbSQL & "qtdeEntrada, "
        glbSQL = glbSQL & "qtdeSaida) "

        ' Same layout as the outgoing row except for these differences: the destination storeroom,
        ' operation 6, qtdeEntrada carrying the amount with qtdeSaida at 0, and balance columns
        ' from the destination figures.
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & CStr(pcdAlmoxarifadoDestino)
        glbSQL = glbSQL & ", " & CStr(6)
        glbSQL = glbSQL & ", """ & supDuplicaAspas(locDocDestino) & """"
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(pcdMaterial)
        glbSQL = glbSQL & ", " & CStr(pNrLancamentoGera)
        glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locVlCustoItem)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locVlCustoItem)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)

        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDbl(CDec(pQtdeOperacao)) * locVlCustoItem, "0.00", 0, 0))


        ' These remain at their zero defaults when the destination Saldo was seeded by
        ' funImplantaMovtoSaldoZero, because they are only assigned in the branch that updates an
        ' existing row.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locTranSldQuantidadeDestino, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locTranSldValorDestino, "0.00", 0, 0))
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
        glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(pcdAlmoxarifadoOrigem)
        glbSQL = glbSQL & ", " & CStr(pcdAlmoxarifadoDestino)
        glbSQL = glbSQL & ", " & CStr(0)
        glbSQL = glbSQL & ", " & CStr(0)

        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
        glbSQL = glbSQL & ", " & CStr(0)

        glbSQL = glbSQL & ")"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            Exit Function
        End If

        ' The same array is scanned again, now taking only entries whose storeroom is the
        ' destination.
        If UBound6(locMaterialVencimento, 1) > 0 Then

            For glfContador = 1 To UBound6(locMaterialVencimento, 1)

                If locMaterialVencimento(glfContador).cdAlmoxarifado = pcdAlmoxarifadoDestino And
                    locMaterialVencimento(glfContador).cdMaterial = pcdMaterial Then

                    If Not MaterialVencimento.Inicializa(pcdAlmoxarifadoDestino, pcdMaterial, locMaterialVencimento(glfContador).lote) Then
                        Exit Function
                    End If

                    ' The validity date from the lot entry is set before saving, for a new lot and
                    ' an existing one alike.
                    MaterialVencimento.dtValidade = locMaterialVencimento(glfContador).dtValidade

                    ' An ID of 0 or less means the destination has no such lot yet, so it starts
                    ' at the full transferred amount; otherwise that amount is added. Example: lot
                    ' at 5, transfer 4 gives 9.
                    If MaterialVencimento.ID <= 0 Then
                        MaterialVencimento.sldQuantidade = CDec(pQtdeOperacao)
                    Else
                        MaterialVencimento.sldQuantidade = MaterialVencimento.sldQuantidade + CDec(pQtdeOperacao)
                    End If

                    If Not MaterialVencimento.Grava() Then
                        Exit Function
                    End If

                    ' Incoming lot history row with operation 6. Here sldQuantidade records
                    ' pQtdeOperacao, while qtdeMovimentada records the lot entry's qtdeMaterial.
                    glbSQL = "INSERT INTO MovimentoVencimento ("
                    glbSQL = glbSQL & "cdAlmoxarifado, "
                    glbSQL = glbSQL & "cdMaterial, "
                    glbSQL = glbSQL & "nrLote, "
                    glbSQL = glbSQL & "dtValidade, "
                    glbSQL = glbSQL & "sldQuantidade, "
                    glbSQL = glbSQL & "nrLancamento, "
                    glbSQL = glbSQL & "dtMovimento, "
                    glbSQL = glbSQL & "qtdeMovimentada, "
                    glbSQL = glbSQL & "cdOperacao) "

                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & CStr(pcdAlmoxarifadoDestino)
                    glbSQL = glbSQL & ", " & CStr(pcdMaterial)
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(locMaterialVencimento(glfContador).lote) & """"
                    glbSQL = glbSQL & ", #" & Format6(locMaterialVencimento(glfContador).dtValidade, "mm/dd/yyyy", 0, 0) & "#"
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & CStr(pNrLancamentoGera)
                    glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
                    glbSQL = glbSQL & ", " & CStr(6) & ")"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
                        Exit Function
                    End If


                    If (funProcurainLocalFisico(pcdMaterial)) = 0 Then

                        If Not funGravaMovimentoLote(pcdAlmoxarifadoDestino, pcdMaterial, pNrLancamentoGera, locMaterialVencimento(glfContador).lote, locMaterialVencimento(glfContador).dtValidade, locMaterialVencimento(glfContador).qtdeMaterial, True) Then
                            Exit Function
                        End If

                    End If

                End If
            Next glfContador
        End If


        ' The destination location row is created with the transferred amount when missing, or
        ' increased when present. Both branches value it at the origin cost locVlCustoItem.
        glbSQL = "SELECT * FROM SaldoLocalFisico "
        glbSQL = glbSQL & " WHERE cdMaterial = " & CStr(pcdMaterial)

        glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(pcdAlmoxarifadoDestino)
        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(pcdLocalFisico)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, objOrig) Then
            Exit Function
        End If

        If objOrig.EOF Then
            ' locsldQuantidade is set in both branches because the MovimentoLocalFisico insert
            ' below reads it as the location balance.
            locsldQuantidade = Format6(CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)
            'Monta a SQL para inserção do Saldo Local Físico
            glbSQL = "INSERT INTO SaldoLocalFisico ("
            glbSQL = glbSQL & "cdMaterial, "
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "cdLocalFisicoReduzido, "
            glbSQL = glbSQL & "sldQuantidade, "
            glbSQL = glbSQL & "sldValor) "

            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & CStr(pcdMaterial)
            glbSQL = glbSQL & ", " & CStr(pcdAlmoxarifadoDestino)
            glbSQL = glbSQL & ", " & CStr(pcdLocalFisico)
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            ' Value of a new location row; for example, 4 × 2.5 gives 10.00.
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDbl(CDec(pQtdeOperacao)) * locVlCustoItem, "0.00", 0, 0))

            glbSQL = glbSQL & ")"
        Else
            ' Example: 2 on hand, transfer 4 gives 6, valued at 15.00 with cost 2.5.
            locsldQuantidade = Format6(objOrig("sldQuantidade").Value + CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0)

            glbSQL = "UPDATE SaldoLocalFisico SET "
            glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(CDbl(locsldQuantidade))
            glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(Format6(CDbl(locsldQuantidade) * locVlCustoItem, "0.00", 0, 0))

            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdMaterial = " & CStr(pcdMaterial)
            glbSQL = glbSQL & " AND cdAlmoxarifado = " & CStr(pcdAlmoxarifadoDestino)
            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(pcdLocalFisico)
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            Exit Function
        End If

        objOrig.Close()

        'Atualiza a tabela Movimento Local Físico
        glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & CStr(pcdAlmoxarifadoDestino)
        glbSQL = glbSQL & " AND cdMaterial = " & CStr(pcdMaterial)
        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(pcdLocalFisico)

        ' Keyed to the incoming launch number, so an existing row is found only if one was already
        ' written for that launch and date.
        glbSQL = glbSQL & " AND nrLancamento = " & CStr(pNrLancamentoGera)
        glbSQL = glbSQL & " AND dtMovimento = #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, objMovimentoLocalFisico) Then
            Exit Function
        End If

        If objMovimentoLocalFisico.EOF Then
            'Monta a SQL para inserção do Movimento Local Físico
            glbSQL = "INSERT INTO MovimentoLocalFisico ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "cdMaterial, "
            glbSQL = glbSQL & "cdLocalFisicoReduzido, "
            glbSQL = glbSQL & "qtdeEntrada, "
            glbSQL = glbSQL & "qtdeSaida, "
            glbSQL = glbSQL & "sldQuantidade, "
            glbSQL = glbSQL & "vlCusto, "
            ' Here dtMovimento precedes nrLancamento, and the VALUES below follow that same order.
            glbSQL = glbSQL & "dtMovimento, "
            glbSQL = glbSQL & "nrLancamento) "

            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & CStr(pcdAlmoxarifadoDestino)
            glbSQL = glbSQL & ", " & CStr(pcdMaterial)
            glbSQL = glbSQL & ", " & CStr(pcdLocalFisico)
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(pQtdeOperacao, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(0, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locsldQuantidade, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locVlCustoItem)

            glbSQL = glbSQL & ", #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & CStr(pNrLancamentoGera)

            glbSQL = glbSQL & ")"
        Else
            'Monta a SQL para Atualizar o Movimento Local Físico
            glbSQL = "UPDATE MovimentoLocalFisico SET "
            ' The update branch adds the transferred amount to both qtdeEntrada and sldQuantidade
            ' of the stored row.
            glbSQL = glbSQL & "qtdeEntrada = " & supConverteNumeroFormatoAmericano(Format6(objMovimentoLocalFisico("qtdeEntrada").Value + CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))
            glbSQL = glbSQL & ", sldQuantidade = " & supConverteNumeroFormatoAmericano(Format6(objMovimentoLocalFisico("sldQuantidade").Value + CDec(pQtdeOperacao), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Formatacao), 0, 0))

            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & " cdAlmoxarifado = " & CStr(pcdAlmoxarifadoDestino)
            glbSQL = glbSQL & " AND cdMaterial = " & CStr(pcdMaterial)
            glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & CStr(pcdLocalFisico)

            glbSQL = glbSQL & " AND nrLancamento = " & CStr(pNrLancamentoGera)
            glbSQL = glbSQL & " AND dtMovimento = #" & Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"

        End If


        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then
            Exit Function
        End If

        objMovimentoLocalFisico.Close()

        ' True converts to -1 in the Short result, so callers see -1 on success and 0 on every
        ' other exit.
        Return True

L1:
        ' supVerificaErro chooses the recovery. A result of 1 retries the failing statement
        ' through Resume, 2 clears the form through supLimpaForm, and any other result falls
        ' through; all non-Resume cases leave with 0.
        Select Case supVerificaErro(Err())

            Case 1
                Resume

            Case 2
                Call supLimpaForm(MyBase.Form)

        End Select

        Exit Function

L2:
        ' Reached only for errors raised before the handler switch. It shows the translated error
        ' text as a critical message and exits with the default result.
        Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)

        Exit Function
    End Function

End Class
