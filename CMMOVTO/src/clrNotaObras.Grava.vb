' Saves a works-and-services purchase invoice from the form in two phases. The first checks the
' header totals against the item list in locMaterial, which is read from index 1 to UBound6. The
' second opens one transaction and writes the NotaFiscal header, marks the linked NFSE row as
' processed and rebuilds the ItemNota rows. For each item it also inserts or updates the stock
' movement entry (operation 13), adjusts requisition movements (operation 11) through the orders
' in locPedido, and refreshes the supplier and product data. Every failed statement rolls back and
' exits. Nothing is written until all checks pass, and the form is cleared only after a commit or
' an error result of 2. The whole transaction can be re-run from the RefazTransacao label.
Imports CM.Comum
Imports [AS].Comum
Imports Torravo.Financeiro
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrNotaObras
   Inherits SULibrary.SUControlador


   ''' <summary>
   ''' Handler for the save button. A failed check shows a message and leaves the form as it is. A
   ''' successful save commits, may offer to print, and then clears the form through
   ''' Exit_sbbButtonBar_Grava.
   ''' </summary>
   Sub sbbButtonBar_Grava()
      ' Each of these recordsets is opened with supCreateRecordset and closed inside the same loop
      ' pass, so no reader stays open across items.
      Dim snpDescontaAlmoxarifado As DAORecordset
      Dim snpMaterialFornecedor As DAORecordset
      Dim snpProduto As DAORecordset
      ' Records whether a transaction was open when the error occurred, so the retry can restart
      ' the whole transaction rather than a single statement.
      Dim locRefazTransacao As Boolean

      ' During the checks, any runtime error, such as CDec on non-numeric text, only shows the
      ' translated message at MostraErro; nothing is retried.
      On Error GoTo MostraErro

      If Not supPermiteGravacao(Me.Form, False, True) Then Exit Sub

      ' With the integration flag set and purchase orders attached, an existing invoice cannot be
      ' edited, and each order that has a delivery needs its authorization number.
      If glbinIntegradoLC Then
         If locPedido.Count > 0 Then

            'SE detectar a opção Exclui habilitada está alterando a nota
            If sbbButtonBar.Buttons("Exclui").Enabled Then
               supSMsgBox(String.Format("A alteração de Nota Fiscal não é permitida quando existe Pedido de Compra e Integração com {0}.", "GARMETIX LC") & vbCrLf & vbCrLf & "Exclua a Nota Fiscal e cadastre novamente.", vbExclamation)
               Exit Sub
            End If

            For Each pedido In locPedido
               ' Only orders with a delivered quantity above zero and a non-blank order number are
               ' checked; an nrAutorizacao of 0 blocks the save.
               If pedido.qtdeEntregue > 0 And Not String.IsNullOrWhiteSpace(pedido.nrPedido) And pedido.nrAutorizacao = 0 Then
                  supSMsgBox("Não foi informado o número da ordem de serviço para o pedido " & pedido.nrPedido & ".", vbExclamation)
                  Exit Sub

               End If

            Next

         End If

      End If

      ' The CDec calls below throw on text that is not numeric, so a failure there ends at
      ' MostraErro rather than at a field-specific message.
      If Not ValidaCampos() Then
         Exit Sub
      End If

      ' A product total of zero is rejected. supVoltaCampoComSSTab returns the user to the field
      ' on tab 2.
      If CDec(txtvlTotalProduto.Text) = 0 Then
         supSMsgBox("Campo com conteúdo obrigatório.", vbExclamation)
         supVoltaCampoComSSTab(tabAbas, txtvlTotalProduto, 2)
         Exit Sub
      End If

      ' The numeric fields are checked in a fixed order and the first failure stops the save. Only
      ' discount and product total are refocused; for the others, only tab 2 is selected here.
      If Not supNumericoPreenchido(txtvlDesconto, True) Then
         supVoltaCampoComSSTab(tabAbas, txtvlDesconto, 2)
         Exit Sub
      End If

      If Not supNumericoPreenchido(txtvlIPI, True) Then
         tabAbas.Tab = 2
         Exit Sub
      End If

      If Not supNumericoPreenchido(txtvlFrete, True) Then
         tabAbas.Tab = 2
         Exit Sub
      End If

      If Not supNumericoPreenchido(txtvlDespesa, True) Then
         tabAbas.Tab = 2
         Exit Sub
      End If

      If CDec(txtvlTotalNota.Text) = 0 Then
         supSMsgBox("Campo com conteúdo obrigatório.", vbExclamation)
         supVoltaCampoComSSTab(tabAbas, txtvlTotalNota, 2)
         Exit Sub
      End If

      If Not supNumericoPreenchido(txtvlBaseDesconto, True) Then
         tabAbas.Tab = 2
         Exit Sub
      End If

      If Not supNumericoPreenchido(txtvlBaseIPI, True) Then
         tabAbas.Tab = 2
         Exit Sub
      End If

      ' A blank rounding field becomes "0", so both the UPDATE and the INSERT of NotaFiscal write
      ' 0.00 instead of an empty value.
      If Trim(txtVlArredondamentoNota.Text) = "" Then
         txtVlArredondamentoNota.Text = "0"
      End If

      ' Invoices with a total of one billion or more are refused before any further calculation.
      If CDec(txtvlTotalNota.Text) >= 1000000000 Then
         supSMsgBox("O valor total da operação não pode ser superior a 1.000.000.000,00.", vbExclamation + vbOKOnly)
         Exit Sub
      End If

      'Limpa Variavel Global 
      locDiferenca = 0


      ' locDiferenca is reused as a scratch accumulator by each check below. Here it sums price
      ' times quantity over every item. Example: 2 × 10.00 plus 3 × 5.50 gives 36.50.
      For locIndice = 1 To UBound6(locMaterial, 1)
         locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
      Next

      ' The sum is rounded to two decimals and compared with the typed product total. A difference
      ' up to glbvlArredondamentoNota is accepted. Example: with a tolerance of 0.01, a typed
      ' 36.51 passes against 36.50 and 36.53 is rejected.
      If CDbl(Format6(locDiferenca, "0.00", 0, 0)) <> CDec(txtvlTotalProduto.Text) Then
         If Abs6(CDec(txtvlTotalProduto.Text) - CDbl(Format6(locDiferenca, "0.00", 0, 0))) > modCMLIB.glbvlArredondamentoNota Then
            supSMsgBox("Preço total do produto não confere com o calculado.", vbExclamation + vbOKOnly)
            supVoltaCampoComSSTab(tabAbas, txtvlTotalProduto, 2)
            Exit Sub
         End If
      End If

      'Verifica a existencia de produtos com desconto, se algum valor informado
      'sem que seja existente, barra a gravação
      locDiferenca = 1
      ' Here locDiferenca works as a flag. It starts at 1 and drops to 0 when any item has
      ' inDesconto "S". A discount above zero with no such item blocks the save; a zero discount
      ' skips the check.
      If CDec(txtvlDesconto.Text) > 0 Then

         For locIndice = 1 To UBound6(locMaterial, 1)
            If locMaterial(locIndice).inDesconto.Value = "S" Then
               locDiferenca = 0
               Exit For
            End If
         Next

         If locDiferenca > 0 Then
            supSMsgBox("Não existe Produto com desconto.", vbExclamation + vbOKOnly)
            supVoltaCampoComSSTab(tabAbas, txtvlDesconto, 2)
            Exit Sub
         End If

      End If

      'Limpa Variavel Global 
      locDiferenca = 0

      ' Computes the expected IPI as the sum of price × quantity × perIPI / 100. A blank or
      ' unparsable perIPI counts as 0 through TryParseDecimal. Example: 2 × 100.00 at 5 gives
      ' 10.00.
      For locIndice = 1 To UBound6(locMaterial, 1)
         locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial)) * TryParseDecimal(locMaterial(locIndice).perIPI, 0) / 100
      Next

      ' The IPI sum is rounded first to three and then to two decimals, and must equal the typed
      ' IPI exactly; the rounding tolerance does not apply here.
      If CDbl(Format6(Format6(locDiferenca, "0.000", 0, 0), "0.00", 0, 0)) <> CDec(txtvlIPI.Text) Then
         supSMsgBox("Valor do IPI não confere com os percentuais.", vbExclamation)
         supVoltaCampoComSSTab(tabAbas, txtvlIPI, 2)
         Exit Sub
      End If

      'Limpa Variavel Global 
      locDiferenca = Nothing

      ' The expected invoice total is products minus discount plus IPI, freight and expense.
      ' Example: 36.50 − 1.50 + 1.00 + 5.00 + 0 = 41.00. It is compared with the same tolerance as
      ' the product total.
      locDiferenca = CDec(txtvlTotalProduto.Text) - CDec(txtvlDesconto.Text) + CDec(txtvlIPI.Text) + CDec(txtvlFrete.Text) + CDec(txtvlDespesa.Text)
      If CDbl(Format6(locDiferenca, "0.00", 0, 0)) <> CDec(txtvlTotalNota.Text) Then
         If Abs6(CDec(txtvlTotalNota.Text) - CDbl(Format6(locDiferenca, "0.00", 0, 0))) > modCMLIB.glbvlArredondamentoNota Then
            supSMsgBox("Valor total da nota não confere.", vbExclamation)
            supVoltaCampoComSSTab(tabAbas, txtvlTotalNota, 2)
            Exit Sub
         End If
      End If

      'Limpa Variavel Global 
      locDiferenca = Nothing

      ' The discount base sums price × quantity for items flagged "S" only, and must match the
      ' typed base exactly after rounding to two decimals.
      For locIndice = 1 To UBound6(locMaterial, 1)
         If locMaterial(locIndice).inDesconto.Value = "S" Then
            locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
         End If
      Next

      If CDbl(Format6(locDiferenca, "0.00", 0, 0)) <> CDec(txtvlBaseDesconto.Text) Then
         supSMsgBox("Valor da base do desconto não confere com o calculado.", vbExclamation)
         supVoltaCampoComSSTab(tabAbas, txtvlBaseDesconto, 2)
         Exit Sub
      End If

      'Limpa Variavel Global 
      locDiferenca = Nothing

      ' The IPI base sums price × quantity for items whose perIPI parses to a value other than
      ' zero. These are the same items later stored with inIncideIPI true.
      For locIndice = 1 To UBound6(locMaterial, 1)
         If TryParseDecimal(locMaterial(locIndice).perIPI, 0) <> 0 Then
            locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
         End If
      Next

      If CDbl(Format6(locDiferenca, "0.00", 0, 0)) <> CDec(txtvlBaseIPI.Text) Then
         tabAbas.Tab = 2
         supSMsgBox("Valor da base do IPI não confere com o calculado.", vbExclamation)
         supVoltaCampoComSSTab(tabAbas, txtvlBaseIPI, 2)
         Exit Sub
      End If

      ' Service-level check covering supplier, number, series, orders and items, with edit mode
      ' taken from the Exclui state. On failure, the item at the index left in locIndice is loaded
      ' back into the item entry fields so the user can correct it.
      If Not clsNotaCompraService.ValidarGravacao(0S _
                                         , glfCodigoUnidadeGestora _
                                         , CInt(mskcdFornecedor.Text) _
                                         , msknrNota.Text _
                                         , txtnrSerie.Text _
                                         , enuTpInstrumentoContratual.Nota_Fiscal _
                                         , locPedido _
                                         , clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota) _
                                         , locMaterial _
                                         , sbbButtonBar.Buttons("Exclui").Enabled _
                                         , locIndice) Then
         mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
         mskcdMaterial.Description = locMaterial(locIndice).nmMaterial
         txtsgUnidade.Text = locMaterial(locIndice).NmUnidade
         txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
         txtvlPrecoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
         txtPerIPI.Text = locMaterial(locIndice).perIPI
         ' The checkbox is ticked only when inDesconto is exactly "S".
         chkinDesconto.Value = If(locMaterial(locIndice).inDesconto.Value <> "S", 0, 1)
         VisualBasic6_Support.Screen6.MousePointer = vbDefault
         supVoltaCampo(mskcdMaterial)
         Exit Sub
      End If

      'verifica se algum material solicitado no empenho está sendo zerado
      For locIndice = 1 To UBound6(locMaterial, 1)
         ' Every item must pass funVerificaMaterial before any write. A failure exits without a
         ' message from this method.
         If Not modCMLIB.funVerificaMaterial(locMaterial(locIndice).cdMaterial) Then
            Exit Sub
         Else
            ' If the quantity already allotted to commitments for this material exceeds the item
            ' quantity, the grid row is selected and its button handler is invoked so the user can
            ' adjust it.
            If modLIBEMP.funEmpRetornaQtdeMaterial(locMaterial(locIndice).cdMaterial _
                                                   , locEmpenhoMaterial) > CDec(locMaterial(locIndice).qtdeMaterial) Then
               supSMsgBox("Quantidade informada nos empenhos do Produto " & locMaterial(locIndice).nmMaterial & vbCr & " é maior que do Total do Produto.", vbExclamation + vbOKOnly)
               trgMaterial.RowIndex = locIndice
               trgMaterial_ButtonClick()
               Exit Sub
            End If
         End If
      Next

      ' While the old recordsets are closed and authorization is checked, any error is ignored,
      ' including errors from closing recordsets that are not open.
      On Error Resume Next
      snpMovimento.Close()
      snpItemEntregue.Close()
      VisualBasic6_Support.Screen6.MousePointer = vbHourglass

      If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

      ' From here on, errors go to TrataErro, which rolls back and can jump back to
      ' RefazTransacao. Every write below must therefore be repeatable from a fresh transaction.
      On Error GoTo TrataErro
' Retry point: a rerun starts again with supBeginTrans and redoes every statement from the
' beginning.
RefazTransacao:
      supBeginTrans()

      ' The CTRLMULTIUSUARIO table lock is taken inside the transaction before any write. If it
      ' cannot be taken, the transaction is rolled back and the save ends with no message.
      If Not supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) Then
         supRollback()
         Exit Sub
      End If

      ' Items removed from the grid while editing are undone first. Their operation 13 movement is
      ' read, linked requisitions get back the quantity that was bought, and the movement row is
      ' deleted.
      If UBound6(locMaterialDeletado, 1) > 0 Then
         For locIndice = 1 To UBound6(locMaterialDeletado, 1)
            'Procura pelo material em Movimento
            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND cdOperacao = 13 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
            ' A blank series is stored as a single space. Every statement applies the same
            ' substitution so that the NotaFiscal, ItemNota and Movimento keys match.
            glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
            ' supCreateRecordset both reads into a recordset (Dynaset with a target) and executes
            ' statements when no recordset is passed (Snapshot). A False result always leads to a
            ' rollback.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimento) Then
               supRollback()
               Exit Sub
            End If

            For Each pedido In locPedido
               ' Only orders for the deleted material that carry a requisition number touch the
               ' operation 11 movement of that requisition.
               If CInt(locMaterialDeletado(locIndice).cdMaterial) = pedido.cdMaterial And Not String.IsNullOrWhiteSpace(pedido.nrRequisicao) Then
                  glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                  glbSQL = glbSQL & " AND cdOperacao = 11 "
                  glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(pedido.nrRequisicao) & """"
                  glbSQL = glbSQL & " AND cdMaterial = " & pedido.cdMaterial
                  If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpDescontaAlmoxarifado) Then
                     supRollback()
                     Exit Sub
                  End If

                  ' A missing requisition movement aborts the whole save, because the quantity to
                  ' give back has nowhere to go.
                  If snpDescontaAlmoxarifado.EOF Then
                     supRollback()
                     supSMsgBox("Requisição não localizada.", vbExclamation)
                     snpDescontaAlmoxarifado.Close()
                     Exit Sub
                  End If

                  'Atualiza a quantidade fornecida na tabela Movimento
                  glbSQL = "UPDATE Movimento SET "
                  ' The requisition's qtdeFornecida and qtdeSaida are both set to the current
                  ' supplied quantity minus the quantity bought on this invoice. Example: 10
                  ' supplied and 4 bought gives 6.
                  glbSQL = glbSQL & "qtdeFornecida = " & supConverteNumeroFormatoAmericano(snpDescontaAlmoxarifado("qtdeFornecida").Value - snpMovimento("qtdeComprada").Value)
                  glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(snpDescontaAlmoxarifado("qtdeFornecida").Value - snpMovimento("qtdeComprada").Value)
                  glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
                  glbSQL = glbSQL & " AND cdOperacao = 11 "
                  glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(pedido.nrRequisicao) & """"
                  glbSQL = glbSQL & " AND cdMaterial = " & pedido.cdMaterial
                  If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
                     supRollback()
                     Exit Sub
                  End If
                  snpDescontaAlmoxarifado.Close()
               End If
            Next
            snpMovimento.Close()

            glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND cdOperacao = 13 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
               supRollback()
               Exit Sub
            End If
         Next
      End If

      ' In edit mode, the existing header is updated by warehouse 0, number, series and supplier.
      ' Otherwise a new NotaFiscal row is inserted with FK_NFE 0.
      If sbbButtonBar.Buttons("Exclui").Enabled Then
         glbSQL = "UPDATE NotaFiscal SET "
         ' Dates are formatted mm/dd/yyyy between # delimiters. The same form is used for emission
         ' and movement dates in every statement.
         glbSQL = glbSQL & "dtEmissao = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"

         ' inAplicacao is always "O" and perICMS is always 0 for these invoices.
         glbSQL = glbSQL & ", inAplicacao = """ & supDuplicaAspas("O") & """"
         glbSQL = glbSQL & ", vlTotalProduto = " & supConverteNumeroFormatoAmericano(Format6(txtvlTotalProduto.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", vlDesconto = " & supConverteNumeroFormatoAmericano(Format6(txtvlDesconto.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", vlIPI = " & supConverteNumeroFormatoAmericano(Format6(txtvlIPI.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", vlFrete = " & supConverteNumeroFormatoAmericano(Format6(txtvlFrete.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", vlDespesa = " & supConverteNumeroFormatoAmericano(Format6(txtvlDespesa.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", perICMS = " & supConverteNumeroFormatoAmericano(0)
         glbSQL = glbSQL & ", dtMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
         glbSQL = glbSQL & ", vlTotalNota = " & supConverteNumeroFormatoAmericano(Format6(txtvlTotalNota.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", vlBaseDesconto = " & supConverteNumeroFormatoAmericano(Format6(txtvlBaseDesconto.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", vlBaseIPI = " & supConverteNumeroFormatoAmericano(Format6(txtvlBaseIPI.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", vlArredondamentoNota = " & supConverteNumeroFormatoAmericano(Format6(txtVlArredondamentoNota.Text, "0.00", 0, 0))
         ' An empty CFOP is written as SQL Null, not as zero or an empty string.
         glbSQL = glbSQL & ", cdCFOP = " & If(String.IsNullOrEmpty(mskcdCFOP.Text), "Null", mskcdCFOP.Text)

         ' The header links to the NFSE record held in glfPKID_NFSE, the same record updated just
         ' below.
         glbSQL = glbSQL & ", FK_NFSE =" & glfPKID_NFSE
         glbSQL = glbSQL & " WHERE "
         glbSQL = glbSQL & " cdAlmoxarifado = 0"
         glbSQL = glbSQL & " AND NrNota = """ & supDuplicaAspas(msknrNota.Text) & """"
         glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
         glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
      Else
         glbSQL = "INSERT INTO NotaFiscal ("
         glbSQL = glbSQL & "cdAlmoxarifado, "
         glbSQL = glbSQL & "nrNota, "
         glbSQL = glbSQL & "nrSerie, "
         glbSQL = glbSQL & "cdFornecedor, "
         glbSQL = glbSQL & "dtEmissao, "
         glbSQL = glbSQL & "inAplicacao, "
         glbSQL = glbSQL & "vlTotalProduto, "
         glbSQL = glbSQL & "vlDesconto, "
         glbSQL = glbSQL & "vlIPI, "
         glbSQL = glbSQL & "vlFrete, "
         glbSQL = glbSQL & "vlDespesa, "
         glbSQL = glbSQL & "perICMS, "
         glbSQL = glbSQL & "dtMovimento, "
         glbSQL = glbSQL & "vlTotalNota, "
         glbSQL = glbSQL & "vlBaseDesconto, "
         glbSQL = glbSQL & "vlBaseIPI, "
         glbSQL = glbSQL & "vlArredondamentoNota, "
         glbSQL = glbSQL & "cdCFOP,"
         glbSQL = glbSQL & "FK_NFE, "
         glbSQL = glbSQL & "FK_NFSE) "
         glbSQL = glbSQL & "VALUES ("
         glbSQL = glbSQL & 0
         glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
         glbSQL = glbSQL & ", """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
         glbSQL = glbSQL & ", " & mskcdFornecedor.Text
         glbSQL = glbSQL & ", #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
         glbSQL = glbSQL & ", """ & supDuplicaAspas("O") & """"
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlTotalProduto.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlDesconto.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlIPI.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlFrete.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlDespesa.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0)
         glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlTotalNota.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlBaseDesconto.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlBaseIPI.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtVlArredondamentoNota.Text, "0.00", 0, 0))
         glbSQL = glbSQL & ", " & If(String.IsNullOrEmpty(mskcdCFOP.Text), "Null", mskcdCFOP.Text)
         glbSQL = glbSQL & ", " & 0
         glbSQL = glbSQL & ", " & glfPKID_NFSE
         glbSQL = glbSQL & ")"
      End If

      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
         supRollback()
         Exit Sub
      End If

      ' Inside the same transaction, the linked NFSE row is set to situation 7 and stamped with
      ' the current user and the server's date and time, so a rollback also undoes this mark.
      glbSQL = "UPDATE NFSE SET FK_NFE_NFSE_SITUACAO = " & 7
      glbSQL = glbSQL & ", CD_USUARIO_PROCESSAMENTO = " & CStr(glbCdUsuario)
      glbSQL = glbSQL & ", DT_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(10),GETDATE(),110)) "
      glbSQL = glbSQL & ", HR_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(8),GETDATE(),108)) "
      glbSQL = glbSQL & " WHERE PKID = " & CStr(glfPKID_NFSE)

      If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
         supRollback()
         Exit Sub
      End If

      ''''----------------apaga critica da nfse----------------
      glbSQL = "Delete from NFSe_Critica Where NFSe_Critica.FK_NFSe = " & glfPKID_NFSE
      ' Deletes the NFSe_Critica rows of this NFSe, so a successful save leaves no earlier
      ' critiques attached to it.
      If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
         supRollback()
         Exit Sub
      End If

      ' When editing, the commitment links of the invoice are removed first. They are inserted
      ' again from locEmpenhoMaterial after the item loop.
      If sbbButtonBar.Buttons("Exclui").Enabled Then

         If Not modLIBEMP.funEmpDelTabelaItemNotaEmpenho("0" _
                                                          , mskcdFornecedor.Text _
                                                          , msknrNota.Text _
                                                          , txtnrSerie.Text) Then
            supRollback()
            Exit Sub
         End If

      End If

      If sbbButtonBar.Buttons("Exclui").Enabled Then
         ' All ItemNota rows of the invoice are deleted, so the loop below re-inserts the full
         ' current item list instead of merging changes.
         glbSQL = "DELETE FROM ItemNota WHERE cdAlmoxarifado = 0"
         glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
         ' Here quotes are escaped with Replace inside single-quoted literals, while elsewhere
         ' supDuplicaAspas is used with double-quoted literals. Both double the delimiter
         ' character.
         glbSQL = glbSQL & " AND nrNota = '" & Replace(msknrNota.Text, "'", "''") & "'"
         glbSQL = glbSQL & " AND nrSerie = '" & Replace(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), "'", "''") & "'"
         If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
            supRollback()
            Exit Sub
         End If
      End If

      ' Per-item pass. It registers the movement date, saves the order links, undoes earlier
      ' deliveries when editing, writes ItemNota and the operation 13 movement, credits
      ' requisitions, and updates the supplier link and the product data.
      For locIndice = 1 To UBound6(locMaterial, 1)

         If Not modCMLIB.funRegravaDtMovimento(0, locMaterial(locIndice).cdMaterial _
                                               , mskdtMovimento.Text _
                                               , Me.Form.Name) Then
            supRollback()
            Exit Sub
         End If

         ' Order and delivery handling for this material is delegated to the service. A False
         ' result rolls back every item written so far.
         If Not clsNotaCompraService.Gravar(0, mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text _
                                 , CInt(locMaterial(locIndice).cdMaterial), mskdtEmissao.Text, locPedido _
                                 , sbbButtonBar.Buttons("Exclui").Enabled, clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota)) Then
            supRollback()
            Exit Sub
         End If

         If locPedido.Count > 0 Then
            ' When editing, each ItemEntregue row for this order, material, invoice and
            ' requisition takes its qtdeRecebida back from the requisition movement. The credit
            ' further down then re-applies the current delivered quantity.
            If sbbButtonBar.Buttons("Exclui").Enabled Then
               For Each Pedido In locPedido
                  glbSQL = "SELECT * FROM ItemEntregue WHERE cdAlmoxarifado = 0"
                  glbSQL = glbSQL & " AND nrPedido = '" & Replace(Pedido.nrPedido, "'", "''") & "'"
                  glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                  glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
                  glbSQL = glbSQL & " AND nrNota = '" & Replace(msknrNota.Text, "'", "''") & "'"
                  glbSQL = glbSQL & " AND nrSerie = '" & Replace(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), "'", "''") & "'"
                  glbSQL = glbSQL & " AND nrRequisicao = '" & Replace(Pedido.nrRequisicao, "'", "''") & "'"
                  If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpItemEntregue) Then
                     supRollback()
                     Exit Sub
                  End If

                  While Not snpItemEntregue.EOF

                     If Not String.IsNullOrWhiteSpace(Pedido.nrRequisicao) Then
                        'Atualiza a quantidade fornecida para requisição (se houver) que gerou o Item Entregue
                        'ATUALIZO O ALMOXARIFADO RELATIVO AO PEDIDO DA REQUISICAO INFORMADA
                        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                        glbSQL = glbSQL & " AND cdOperacao = 11 "
                        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(Pedido.nrRequisicao) & """"
                        glbSQL = glbSQL & " AND cdMaterial = " & Pedido.cdMaterial
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpDescontaAlmoxarifado) Then
                           supRollback()
                           Exit Sub
                        End If

                        If snpDescontaAlmoxarifado.EOF Then
                           supRollback()
                           supSMsgBox("Requisição não localizada.", vbExclamation)
                           snpDescontaAlmoxarifado.Close()
                           Exit Sub
                        End If

                        'Atualiza a quantidade fornecida na tabela Movimento
                        glbSQL = "UPDATE Movimento SET "
                        ' Example: a requisition with 10 supplied and an earlier delivery of 3
                        ' received is reset to 7 in both qtdeFornecida and qtdeSaida.
                        glbSQL = glbSQL & "qtdeFornecida = " & supConverteNumeroFormatoAmericano(snpDescontaAlmoxarifado("qtdeFornecida").Value - snpItemEntregue("qtdeRecebida").Value)
                        glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(snpDescontaAlmoxarifado("qtdeFornecida").Value - snpItemEntregue("qtdeRecebida").Value)
                        glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
                        glbSQL = glbSQL & " AND cdOperacao = 11 "
                        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(Pedido.nrRequisicao) & """"
                        glbSQL = glbSQL & " AND cdMaterial = " & Pedido.cdMaterial
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
                           supRollback()
                           Exit Sub
                        End If
                        snpDescontaAlmoxarifado.Close()
                     End If

                     ' The loop advances through every matching delivery row, so several earlier
                     ' deliveries are all subtracted.
                     snpItemEntregue.MoveNext()
                  End While
                  snpItemEntregue.Close()

               Next

            End If

         End If
         'FIM DO IF QUE VERIFICA SE EXISTE PEDIDO DE COMPRA

         glbSQL = "INSERT INTO ItemNota ("
         glbSQL = glbSQL & "cdAlmoxarifado, "
         glbSQL = glbSQL & "nrNota, "
         glbSQL = glbSQL & "nrSerie, "
         glbSQL = glbSQL & "cdFornecedor, "
         glbSQL = glbSQL & "cdMaterial, "
         glbSQL = glbSQL & "inIncideIPI, "
         glbSQL = glbSQL & "inIncideDesconto, "
         glbSQL = glbSQL & "perIPI, "
         glbSQL = glbSQL & "qtdeMaterial, "
         glbSQL = glbSQL & "vlPrecoUnitario) "
         glbSQL = glbSQL & "VALUES ("
         glbSQL = glbSQL & 0
         glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
         glbSQL = glbSQL & ", """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
         glbSQL = glbSQL & ", " & mskcdFornecedor.Text
         glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
         ' inIncideIPI is true when perIPI parses to a value other than zero. inIncideDesconto is
         ' true only for "S". A blank perIPI is stored as 0.
         glbSQL = glbSQL & ", " & CBool(If(TryParseDecimal(locMaterial(locIndice).perIPI, 0) = 0, 0, 1))
         glbSQL = glbSQL & ", " & CBool(If(locMaterial(locIndice).inDesconto.Value <> "S", 0, 1))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(If(locMaterial(locIndice).perIPI = "", 0, locMaterial(locIndice).perIPI))
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locMaterial(locIndice).qtdeMaterial)
         glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locMaterial(locIndice).vlPrecoUnitario)
         glbSQL = glbSQL & ")"

         If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
            supRollback()
            Exit Sub
         End If

         ' An existing operation 13 movement for this invoice, material and supplier decides
         ' between INSERT and UPDATE below, so a re-save keeps the original launch number.
         glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
         glbSQL = glbSQL & " AND cdOperacao = 13 "
         glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
         glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
         glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
         glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
         If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimento) Then
            supRollback()
            Exit Sub
         End If

         ' The cost parts are reset for each item, so a share computed for the previous item
         ' cannot carry over when a condition below is false.
         locCustoMedio = Nothing
         locvlDesconto = Nothing
         locvlIPI = Nothing
         locvlFrete = Nothing
         locvlDespesa = Nothing
         locCustoItem = Nothing

         ' The discount share is proportional to the unit price over the discount base. Example: a
         ' price of 10.00, a base of 36.50 and a discount of 1.50 give about 0.411.
         If CDbl(txtvlDesconto.Text) > 0 Then
            locvlDesconto = (CDec(locMaterial(locIndice).vlPrecoUnitario) / CDbl(txtvlBaseDesconto.Text)) * CDbl(txtvlDesconto.Text)
         End If

         If CDbl(txtvlIPI.Text) > 0 Then
            ' The IPI share uses the IPI base. Example: a price of 10.00, a base of 20.00 and an
            ' IPI of 1.00 give 0.50.
            locvlIPI = (CDec(locMaterial(locIndice).vlPrecoUnitario) / CDbl(txtvlBaseIPI.Text)) * CDbl(txtvlIPI.Text)
         End If

         If CDbl(txtvlFrete.Text) > 0 Then
            ' Freight and expense are spread over the whole product total. Example: a price of
            ' 10.00, a total of 36.50 and freight of 5.00 give about 1.370.
            locvlFrete = (CDec(locMaterial(locIndice).vlPrecoUnitario) / CDbl(txtvlTotalProduto.Text)) * CDbl(txtvlFrete.Text)
         End If

         If CDbl(txtvlDespesa.Text) > 0 Then
            locvlDespesa = (CDec(locMaterial(locIndice).vlPrecoUnitario) / CDbl(txtvlTotalProduto.Text)) * CDbl(txtvlDespesa.Text)
         End If

         'SE O PRODUTO NÃO FOR PRODUTO COM DESCONTO ZERA O DESCONTO
         If locMaterial(locIndice).inDesconto.Value <> "S" Then
            ' Items not flagged "S" drop the discount share computed above.
            locvlDesconto = Nothing
         End If

         'SE TIPO DE MATERIAL NÃO PERMITIR IPI
         If TryParseDecimal(locMaterial(locIndice).perIPI, 0) = 0 Then
            ' Items with no IPI rate drop the IPI share.
            locvlIPI = Nothing
         End If

         ' Unit cost is the price minus the discount share plus the IPI, freight and expense
         ' shares. Example: 10.00 − 0.411 + 0.50 + 1.370 + 0 ≈ 11.459, stored with four decimals.
         locCustoItem = CDec(locMaterial(locIndice).vlPrecoUnitario) - locvlDesconto + locvlIPI + locvlFrete + locvlDespesa


         'Verifica se o Custo é zero e não deixa gravar 
         If locCustoItem <= 0 Then
            ' A cost of zero or less rolls back everything, including items already written in
            ' this pass, and restores the mouse pointer before leaving.
            supRollback()
            supSMsgBox("O Custo do material " & locMaterial(locIndice).cdMaterial & " não pode ser zero.", vbExclamation)
            VisualBasic6_Support.Screen6.MousePointer = vbDefault
            Exit Sub
         End If

         ' vlCustoMedio receives the plain unit price, while vlCustoItem carries the apportioned
         ' cost.
         locCustoMedio = CDec(locMaterial(locIndice).vlPrecoUnitario)

         ' A new entry takes the next launch number from funProcuraProximoLancamento. qtdeComprada
         ' and qtdeEntrada are set to the item quantity formatted with the quantity mask, and the
         ' other quantities and balances are zero.
         If snpMovimento.EOF Then

            'Pega um número de lançamento
            locnrLancamento = modXLIB.funProcuraProximoLancamento()

            glbSQL = "INSERT INTO Movimento ("
            glbSQL = glbSQL & "cdAlmoxarifado, "
            glbSQL = glbSQL & "cdOperacao, "
            glbSQL = glbSQL & "nrDocumento, "
            glbSQL = glbSQL & "cdFornecedor, "
            glbSQL = glbSQL & "cdMaterial, "
            glbSQL = glbSQL & "dtMovimento, "
            glbSQL = glbSQL & "nrLancamento, "
            glbSQL = glbSQL & "vlCustoMedio, "
            glbSQL = glbSQL & "vlCustoItem, "
            glbSQL = glbSQL & "vlFornecido, "
            glbSQL = glbSQL & "cdMotivo, "
            glbSQL = glbSQL & "qtdeRequisitada, "
            glbSQL = glbSQL & "qtdeFornecida, "
            glbSQL = glbSQL & "qtdeDevolvida, "
            glbSQL = glbSQL & "qtdeTransferida, "
            glbSQL = glbSQL & "qtdeComprada, "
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
            glbSQL = glbSQL & "inIncideIPI, "
            glbSQL = glbSQL & "perIPI, "
            glbSQL = glbSQL & "cdtqCombustivel) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & 0
            glbSQL = glbSQL & ", " & 13
            glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & ", " & mskcdFornecedor.Text
            glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
            glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & locnrLancamento 'Número de lançamento
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locCustoMedio, "0.0000", 0, 0))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locCustoItem, "0.0000", 0, 0))
            glbSQL = glbSQL & ", " & 0 'Vl fornecido
            glbSQL = glbSQL & ", " & 0 'cdMotivo
            glbSQL = glbSQL & ", " & 0 'qtdeRequisitada
            glbSQL = glbSQL & ", " & 0 'qtdeFornecida
            glbSQL = glbSQL & ", " & 0 'qtdeDevolvida
            glbSQL = glbSQL & ", " & 0 'qtdeTransferida
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Decimal), 0, 0))
            glbSQL = glbSQL & ", " & 0 'sldQuantidade
            glbSQL = glbSQL & ", " & 0 'sldValor
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.0000", 0, 0))
            glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"
            glbSQL = glbSQL & ", #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", " & 0 'cdOrgaoReduzido
            glbSQL = glbSQL & ", " & 0 'cdAlmoxarifadoOrigem
            glbSQL = glbSQL & ", " & 0 'cdAlmoxarifadoDestino
            glbSQL = glbSQL & ", " & CBool(If(locMaterial(locIndice).inDesconto.Value <> "S", 0, 1))
            glbSQL = glbSQL & ", " & False 'inAplicacaoImediata
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Decimal), 0, 0))
            glbSQL = glbSQL & ", " & 0 'qtdeSaida
            glbSQL = glbSQL & ", " & 0 'inIncideIPI
            glbSQL = glbSQL & ", " & 0 'perIPI
            glbSQL = glbSQL & ", " & 0 'cdtqCombustivel
            glbSQL = glbSQL & ")"
         Else

            ' An existing entry keeps its launch number. The UPDATE rewrites the same columns the
            ' INSERT would fill, so both paths leave the row in the same state.
            locnrLancamento = snpMovimento("nrLancamento").Value

            glbSQL = "UPDATE Movimento SET "
            glbSQL = glbSQL & "vlCustoMedio = " & supConverteNumeroFormatoAmericano(Format6(locCustoMedio, "0.0000", 0, 0))
            glbSQL = glbSQL & ", vlCustoItem = " & supConverteNumeroFormatoAmericano(Format6(locCustoItem, "0.0000", 0, 0))
            glbSQL = glbSQL & ", vlFornecido = " & 0
            glbSQL = glbSQL & ", cdMotivo = " & 0
            glbSQL = glbSQL & ", qtdeRequisitada = " & 0
            glbSQL = glbSQL & ", qtdeFornecida = " & 0
            glbSQL = glbSQL & ", qtdeDevolvida = " & 0
            glbSQL = glbSQL & ", qtdeTransferida = " & 0
            glbSQL = glbSQL & ", qtdeComprada = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Decimal), 0, 0))
            glbSQL = glbSQL & ", sldQuantidade = " & 0
            glbSQL = glbSQL & ", sldValor = " & 0
            glbSQL = glbSQL & ", vlPrecoUnitario = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.0000", 0, 0))
            glbSQL = glbSQL & ", nrNota = """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & ", nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & ", nrRequisicao = """ & supDuplicaAspas(" ") & """"
            glbSQL = glbSQL & ", nrRecibo = """ & supDuplicaAspas(" ") & """"
            glbSQL = glbSQL & ", dtEmissao = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
            glbSQL = glbSQL & ", cdOrgaoReduzido = " & 0
            glbSQL = glbSQL & ", cdAlmoxarifadoOrigem = " & 0
            glbSQL = glbSQL & ", cdAlmoxarifadoDestino = " & 0
            glbSQL = glbSQL & ", inIncideDesconto = " & CBool(If(locMaterial(locIndice).inDesconto.Value <> "S", 0, 1))
            glbSQL = glbSQL & ", inAplicacaoImediata = " & False
            glbSQL = glbSQL & ", qtdeEntrada = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), modXLIB.glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Decimal), 0, 0))
            glbSQL = glbSQL & ", qtdeSaida = " & 0
            glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND cdOperacao = 13 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
         End If

         If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
            supRollback()
            Exit Sub
         End If

         ' One log entry per item, prefixed ALT when editing and INC otherwise, with material,
         ' quantity, date, launch number and invoice number. A logging failure rolls back the
         ' save.
         If Not supLogAtualizacao(My.Forms.mdiPrincipal.mnuRecepcaoObras, (If(sbbButtonBar.Buttons("Exclui").Enabled, "ALT ", "INC ")) & _
                                  "MOVIMENTO N.F. OBRAS E SERVIÇOS" & _
                                  "-cdMaterial:" & CInt(locMaterial(locIndice).cdMaterial) & _
                                  ";QtdeOperacao:" & CDec(locMaterial(locIndice).qtdeMaterial) & _
                                  ";dtMovimento:" & mskdtMovimento.FormattedText & _
                                  ";nrLancamento:" & locnrLancamento & _
                                  ";nrDocumento:" & msknrNota.Text) Then
            supRollback()
            Exit Sub
         End If


         'Atualiza a quantidade fornecida para requisição (se houver) que gerou o Item Entregue
         'ATUALIZO O ALMOXARIFADO RELATIVO AO PEDIDO DA REQUISICAO INFORMADA
         For Each Pedido In locPedido
            ' Each order for this material that has a requisition number adds its delivered
            ' quantity, formatted to two decimals, to the requisition's qtdeFornecida and
            ' qtdeSaida. Example: 6 supplied plus 4 delivered gives 10.
            If Pedido.cdMaterial = TryParseInteger(locMaterial(locIndice).cdMaterial, 0) Then

               If Not String.IsNullOrWhiteSpace(Pedido.nrRequisicao) Then
                  glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                  glbSQL = glbSQL & " AND cdOperacao = 11 "
                  glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(Pedido.nrRequisicao) & """"
                  glbSQL = glbSQL & " AND cdMaterial = " & Pedido.cdMaterial
                  If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpDescontaAlmoxarifado) Then
                     supRollback()
                     Exit Sub
                  End If

                  ' As in the removal path, a requisition without its operation 11 movement aborts
                  ' the whole save.
                  If snpDescontaAlmoxarifado.EOF Then
                     supRollback()
                     supSMsgBox("Requisição não localizada.", vbExclamation)
                     snpDescontaAlmoxarifado.Close()
                     Exit Sub
                  End If

                  'Atualiza a quantidade fornecida na tabela Movimento
                  glbSQL = "UPDATE Movimento SET "
                  glbSQL = glbSQL & "qtdeFornecida = " & supConverteNumeroFormatoAmericano(snpDescontaAlmoxarifado("qtdeFornecida").Value + Format6(Pedido.qtdeEntregue, "0.00", 0, 0))
                  glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(snpDescontaAlmoxarifado("qtdeFornecida").Value + Format6(Pedido.qtdeEntregue, "0.00", 0, 0))
                  glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
                  glbSQL = glbSQL & " AND cdOperacao = 11 "
                  glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(Pedido.nrRequisicao) & """"
                  glbSQL = glbSQL & " AND cdMaterial = " & Pedido.cdMaterial
                  If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
                     supRollback()
                     Exit Sub
                  End If
                  snpDescontaAlmoxarifado.Close()
               End If
            End If
         Next


         ' When locIncluiMaterialFornecedor is not zero, the supplier and material pair is
         ' inserted only if it is absent, so repeated saves do not duplicate it.
         If locIncluiMaterialFornecedor <> 0 Then

            glbSQL = "SELECT cdFornecedor FROM MaterialFornecedor "
            glbSQL = glbSQL & " WHERE cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMaterialFornecedor) Then
               supRollback()
               Exit Sub
            End If

            If snpMaterialFornecedor.EOF Then
               glbSQL = "INSERT INTO MaterialFornecedor ("
               glbSQL = glbSQL & "cdFornecedor, "
               glbSQL = glbSQL & "cdMaterial) "
               glbSQL = glbSQL & "VALUES ("
               glbSQL = glbSQL & mskcdFornecedor.Text
               glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
               glbSQL = glbSQL & ")"
               If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
                  supRollback()
                  Exit Sub
               End If
            End If
            snpMaterialFornecedor.Close()
         End If

         glbSQL = "SELECT cdMaterial FROM Produto WHERE cdMaterial = " & locMaterial(locIndice).cdMaterial
         If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpProduto) Then
            supRollback()
            Exit Sub
         End If

         ' The material must exist in Produto. If it is missing, the whole save is rolled back
         ' with an error message.
         If snpProduto.EOF Then
            supRollback()
            supSMsgBox("Erro de leitura da tabela de Produtos.", vbCritical + vbOKOnly)
            Exit Sub
         End If
         snpProduto.Close()

         ' Records the movement date, the emission date as the last purchase, this entry's launch
         ' number, and the unit price to two decimals as the last purchase value.
         glbSQL = "UPDATE Produto SET "
         glbSQL = glbSQL & "dtUltimoMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
         glbSQL = glbSQL & ", dtUltimaCompra = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
         glbSQL = glbSQL & ", nrLancamentoUltimaCompra = " & locnrLancamento
         glbSQL = glbSQL & ", vlUltimaCompra = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.00", 0, 0))
         glbSQL = glbSQL & " WHERE "
         glbSQL = glbSQL & "cdMaterial = " & locMaterial(locIndice).cdMaterial
         If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma) Then
            supRollback()
            Exit Sub
         End If
         ' snpMovimento is closed at the end of each pass because the next item reopens it with a
         ' new query.
         snpMovimento.Close()

      Next locIndice

      ' Commitment links are written once, after all items, from locEmpenhoMaterial; an empty
      ' collection skips this step.
      If locEmpenhoMaterial.Count > 0 Then
         If Not modLIBEMP.funEmpIncTabelaItemNotaEmpenho(locEmpenhoMaterial _
                                               , "0" _
                                               , mskcdFornecedor.Text _
                                               , msknrNota.Text _
                                               , txtnrSerie.Text) Then
            supRollback()
            Exit Sub
         End If
      End If


      ' The commit happens only after every item and the commitment links succeed. The print
      ' question is asked only after the data is committed.
      supCommitTrans()

      ' Printing is offered only when the parameter inImprimeNotaCompra reads 1. The print handler
      ' runs before the form is cleared.
      If Val(funLeParametro("inImprimeNotaCompra")) = 1 Then
         If supFMsgBox("Deseja imprimir a Nota?", vbYesNo + vbQuestion, 0) = vbYes Then

            sbbButtonBar.Buttons("Imprime").Enabled = True
            supVoltaCampo(sbbButtonBar)
            sbbButtonBar_Imprime()

         End If
      End If

      DoEvents6()

' Reached after a commit and from TrataErro when supVerificaErro returns 2. In both cases the form
' is cleared.
Exit_sbbButtonBar_Grava:
      supLimpaForm(Me.Form)
      Exit Sub

TrataErro:
      ' glbInTransacao is read before the rollback, so the retry decision reflects whether a
      ' transaction was open when the error occurred.
      locRefazTransacao = glbInTransacao
      If glbInTransacao Then
         supRollback()
         VisualBasic6_Support.Screen6.MousePointer = vbDefault
      End If

      ' A result of 1 retries the failing statement, or the whole transaction when one was rolled
      ' back. A result of 2 leaves through the form clear.
      ' Any other value falls through to the error message.
      Select Case supVerificaErro(Err)
         Case 1
            If locRefazTransacao Then
               Resume RefazTransacao
            Else
               Resume
            End If
         Case 2
            GoTo Exit_sbbButtonBar_Grava
      End Select

' Reached directly for errors raised before the transaction section, and by falling through from
' TrataErro for results other than 1 and 2. The success path never gets here because of the Exit
' Sub above.
MostraErro:
      supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
   End Sub

End Class
