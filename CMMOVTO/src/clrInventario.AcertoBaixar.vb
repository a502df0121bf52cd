Imports [AS].Comum
Imports CM.Comum
Imports Torravo.Financeiro
Imports SULibrary
Imports SUControls
Imports VBLibrary

Partial Public Class clrInventario
    Inherits SUControlador

    ''' <summary>
    ''' Returns -1 only when every step succeeds. Each earlier exit leaves the initial 0,
    ''' possibly after some tables have already been changed.
    ''' </summary>
    Private Function subAcertoBaixar _
        (ByVal pcdAlmoxarifado As Integer, ByVal pcdMaterial As Integer, ByVal pcdLocalFisico As Integer, _
         ByVal pQtdeOperacao As Decimal, ByVal pqtdeMaterial As Decimal) As Short

        ' Despite its name this holds the Saldo row for the warehouse and material; its
        ' sldQuantidade and vlCustoMedio feed the new balance and the cost used everywhere below.
        Dim locrecMovimento As DAORecordset
        Dim locRecProduto As DAORecordset
        Dim locrecSaldoLocal As DAORecordset
        Dim locrecSaldoLocalMensal As DAORecordset
        ' Filled and written only when glbDtAnterior is set; otherwise it stays unused.
        Dim locLogMovtoRetroativo As typLogMovtoRetroativo
        On Error GoTo ErroMensagem
        ' Receives the month-year key of the month before mskdtFinal, used to look up
        ' SaldoLocalFisicoMensal.
        Dim lococtpLancamento As Integer
        Dim locCustoUnitario As Double
        Dim locNrLancamento As Integer
        Dim locVencimento As New [AS].Comum.clsMaterialVencimento
        ' Reused three times: first as the new Saldo quantity, then inside the lot loop as each
        ' lot's previous balance, and last as the new location quantity, so each use depends on
        ' the step before it.
        Dim locCM As Double = 0

        On Error GoTo Erro

        subAcertoBaixar = 0

        '-----------------------------------------------------------------------------------------------
        'Tratamento aproveitado da rotina de Baixar Material por Vencimento e Local Físico.
        'funGravaMovimentoLoteLocal e funGravaMovimentoLote.
        '-----------------------------------------------------------------------------------------------

        'Inicialização das variáveis globais de todos os controles registrados
        loctpOperacaoMaterial = 0
        ' Sums the selected lot quantities for this material and location only; rows for other
        ' materials or locations in the shared array are ignored.
        locQuantidadeLote = 0
        ' The array is scanned only when funProcurainVencimento reports the material as
        ' lot-controlled; otherwise loctpOperacaoMaterial stays 0 and the lot loop further down is
        ' skipped too.
        If [AS].Comum.modPROCURA.funProcurainVencimento(pcdMaterial) Then
            ' The shared counter glfContador is reused by the second pass over the same array, so
            ' nothing between the two loops may depend on its value.
            For glfContador = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                If locMaterialVencimento(glfContador).cdMaterial = pcdMaterial And _
                   locMaterialVencimento(glfContador).cdLocalFisico = pcdLocalFisico Then
                    locQuantidadeLote += locMaterialVencimento(glfContador).qtdeMaterial
                End If
            Next
            ' Example: lots total 5, operation 5, material 8 gives 3; lots total 8 with material 8
            ' gives 6 whatever the operation quantity; lots total 4, operation 5, material 8
            ' leaves 0.
            If locQuantidadeLote = pQtdeOperacao And locQuantidadeLote <> pqtdeMaterial Then
                loctpOperacaoMaterial = 3
            ElseIf locQuantidadeLote = pqtdeMaterial Then
                loctpOperacaoMaterial = 6
            End If
        End If

        'Acesso a tabela de Saldo
        glbSQL = "SELECT * FROM Saldo WHERE cdAlmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & " AND cdMaterial = " & pcdMaterial
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locrecMovimento) Then Exit Function
        ' An empty Saldo result stops here with a message, before any table has been written.
        If locrecMovimento.EOF Then
            supSMsgBox("Tabela de Saldos não encontrada.", vbExclamation)
            GoTo Sair
        End If

        'Acesso a tabela de Materiais
        glbSQL = "SELECT cdMaterial FROM Produto WHERE cdMaterial = " & pcdMaterial
        ' Only materials with tpMaterial = 1 pass; any other material stops before the first
        ' write.
        glbSQL = glbSQL & " AND tpMaterial = 1"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locRecProduto) Then GoTo Sair
        If locRecProduto.EOF Then
            supSMsgBox("Tabela de Materiais não encontrada.", vbExclamation)
            GoTo Sair
        End If

        'Procura o próximo número de acerto baseado no mês/ano do documento.
        If locnrAutorizacaoGeral = 0 Then
            ' The first call in a run asks funProximoAcerto2 for the next number for the warehouse
            ' and the date in mskdtFinal. Later calls increment the cached counter, so a batch
            ' gets consecutive numbers, e.g. 12 then 13, without querying again.
            locNrAutorizacao = funProximoAcerto2(CShort(pcdAlmoxarifado), VB6Methods.Format6(mskdtFinal.FormattedText, "dd/mm/yyyy", 0, 0))
            locnrAutorizacaoGeral = locNrAutorizacao
        Else
            locnrAutorizacaoGeral += 1
            locNrAutorizacao = locnrAutorizacaoGeral
        End If
        ' When glbinAcertoGeral is 0 the document number gets "/" and the four-digit year of
        ' mskdtFinal appended; the cached counter keeps the bare number.
        If glbinAcertoGeral = 0 Then
            locNrAutorizacao &= "/" & VB6Methods.Format6(mskdtFinal.FormattedText, "yyyy", 0, 0)
        End If

        ' New overall quantity is the current balance minus the operation quantity, rounded
        ' through the quantity mask, e.g. 10 - 3 = 7.
        locCM = VB6Methods.Format6(locrecMovimento("sldQuantidade").Value - _
                                       pQtdeOperacao, _
                                       glbMascaraQtdeMaterial.Mascara, 0, 0)
        ' The remaining stock is valued at the unchanged average cost and rounded to two decimals,
        ' e.g. 7 × 2.5 = 17.50.
        locSldValor = VB6Methods.Format6(locCM * _
                         locrecMovimento("vlCustoMedio").Value, "0.00", 0, 0)
        'Essa variável é importante para que, ao fazer a baixa,
        'o movimento seja gravado no log do acerto retroativo para ser obtida a verdadeira posição de estoque.
        locCustoUnitario = funConverteDecimal(locrecMovimento("vlCustoMedio").Value)

        'Atualiza a tabela Saldo
        glbSQL = "UPDATE Saldo SET "
        glbSQL = glbSQL & "sldQuantidade = " & _
                          supConverteNumeroFormatoAmericano(VB6Methods.Format6(locCM, _
                                                                   glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ", sldValor = " & _
                          supConverteNumeroFormatoAmericano(locSldValor)
        ' The last-movement date is taken from mskdtFinal, not from the current clock.
        glbSQL = glbSQL & ", dtUltimoMovimento = #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & " WHERE "
        glbSQL = glbSQL & "cdAlmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & " AND cdMaterial = " & pcdMaterial
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then GoTo Sair

        'Procura o próximo número de lançamento
        locNrLancamento = funProcuraProximoLancamento()

        'Acrescenta um novo registro na tabela de Movimento
        glbSQL = "INSERT INTO Movimento ("
        ' The 34 column names here pair by position with the 34 values below; adding or moving a
        ' column needs a value at the same position.
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdOperacao, "
        glbSQL = glbSQL & "nrDocumento, "
        glbSQL = glbSQL & "cdFornecedor, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "dtMovimento, "
        glbSQL = glbSQL & "nrLancamento, "
        glbSQL = glbSQL & "vlCustoMedio, "
        glbSQL = glbSQL & "vlCustoItem, "
        glbSQL = glbSQL & "cdMotivo, "
        glbSQL = glbSQL & "qtdeRequisitada, "
        glbSQL = glbSQL & "qtdeFornecida, "
        glbSQL = glbSQL & "qtdeDevolvida, "
        glbSQL = glbSQL & "qtdeTransferida, "
        glbSQL = glbSQL & "qtdeComprada, "
        glbSQL = glbSQL & "vlPrecoUnitario, "
        glbSQL = glbSQL & "nrNota, "
        glbSQL = glbSQL & "nrSerie, "
        glbSQL = glbSQL & "nrRequisicao, "
        glbSQL = glbSQL & "nrRecibo, "
        glbSQL = glbSQL & "cdAlmoxarifadoOrigem, "
        glbSQL = glbSQL & "cdAlmoxarifadoDestino, "
        glbSQL = glbSQL & "inIncideDesconto, "
        glbSQL = glbSQL & "inAplicacaoImediata, "
        glbSQL = glbSQL & "sldQuantidade, "
        glbSQL = glbSQL & "sldValor, "
        glbSQL = glbSQL & "dtEmissao, "
        glbSQL = glbSQL & "cdOrgaoReduzido, "
        glbSQL = glbSQL & "qtdeEntrada, "
        glbSQL = glbSQL & "qtdeSaida, "
        glbSQL = glbSQL & "cdTqCombustivel, "
        glbSQL = glbSQL & "inIncideIPI, "
        glbSQL = glbSQL & "perIPI, "
        glbSQL = glbSQL & "vlFornecido) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & pcdAlmoxarifado
        ' Fixed operation code 9, repeated in the retroactive log below.
        glbSQL = glbSQL & ", " & 9
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(locNrAutorizacao) & Chr(34)
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & pcdMaterial
        glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & locNrLancamento
        ' The average cost is written both as vlCustoMedio and, on the next line, as vlCustoItem.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locCustoUnitario)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locCustoUnitario)
        ' Val yields 0 for empty or non-numeric text, so a blank motive field is stored as 0.
        glbSQL = glbSQL & ", " & CLng(Val(mskcdMotivo.Text))
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        ' By position this value fills qtdeDevolvida; the same operation quantity is written again
        ' further down as qtdeSaida.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(pQtdeOperacao, glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        ' The four text columns nrNota, nrSerie, nrRequisicao and nrRecibo each get a single
        ' space.
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(" ") & Chr(34)
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        ' The balance after the write-off and its value are the same figures just written to
        ' Saldo.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locCM, glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locSldValor)
        glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(pQtdeOperacao, glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ", " & 0
        glbSQL = glbSQL & ")"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then GoTo Sair

        'Grava o movimento no log do acerto retroativo para ser posteriormente obtida a 
        'verdadeira posição de estoque
        If glbDtAnterior Then
            ' Written only when glbDtAnterior is set, using the same launch number, document
            ' number and operation code as the Movimento row.
            locLogMovtoRetroativo.cdAlmoxarifado = pcdAlmoxarifado
            locLogMovtoRetroativo.nrLacamento = locNrLancamento
            locLogMovtoRetroativo.nrDocumento = locNrAutorizacao
            locLogMovtoRetroativo.nrSerie = ""
            locLogMovtoRetroativo.cdOperacao = 9
            locLogMovtoRetroativo.cdMaterial = Val(pcdMaterial)
            locLogMovtoRetroativo.dtMovtoRet = VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0)
            locLogMovtoRetroativo.qtdeMaterial = Val(pQtdeOperacao)
            ' locCM still holds the new Saldo quantity here; it is overwritten in the lot loop
            ' that follows.
            locLogMovtoRetroativo.sldQuantidade = locCM
            funGravaLogMovtoRetroativo(locLogMovtoRetroativo)
        End If


        '------------------------------------------------------------------
        'Gravação tabela MovimentoLote e MovimentoLocal 
        Dim dados As typMovimentoLoteLocal

        ' inAlteracao reflects whether the "Exclui" button is currently enabled on the form.
        dados.inAlteracao = (sbbButtonBar.Buttons("Exclui").Enabled)
        dados.cdAlmoxarifado = pcdAlmoxarifado
        dados.cdMaterial = pcdMaterial
        dados.nrLancamento = locNrLancamento
        dados.dtMovimento = mskdtFinal.FormattedText
        ' Carries the lot classification 0, 3 or 6 worked out at the start, not the Movimento code
        ' 9.
        dados.cdOperacao = loctpOperacaoMaterial

        ' locLoteLocal is class-level state that must already hold the selected lots and locations
        ' before this call.
        If Not funGravaMovimentoLoteLocal(dados, locLoteLocal) Then GoTo Sair

        'Exclui o Material, Lote e Data de Validade da Tabela de Vencimento
        'Grava o Material, Lote e Data de Validade na Tabela de Vencimento Após a Movimentação
        'OBS: Variável global passada como parâmetro referente a Tela de Almoxarifado
        If funProcurainVencimento(pcdMaterial) Then
            ' Second pass over the same rows as the classification loop, now writing each matching
            ' lot.
            For glfContador = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                If locMaterialVencimento(glfContador).cdMaterial = pcdMaterial And _
                      locMaterialVencimento(glfContador).cdLocalFisico = pcdLocalFisico Then

                    ' Loads the lot record for warehouse, material and lot. A failure leaves Saldo
                    ' and Movimento already changed.
                    If Not locVencimento.Inicializa(CShort(pcdAlmoxarifado), pcdMaterial, locMaterialVencimento(glfContador).lote) Then GoTo Sair 'Retorno Saldo do Lote

                    locVencimento.dtValidade = VB6Methods.CDate6(locMaterialVencimento(glfContador).dtValidade)
                    'Preenchimento dos Dados que serão gravados na Tabela MaterialVencimento e/ou MovimentoVencimento
                    locCM = locVencimento.sldQuantidade

                    ' With classification 6, or when no record exists (ID <= 0), the balance is
                    ' set to the selected quantity. Otherwise the selected quantity is subtracted,
                    ' e.g. 10 - 4 = 6.
                    If loctpOperacaoMaterial = 6 Or _
                       locVencimento.ID <= 0 Then
                        locVencimento.sldQuantidade = locMaterialVencimento(glfContador).qtdeMaterial

                        ' A fabrication date is copied only for a record being created and only
                        ' when the text parses as a date.
                        If IsDate(locMaterialVencimento(glfContador).dtFabricacao) And locVencimento.ID <= 0 Then locVencimento.DATA_FABRICACAO = locMaterialVencimento(glfContador).dtFabricacao

                    Else '!loctpOperacaoMaterial... <> 6
                        locVencimento.sldQuantidade -= CDec(locMaterialVencimento(glfContador).qtdeMaterial)
                    End If

                    ' The lot record is saved before its movement row is inserted.
                    If Not locVencimento.Grava Then GoTo Sair

                    'Inserção na Tabela de Movimento de Vencimento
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
                    ' Warehouse and material come from the array row rather than from the
                    ' parameters.
                    glbSQL = glbSQL & locMaterialVencimento(glfContador).cdAlmoxarifado
                    glbSQL = glbSQL & ", " & locMaterialVencimento(glfContador).cdMaterial
                    glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(locMaterialVencimento(glfContador).lote) & Chr(34)
                    glbSQL = glbSQL & ", " & funRetornaDataValidadeLote(locMaterialVencimento(glfContador).cdMaterial, _
                                                                        locMaterialVencimento(glfContador).lote, _
                                                                        VB6Methods.CDate6(locMaterialVencimento(glfContador).dtValidade), False)
                    'Exclusão mantém o Saldo original independentemente de quais materiais estão sendo selecionados
                 If locVencimento.ID > 0 Then
                     'Op = 6 - Gera movimentomativo de exclusão
                     If loctpOperacaoMaterial = 6 Then
                      ' Existing record with classification 6: sldQuantidade is the selected
                      ' quantity, matching what Grava just saved.
                      glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                   Else
                            ' Existing record otherwise: previous balance minus selected quantity,
                            ' e.g. 10 - 4 = 6, the same value Grava stored.
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locCM) - CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                        End If
                    Else
                        ' New record: the balance is the selected quantity.
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
               End If
                 glbSQL = glbSQL & ", " & locNrLancamento
                    glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                    ' qtdeMovimentada: for an existing record with classification 6 it is the
                    ' absolute gap between selected and previous balance, e.g. 10 and 4 give 6, 3
                    ' and 5 give 2. In every other case it is the selected quantity.
                    If locVencimento.ID > 0 Then
                     'Op = 6 - Gera movimentomativo de exclusão
                     If loctpOperacaoMaterial = 6 Then
                        ' The same comparison picks the operation code just below, so the two
                        ' branches must stay consistent.
                        If CDec(locMaterialVencimento(glfContador).qtdeMaterial) >= CDec(locCM) Then
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterialVencimento(glfContador).qtdeMaterial - CDec(locCM)), glbMascaraQtdeMaterial.Mascara, 0, 0))
                        Else
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locCM) - CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                        End If
                     Else
                            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                        End If
                    Else
                        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(CDec(locMaterialVencimento(glfContador).qtdeMaterial), glbMascaraQtdeMaterial.Mascara, 0, 0))
                    End If
                    ' Operation code: a new record gets 8 and an existing record without
                    ' classification 6 gets 9. With classification 6, 8 is used when selected ≥
                    ' previous and 9 otherwise, e.g. previous 10 and selected 4 give 9.
                    If locVencimento.ID > 0 Then
                     'Op = 6 - Gera movimentomativo de exclusão
                     If loctpOperacaoMaterial = 6 Then
                            If CDec(locMaterialVencimento(glfContador).qtdeMaterial) >= CDec(locCM) Then
                                glbSQL = glbSQL & ", " & CStr(8) & ")"
                            Else
                                glbSQL = glbSQL & ", " & CStr(9) & ")"
                            End If
                        Else
                            glbSQL = glbSQL & ", " & CStr(9) & ")"
                     End If
                    Else
                        glbSQL = glbSQL & ", " & CStr(8) & ")"
                    End If
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then GoTo Sair
                    ' The lot movement is written only when funProcurainLocalFisico returns 0 for
                    ' the material.
                    If funProcurainLocalFisico(pcdMaterial) = 0 Then
                        If locVencimento.ID > 0 Then
                        'Op = 6 - Gera movimentomativo de exclusão
                        If loctpOperacaoMaterial = 6 Then
                                ' The quantity is passed as text of previous minus selected, e.g.
                                ' previous 10 and selected 4 give "6", with the last argument
                                ' False.
                                If Not funGravaMovimentoLote(CShort(pcdAlmoxarifado), _
                                                            pcdMaterial, _
                                                            locNrLancamento, _
                                                            locMaterialVencimento(glfContador).lote, _
                                                            locMaterialVencimento(glfContador).dtValidade, _
                                                            CStr(CDec(locCM) - CDec(locMaterialVencimento(glfContador).qtdeMaterial)), False) Then GoTo Sair
                            Else
                                ' Existing record without classification 6: passes the selected
                                ' quantity and False.
                                If Not funGravaMovimentoLote(CShort(pcdAlmoxarifado), _
                                                            pcdMaterial, _
                                                            locNrLancamento, _
                                                            locMaterialVencimento(glfContador).lote, _
                                                            locMaterialVencimento(glfContador).dtValidade, _
                                                            locMaterialVencimento(glfContador).qtdeMaterial, _
                                                            False) Then GoTo Sair
                        End If
                        Else
                            ' A newly created lot record passes the selected quantity with True as
                            ' the last argument.
                            If Not funGravaMovimentoLote(CShort(pcdAlmoxarifado), _
                                                        pcdMaterial, _
                                                        locNrLancamento, _
                                                        locMaterialVencimento(glfContador).lote, _
                                                        locMaterialVencimento(glfContador).dtValidade, _
                                                        locMaterialVencimento(glfContador).qtdeMaterial, _
                                                        True) Then GoTo Sair
                        End If
                    End If

                End If
            Next glfContador
        End If

        'Atualiza a tabela de saldo por Local Físico
        glbSQL = "SELECT * FROM SaldoLocalFisico "
        ' Reads the balance row for this exact material, warehouse and reduced location code.
        glbSQL = glbSQL & " WHERE cdMaterial = " & pcdMaterial
        glbSQL = glbSQL & " AND cdAlmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & pcdLocalFisico
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locrecSaldoLocal) Then GoTo Sair

        ' A missing location row calls supRollback before reporting and leaving with 0.
        If locrecSaldoLocal.EOF Then
            supRollback()
            supSMsgBox("Erro de Leitura na tabela Saldo Local Físico.", vbExclamation)
            GoTo Sair
        End If

        ' New location quantity is the location balance minus the operation quantity, e.g. 7 - 3 =
        ' 4.
        locCM = VB6Methods.Format6(locrecSaldoLocal("sldQuantidade").Value - _
                       pQtdeOperacao, _
                       glbMascaraQtdeMaterial.Mascara, 0, 0)

        ' Valued at the Saldo average cost captured earlier, not at any cost stored on the
        ' location row.
        locSldValor = VB6Methods.Format6((locCM * locCustoUnitario), "0.00", 0, 0)

        glbSQL = "UPDATE SaldoLocalFisico SET "
        glbSQL = glbSQL & "sldQuantidade = " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locCM, glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ", sldValor = " & supConverteNumeroFormatoAmericano(locSldValor)
        glbSQL = glbSQL & " WHERE "
        glbSQL = glbSQL & " cdMaterial = " & pcdMaterial
        glbSQL = glbSQL & " AND cdAlmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & pcdLocalFisico
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then GoTo Sair
        ' subFechaRecordset clears the variable, so the close at Sair skips it if a later step
        ' fails.
        subFechaRecordset(locrecSaldoLocal)

        ' Records the write-off as a location exit: entry 0, exit equal to the operation quantity,
        ' and the new location balance.
        glbSQL = "INSERT INTO MovimentoLocalFisico ("
        glbSQL = glbSQL & "cdAlmoxarifado, "
        glbSQL = glbSQL & "cdMaterial, "
        glbSQL = glbSQL & "cdLocalFisicoReduzido, "
        glbSQL = glbSQL & "dtMovimento, "
        glbSQL = glbSQL & "nrLancamento, "
        glbSQL = glbSQL & "vlCusto, "
        glbSQL = glbSQL & "qtdeEntrada, "
        glbSQL = glbSQL & "qtdeSaida, "
        glbSQL = glbSQL & "sldQuantidade) "
        glbSQL = glbSQL & "VALUES ("
        glbSQL = glbSQL & pcdAlmoxarifado
        glbSQL = glbSQL & ", " & pcdMaterial
        glbSQL = glbSQL & ", " & pcdLocalFisico
        glbSQL = glbSQL & ", #" & VB6Methods.Format6(mskdtFinal.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
        glbSQL = glbSQL & ", " & locNrLancamento
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locCustoUnitario)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(pQtdeOperacao, glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(locCM, glbMascaraQtdeMaterial.Mascara, 0, 0))
        glbSQL = glbSQL & ")"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then GoTo Sair

        ' Takes characters 4-5 (month) and 7-10 (year) of the date one month before mskdtFinal,
        ' which assumes dd/mm/yyyy text. Because the variable is Integer, month "02" becomes 2 and
        ' the appended year follows it; months 10-12 keep two digits.
        lococtpLancamento = Mid(VB6VariantMethods.DateAdd6("m", -1, mskdtFinal.FormattedText), 4, 2)
        lococtpLancamento = lococtpLancamento & Mid(VB6VariantMethods.DateAdd6("m", -1, mskdtFinal.FormattedText), 7, 4)
        glbSQL = "SELECT * FROM SaldoLocalFisicoMensal WHERE cdALmoxarifado = " & pcdAlmoxarifado
        glbSQL = glbSQL & " AND cdMaterial = " & pcdMaterial
        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & pcdLocalFisico
        glbSQL = glbSQL & " AND mesanoSaldo = " & lococtpLancamento
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenDynaset, glbPlataforma, locrecSaldoLocalMensal) Then GoTo Sair
        ' A zero quantity and zero value row is inserted only when the previous month has no row;
        ' an existing row is left unchanged.
        If locrecSaldoLocalMensal.EOF Then
            glbSQL = "INSERT INTO SaldoLocalFisicoMensal ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "cdMaterial, "
            glbSQL = glbSQL & "cdLocalFisicoReduzido, "
            glbSQL = glbSQL & "MesAnoSaldo, "
            glbSQL = glbSQL & "sldQuantidade, "
            glbSQL = glbSQL & "sldValor) "

            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & pcdAlmoxarifado
            glbSQL = glbSQL & ", " & pcdMaterial
            glbSQL = glbSQL & ", " & pcdLocalFisico
            glbSQL = glbSQL & ", " & lococtpLancamento
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara, 0, 0))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(VB6Methods.Format6(0, glbMascaraQtdeMaterial.Mascara, 0, 0))
            glbSQL = glbSQL & ")"
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.dbOpenSnapshot, glbPlataforma) Then GoTo Sair
        End If
        ' On the success path the remaining recordsets are closed directly, because Sair is not
        ' reached after the Exit Function below.
        locrecSaldoLocalMensal.Close()

        locrecMovimento.Close()
        locRecProduto.Close()

        ' Reached only after every statement above has succeeded.
        subAcertoBaixar = -1
        Exit Function

' Closes whatever recordsets are open and skips any never opened; changes already written are kept
' and the result stays 0.
Sair:
        subFechaRecordset(locrecSaldoLocalMensal)
        subFechaRecordset(locrecSaldoLocal)
        subFechaRecordset(locRecProduto)
        subFechaRecordset(locrecMovimento)
        Exit Function

Erro:
        ' supVerificaErro decides the outcome: 1 retries the failing statement, 2 clears the form
        ' through supLimpaForm, and anything else leaves. Each exit keeps the result 0.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(MyBase.Form)
                Exit Function
            Case Else
                Exit Function
        End Select

ErroMensagem:
        ' Shows the translated error text as a critical message and leaves with the result 0.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        Exit Function
        Resume
    End Function

    ''' <summary>
    ''' Takes the recordset ByRef so the caller's variable is set to Nothing; a second call on the
    ''' same variable then does nothing.
    ''' </summary>
    Private Sub subFechaRecordset(ByRef pRecordset As DAORecordset)
        If pRecordset Is Nothing Then Exit Sub
        pRecordset.Close()
        pRecordset = Nothing
    End Sub

End Class
