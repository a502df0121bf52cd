' Saves a materials purchase invoice for almoxarifado 0. It takes the form's header fields and the
' 1-based item array locMaterial, and first checks permissions, integration restrictions, and that
' the typed totals agree with the items. All writes then run in one transaction guarded by a lock
' on CTRLMULTIUSUARIO: the NotaFiscal header, ItemNota lines, one cdOperacao 12 Movimento row per
' material, quantity adjustments on cdOperacao 10 requisition rows of linked orders, product and
' supplier data, and, when glbInIntegradoPP is set, per-unit ITEMCM rows in the second database.
' An enabled Exclui button is the only signal that an existing note is being edited rather than
' inserted. Every statement is built in the shared glbSQL string and run through
' supCreateRecordset.
Imports [AS].Comum
Imports [AS].ValidadorSefaz
Imports CM.Comum
Imports Torravo.Financeiro
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6SpecialMethods
Imports VBLibrary.VBRUN

Partial Public Class clrNotaBens
    Inherits SUControlador

    ''' <summary>
    ''' Runs in two phases. Validation failures return with nothing written. Once the transaction is
    ''' open, a failure either rolls back and jumps to Fim, which clears the form, or rolls back and
    ''' exits, which keeps the user's entries on screen. The caller gets no result value: the
    ''' outcome is visible only through messages, the form state and the committed rows.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()
        ' Until the handler is switched just before the transaction starts, a runtime error (for
        ' example CDec on a non-numeric field) lands directly on the generic translated-error
        ' message, with no rollback involved.
        On Error GoTo Err_sbbButtonBar_Grava

        ' When supPermiteGravacao returns False, nothing else is checked or written.
        If supPermiteGravacao(Form, False, True) = False Then
            Exit Sub
        End If

        ' With the LC integration active and order items loaded in locPedido, an existing note
        ' cannot be edited at all and must be deleted and re-entered. A new note instead needs an
        ' authorization number on every order line that has a delivered quantity.
        If glbinIntegradoLC <> 0 Then
            If locPedido.Count > 0 Then
                If sbbButtonBar.Buttons("Exclui").Enabled Then
                    supSMsgBox(String.Format("A alteração de Nota Fiscal não é permitida quando existe Pedido de Compra e Integração com {0}.", "GOVBR LC") & vbNewLine & vbNewLine &
                               "Exclua a Nota Fiscal e cadastre novamente.", vbExclamation)
                    Exit Sub
                Else
                    For Each ItemP As clsPedido In locPedido
                        ' Uses And, not AndAlso, so all three operands are evaluated. A line is
                        ' refused only when it has a delivered quantity, a non-blank order number
                        ' and no authorization number.
                        If ItemP.qtdeEntregue > 0 And Not String.IsNullOrWhiteSpace(ItemP.nrPedido) And ItemP.nrAutorizacao = Nothing Then
                            supSMsgBox("Não foi informado o número da autorização de compra para o pedido " & ItemP.nrPedido & ".", vbExclamation)
                            Exit Sub
                        End If
                    Next
                End If
            End If
        End If

        'glbinIntegradoPP --> Integração com o GOVBR PP, que a partir da versão 5.11.02.00 tem um processo de tramitação patrimonial.
        Dim inExisteLancamento As Boolean
        Dim snpItens As DAORecordset

        ' ValidaCampos must pass before any of the totals below are examined.
        If ValidaCampos() = False Then
            Exit Sub
        End If

        ' With the PP integration, the second database is asked how many ITEMCM rows of this note
        ' have a nonzero cdItem. This routine itself only writes and deletes rows with cdItem = 0,
        ' so a nonzero row means the asset side has already processed the note. That blocks saving
        ' and disables the Grava, Exclui and Anexos buttons.
        If glbInIntegradoPP Then
            ' An empty series is replaced by a single space here and in every query below.
            ' Lookups, deletes and updates must use the same substitution, or they will not match
            ' the rows written on insert.
            glbSQL = "SELECT Count(cdItem) as qtdeItens FROM ItemCm " &
                     "WHERE nrNotaFiscal = '" & funDuplicaAspasSimples(msknrNota.Text) & "'" &
                        " AND nrSerie = '" & funDuplicaAspasSimples(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & "'" &
                            " AND cdfornecedor = " & mskcdFornecedor.Text &
                            " AND cditem <> 0"

            ' If the query cannot be opened, focus goes back to the series field and nothing is
            ' saved.
            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBCPP, enLockTypeRecordset.enLockSomenteLeitura, glbPlataforma, snpItens) Then
                supVoltaCampo(txtnrSerie)
                Exit Sub
            End If
            If snpItens.EOF = False Then
                ' A Null count is read as 0, so only a positive count sets inExisteLancamento.
                inExisteLancamento = If(modRotinas.IsNull(snpItens("qtdeItens")), 0, snpItens("qtdeItens").Value) > 0

            End If
            snpItens.Close()

            If inExisteLancamento Then
                supSMsgBox(String.Format("Nota já cadastrada e existe lançamento patrimonial no sistema {0}. Alteração não permitida.", "GOVBR PP"), vbExclamation)
                sbbButtonBar.Buttons("Grava").Enabled = False
                sbbButtonBar.Buttons("Exclui").Enabled = False
                sbbButtonBar.Buttons("Anexos").Enabled = False

                Exit Sub
            End If
        End If

        ' An empty product total becomes "0" so that CDec does not raise, and the mandatory-field
        ' message below is shown instead.
        If txtvlTotalProduto.Text = Nothing Then txtvlTotalProduto.Text = "0"
        ' A zero product total counts as missing. Tab 2 holds the value fields, so each value
        ' check below switches to it before returning focus.
        If CDec(txtvlTotalProduto.Text) = 0 Then
            supSMsgBox("Campo com conteúdo obrigatório.", vbExclamation)
            tabAbas.Tab = 2
            supVoltaCampo(txtvlTotalProduto)
            Exit Sub
        End If

        ' For ES and RJ the management unit code is required, because it is written later to
        ' NotaFiscalBens_UG_TCE.
        If glbPrefeitura.sgUF = "ES" Or glbPrefeitura.sgUF = "RJ" Then
            If Len6(Trim(mskcdUnidadeGestora.Text)) = 0 Then
                supSMsgBox("Campo com conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(mskcdUnidadeGestora)
                Exit Sub
            End If
        End If

        ' Discount, IPI, freight and other expenses must each pass supNumericoPreenchido before
        ' any arithmetic uses them. Only the discount check returns focus to its field.
        If supNumericoPreenchido(txtvlDesconto, True) = False Then
            tabAbas.Tab = 2
            supVoltaCampo(txtvlDesconto)
            Exit Sub
        End If

        If supNumericoPreenchido(txtvlIPI, True) = False Then
            tabAbas.Tab = 2
            Exit Sub
        End If

        If supNumericoPreenchido(txtvlFrete, True) = False Then
            tabAbas.Tab = 2
            Exit Sub
        End If

        If supNumericoPreenchido(txtvlDespesa, True) = False Then
            tabAbas.Tab = 2
            Exit Sub
        End If

        ' Unlike the product total, the note total is not defaulted first. An empty field makes
        ' CDec raise, and the error reaches the generic message.
        If CDec(txtvlTotalNota.Text) = 0 Then
            supSMsgBox("Campo com conteúdo obrigatório.", vbExclamation)
            tabAbas.Tab = 2
            supVoltaCampo(txtvlTotalNota)
            Exit Sub
        End If

        ' Both base fields must hold numbers, because they are compared exactly with recomputed
        ' sums further down.
        If supNumericoPreenchido(txtvlBaseDesconto, True) = False Then
            tabAbas.Tab = 2
            Exit Sub
        End If

        If supNumericoPreenchido(txtvlBaseIPI, True) = False Then
            tabAbas.Tab = 2
            Exit Sub
        End If

        ' A blank rounding field becomes "0", so the header write always has a number for
        ' vlArredondamentoNota.
        If Trim(txtVlArredondamentoNota.Text) = "" Then txtVlArredondamentoNota.Text = "0"
        ' The limit includes equality: a total of exactly 1,000,000,000.00 is refused as well.
        If CDec(txtvlTotalNota.Text) >= 1000000000 Then
            supSMsgBox("O valor total da operação não pode ser superior a 1.000.000.000,00.", vbExclamation)
            Exit Sub
        End If

        ' locDiferenca is a scratch variable reused by every check below, as an accumulator and
        ' once as a flag. It must be reset before each use.
        locDiferenca = 0

        ' locMaterial is indexed from 1 to UBound6. With no items the loop does not run and the
        ' sum stays 0.
        For locIndice = 1 To UBound6(locMaterial)
            locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
        Next

        ' The sum of price × quantity, rounded to two decimals, must match the typed product total
        ' within glbvlArredondamentoNota. For example, 2 × 12.50 + 1 × 7.25 = 32.25; a typed 32.30
        ' passes with a tolerance of 0.10 but fails with 0.01.
        If Format6(locDiferenca, "0.00") <> CDec(txtvlTotalProduto.Text) Then
            If Abs6(CDec(txtvlTotalProduto.Text) - Format6(locDiferenca, "0.00")) > glbvlArredondamentoNota Then
                supSMsgBox("Preço total do produto não confere com o calculado.", vbExclamation)
                tabAbas.Tab = 2
                supVoltaCampo(txtvlTotalProduto)
                Exit Sub
            End If
        End If

        ' Here locDiferenca acts as a flag: 1 means no item marked for discount has been found
        ' yet. Finding any item with inDesconto "S" sets it to 0 and stops the search.
        locDiferenca = 1
        If CDec(txtvlDesconto.Text) > 0 Then
            For locIndice = 1 To UBound6(locMaterial)
                If locMaterial(locIndice).inDesconto.Value = "S" Then
                    locDiferenca = 0

                    Exit For
                End If
            Next
            ' A positive discount with no discount-eligible item is refused, since the discount
            ' would have no base to spread over.
            If locDiferenca > CDec(0) Then
                supSMsgBox("Não existe Produto com desconto.", vbExclamation)
                tabAbas.Tab = 2
                supVoltaCampo(txtvlDesconto)
                Exit Sub
            End If
        End If

        ' The expected IPI is the sum of price × quantity × perIPI / 100. An empty or non-numeric
        ' perIPI counts as 0.
        locDiferenca = 0

        For locIndice = 1 To UBound6(locMaterial)
            locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial) * TryParseDecimal(locMaterial(locIndice).perIPI, 0) / 100)
        Next

        ' The IPI sum is rounded to three decimals, then to two, and compared with no tolerance.
        ' For example, 3 × 10.00 at 12.5% gives 3.75, so the IPI field must read exactly 3.75.
        If Format6(Format6(locDiferenca, "0.000"), "0.00") <> CDec(txtvlIPI.Text) Then
            supSMsgBox("Valor do IPI não confere com os percentuais.", vbExclamation)
            tabAbas.Tab = 2
            supVoltaCampo(txtvlIPI)
            Exit Sub
        End If

        locDiferenca = 0

        ' Expected note total = products − discount + IPI + freight + other expenses. For example,
        ' 100.00 − 10.00 + 5.00 + 8.00 + 2.00 = 105.00.
        locDiferenca = CDec(txtvlTotalProduto.Text) - CDec(txtvlDesconto.Text) + CDec(txtvlIPI.Text) +
            CDec(txtvlFrete.Text) + CDec(txtvlDespesa.Text)

        ' As with the product total, a difference up to glbvlArredondamentoNota is accepted. The
        ' rounding field itself is not part of the formula.
        If Format6(locDiferenca, "0.00") <> CDec(txtvlTotalNota.Text) Then
            If Abs6(CDec(txtvlTotalNota.Text) - Format6(locDiferenca, "0.00")) > glbvlArredondamentoNota Then
                supSMsgBox("Valor total da nota não confere.", vbExclamation)
                tabAbas.Tab = 2
                supVoltaCampo(txtvlTotalNota)
                Exit Sub
            End If
        End If

        locDiferenca = 0

        ' The discount base is the price × quantity of only the items marked for discount.
        For locIndice = 1 To UBound6(locMaterial)
            If locMaterial(locIndice).inDesconto.Value = "S" Then
                locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
            End If
        Next

        ' The comparison is exact, with no rounding tolerance. With items of 50.00 and 30.00 where
        ' only the first is marked, the base must be 50.00.
        If Format6(locDiferenca, "0.00") <> CDec(txtvlBaseDesconto.Text) Then
            supSMsgBox("Valor da base do desconto não confere com o calculado.", vbExclamation)
            tabAbas.Tab = 2
            supVoltaCampo(txtvlBaseDesconto)
            Exit Sub
        End If

        locDiferenca = 0

        ' The IPI base is the price × quantity of items whose perIPI parses to a nonzero value,
        ' again compared exactly.
        For locIndice = 1 To UBound6(locMaterial)
            If TryParseDecimal(locMaterial(locIndice).perIPI, 0) <> 0 Then
                locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
            End If
        Next

        If Format6(locDiferenca, "0.00") <> CDec(txtvlBaseIPI.Text) Then
            tabAbas.Tab = 2
            supSMsgBox("Valor da base do IPI não confere com o calculado.", vbExclamation)
            supVoltaCampo(txtvlBaseIPI)
            Exit Sub
        End If

        Dim _retValidacao As Boolean

        ' The service validates the note against its orders and items. locIndice is read
        ' afterwards to choose the item shown, so on failure the call is expected to leave there
        ' the index of the offending item.
        _retValidacao = clsNotaCompraService.ValidarGravacao(
                                                 Nothing,
                                                 glfCodigoUnidadeGestora,
                                                 mskcdFornecedor.Text,
                                                 msknrNota.Text,
                                                 txtnrSerie.Text,
                                                 enuTpInstrumentoContratual.Material,
                                                 locPedido,
                                                 clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota),
                                                 locMaterial,
                                                 sbbButtonBar.Buttons("Exclui").Enabled,
                                                 locIndice)

        ' The failing item is loaded into the item editor fields, including the discount checkbox,
        ' and focus moves to its material code so the user can correct it.
        If _retValidacao = False Then
            mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
            mskcdMaterial.Description = locMaterial(locIndice).nmMaterial
            txtsgUnidade.Text = locMaterial(locIndice).NmUnidade
            txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
            txtvlPrecoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
            txtPerIPI.Text = locMaterial(locIndice).perIPI

            chkinDesconto.Value = If(locMaterial(locIndice).inDesconto.Value = "S", SUValueCheckBoxEnum.SUChecked, SUValueCheckBoxEnum.SUUnChecked)
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

            supVoltaCampo(mskcdMaterial)
            Exit Sub
        End If

        ' Only when the system version is below 5110200, and only for a new note under the PP
        ' integration, must the integration parameter row exist with all five codes nonzero.
        If clsVersaoSistema.Sistema < 5110200 Then
            If glbInIntegradoPP And sbbButtonBar.Buttons("Exclui").Enabled = False Then
                glbSQL = "SELECT * FROM IntegraParametrosPPCM"

                If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC, enLockTypeRecordset.enLockSomenteLeitura, glbPlataforma) Then Exit Sub

                If glbSnapShot.EOF Then
                    supSMsgBox(String.Format("Erro de Leitura dos parâmetros de integração com o {0}.", "GOVBR PP"), vbExclamation)
                    glbSnapShot.Close()
                    Exit Sub
                Else
                    ' These codes are read into locals only to test them for zero. The snapshot is
                    ' closed before any message is shown.
                    Dim cdNaturezaAq As Short = glbSnapShot("cdNaturezaAq").Value
                    Dim cdConvenio As Short = glbSnapShot("cdConvenio").Value
                    Dim cdLocalizacao As Integer = glbSnapShot("cdLocalizacao").Value
                    Dim cdSituacao As Integer = glbSnapShot("cdSituacao").Value
                    Dim cdEstadoConser As Short = glbSnapShot("cdEstadoConser").Value

                    glbSnapShot.Close()

                    If cdNaturezaAq = 0 Or cdConvenio = 0 Or cdLocalizacao = 0 Or cdSituacao = 0 Or cdEstadoConser = 0 Then
                        supSMsgBox(String.Format("Os dados da integração com o sistema {0} estão zerados. ", "GOVBR PP") & vbCr &
                                   String.Format("Verifique no sistema {0}/Suporte/Parâmetros gerais.", "GOVBR PP") & vbCr & vbCr &
                                   "Inclusão não permitida.", vbExclamation)
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' A final pass over every item before writing. Each material must pass
        ' funVerificaMaterial, and the quantity spread over its commitments in locEmpenhoMaterial
        ' must not exceed the item quantity. For example, 12 units across commitments against an
        ' item of 10 blocks the save.
        For locIndice = 1 To UBound6(locMaterial)
            If funVerificaMaterial(locMaterial(locIndice).cdMaterial) = False Then
                Exit Sub
            End If

            If modLIBEMP.funEmpRetornaQtdeMaterial(locMaterial(locIndice).cdMaterial, locEmpenhoMaterial) > CDec(locMaterial(locIndice).qtdeMaterial) Then
                supSMsgBox("Quantidade informada nos empenhos do Produto " & locMaterial(locIndice).nmMaterial & vbCr &
                     " é maior que do Total do Produto.", vbExclamation)
                ' Selecting the item's grid row and firing its button handler opens the commitment
                ' distribution, so the user can correct it.
                trgMaterial.RowIndex = locIndice
                trgMaterial_ButtonClick()
                Exit Sub
            End If
        Next

        ' The shared recordsets may still be open from earlier work or may not be open at all.
        ' Resume Next lets each Close fail silently, so every one is attempted.
        On Error Resume Next

        glbSnapShot.Close()
        snpMovimento.Close()
        snpItemPedido.Close()
        snpItemEntregue.Close()
        SnpRequisicao.Close()
        snpItemNota.Close()

        VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbHourglass

        ' The authorization check for the Grava action runs after the hourglass is shown and
        ' before the transaction starts.
        If supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") = False Then Exit Sub

        ' From here on, errors go to Err_Grava, which rolls back an open transaction before
        ' classifying the error.
        On Error GoTo Err_Grava

' Err_Grava resumes here after a deadlock. Everything from this label on must therefore be
' repeatable from scratch: a new transaction, a new lock, and all deletes and rewrites run again.
Inicio_Transacao:
        supBeginTrans()

        ' Locking CTRLMULTIUSUARIO inside the transaction serializes concurrent saves, so steps
        ' like the MAX-based numbering below do not collide.
        If supBloqueiaTabela(glbDataBaseODBC, "CTRLMULTIUSUARIO", glbPlataforma) = False Then
            supRollback()
            Exit Sub
        End If

        ' Materials removed from the grid while editing are undone one by one. The note's
        ' cdOperacao 12 row is read to learn how much was bought. Each linked requisition row has
        ' that amount taken back. Then the cdOperacao 12 row is deleted.
        If UBound6(locMaterialDeletado) > 0 Then
            For locIndice = 1 To UBound6(locMaterialDeletado)
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                glbSQL = glbSQL & " AND cdOperacao = 12 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)

                ' snpMovimento must be read before the delete at the end of this loop, because its
                ' qtdeComprada feeds the requisition correction.
                If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC, enLockTypeRecordset.enLockSomenteLeitura, glbPlataforma, snpMovimento) Then
                    supRollback()
                    GoTo Fim
                End If

                For Each ItemP As clsPedido In locPedido
                    ' Only order lines for the same material that carry a requisition number
                    ' affect requisition rows.
                    If CInt(locMaterialDeletado(locIndice).cdMaterial) = ItemP.cdMaterial And Not String.IsNullOrWhiteSpace(ItemP.nrRequisicao) Then
                        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                        glbSQL = glbSQL & " AND cdOperacao = 10 "

                        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(ItemP.nrRequisicao) & """"
                        glbSQL = glbSQL & " AND cdMaterial = " & ItemP.cdMaterial

                        If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                              enLockTypeRecordset.enLockSomenteLeitura, glbPlataforma, SnpRequisicao) Then
                            supRollback()
                            GoTo Fim
                        End If

                        ' A missing requisition aborts the whole save, and the form is cleared at
                        ' Fim.
                        If SnpRequisicao.EOF Then
                            supRollback()
                            supSMsgBox("Requisição não localizada.", vbExclamation)
                            SnpRequisicao.Close()

                            GoTo Fim
                        End If

                        glbSQL = "UPDATE Movimento SET "

                        ' qtdeFornecida and qtdeSaida both become the current supplied quantity
                        ' minus what this note bought. For example, 8.00 supplied and 3.00 bought
                        ' from the removed line leaves 5.00. A Null qtdeComprada subtracts 0.
                        glbSQL = glbSQL & "qtdeFornecida = " & supConverteNumeroFormatoAmericano(Format6(SnpRequisicao("qtdeFornecida").Value - If(modRotinas.IsNull(snpMovimento("qtdeComprada")), 0, snpMovimento("qtdeComprada").Value), "0.00"))

                        glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(Format6(SnpRequisicao("qtdeFornecida").Value - If(modRotinas.IsNull(snpMovimento("qtdeComprada")), 0, snpMovimento("qtdeComprada").Value), "0.00"))
                        glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
                        glbSQL = glbSQL & " AND cdOperacao = 10 "

                        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(ItemP.nrRequisicao) & """"
                        glbSQL = glbSQL & " AND cdMaterial = " & ItemP.cdMaterial


                        ' Action statements also go through supCreateRecordset, with the write
                        ' lock type. A False return means the statement failed.
                        If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                              enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                            supRollback()
                            GoTo Fim
                        End If

                        SnpRequisicao.Close()
                    End If
                Next

                snpMovimento.Close()

                ' Deleting the cdOperacao 12 row only after the requisition has been adjusted
                ' keeps the two changes consistent within the same transaction.
                glbSQL = "DELETE FROM Movimento WHERE cdAlmoxarifado = 0"
                glbSQL = glbSQL & " AND cdOperacao = 12 "
                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterialDeletado(locIndice).cdMaterial)

                If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase,
                glbDataBaseODBC, enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If
            Next
        End If


        ' An enabled Exclui button means the note already exists, so the header is updated in
        ' place. Otherwise a new NotaFiscal row is inserted. inAplicacao is always "B" and perICMS
        ' is always 0.
        If sbbButtonBar.Buttons("Exclui").Enabled Then
            glbSQL = "UPDATE NotaFiscal SET "
            ' Dates are taken from the masked text, reformatted as mm/dd/yyyy and wrapped in #
            ' delimiters. Numbers pass through supConverteNumeroFormatoAmericano before being
            ' embedded.
            glbSQL = glbSQL & "dtEmissao = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & ", inAplicacao = """ & supDuplicaAspas("B") & """"

            glbSQL = glbSQL & ", vlTotalProduto = " & supConverteNumeroFormatoAmericano(Format6(txtvlTotalProduto.Text, "0.00"))
            glbSQL = glbSQL & ", vlDesconto = " & supConverteNumeroFormatoAmericano(Format6(txtvlDesconto.Text, "0.00"))

            glbSQL = glbSQL & ", vlIPI = " & supConverteNumeroFormatoAmericano(Format6(txtvlIPI.Text, "0.00"))

            glbSQL = glbSQL & ", vlFrete = " & supConverteNumeroFormatoAmericano(Format6(txtvlFrete.Text, "0.00"))
            glbSQL = glbSQL & ", vlDespesa = " & supConverteNumeroFormatoAmericano(Format6(txtvlDespesa.Text, "0.00"))
            glbSQL = glbSQL & ", perICMS = " & supConverteNumeroFormatoAmericano(0)
            glbSQL = glbSQL & ", dtMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"

            glbSQL = glbSQL & ", vlTotalNota = " & supConverteNumeroFormatoAmericano(Format6(txtvlTotalNota.Text, "0.00"))
            glbSQL = glbSQL & ", vlBaseDesconto = " & supConverteNumeroFormatoAmericano(Format6(txtvlBaseDesconto.Text, "0.00"))
            glbSQL = glbSQL & ", vlBaseIPI = " & supConverteNumeroFormatoAmericano(Format6(txtvlBaseIPI.Text, "0.00"))

            glbSQL = glbSQL & ", vlArredondamentoNota = " & supConverteNumeroFormatoAmericano(Format6(txtVlArredondamentoNota.Text, "0.00"))

            ' An empty CFOP is written as SQL Null, not as 0 or an empty string.
            glbSQL = glbSQL & ", cdCFOP = " & If(String.IsNullOrEmpty(mskcdCFOP.Text), "Null", mskcdCFOP.Text)

            glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
            ' The update finds the header by almoxarifado 0, note number, series (a single space
            ' when empty) and supplier.
            glbSQL = glbSQL & " AND NrNota = """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
        Else
            ' The insert also sets FK_NFE from glfPkNFe and FK_NFSE to 0. The update branch leaves
            ' both untouched.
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

            glbSQL = glbSQL & "cdCFOP, "

            glbSQL = glbSQL & "FK_NFE, "
            glbSQL = glbSQL & "FK_NFSE "

            glbSQL = glbSQL & ") "
            glbSQL = glbSQL & "VALUES ("

            glbSQL = glbSQL & 0
            glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & ", """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & ", " & mskcdFornecedor.Text
            glbSQL = glbSQL & ", #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & ", """ & supDuplicaAspas("B") & """"

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlTotalProduto.Text, "0.00"))

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlDesconto.Text, "0.00"))

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlIPI.Text, "0.00"))

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlFrete.Text, "0.00"))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlDespesa.Text, "0.00"))

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(0)

            glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlTotalNota.Text, "0.00"))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlBaseDesconto.Text, "0.00"))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtvlBaseIPI.Text, "0.00"))

            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(txtVlArredondamentoNota.Text, "0.00"))

            glbSQL = glbSQL & ", " & If(String.IsNullOrEmpty(mskcdCFOP.Text), "Null", mskcdCFOP.Text)

            ' glfPkNFe links the note to its NFE record; a value of 0 or less means there is none.
            glbSQL = glbSQL & ", " & glfPkNFe

            glbSQL = glbSQL & "," & "0"
            glbSQL = glbSQL & ")"

        End If

        If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase,
                          glbDataBaseODBC, enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
            supRollback()
            GoTo Fim
        End If

        ' When the note came from an NFE record, that record's situation is set to 7, the
        ' processing user is recorded, and its critique rows are deleted. All of this happens
        ' inside the same transaction.
        If glfPkNFe > 0 Then
            glbSQL = "UPDATE NFE SET FK_NFE_NFSE_SITUACAO = " & 7

            glbSQL = glbSQL & ", CD_USUARIO_PROCESSAMENTO = " & glbCdUsuario
            ' The processing date and time come from the database server via GETDATE, using styles
            ' 110 (mm-dd-yyyy) and 108 (hh:mm:ss), not from the client clock.
            glbSQL = glbSQL & ", DT_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(10),GETDATE(),110)) "
            glbSQL = glbSQL & ", HR_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(8),GETDATE(),108)) "

            glbSQL = glbSQL & " WHERE PKID = " & glfPkNFe

            If Not supCreateRecordset(glbSQL, 512, glbDatabase,
                              glbDataBaseODBC, enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                supRollback()
                GoTo Fim
            End If

            ' Removes every critique row tied to this NFE, since the note is now processed.
            glbSQL = "Delete from NFe_Critica Where NFe_Critica.FK_NFe = " & glfPkNFe

            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase,
                                  glbDataBaseODBC, enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                supRollback()
                Exit Sub
            End If
        End If


        ' When editing, the note's commitment links are deleted first. They are rewritten from
        ' locEmpenhoMaterial after the item loop.
        If sbbButtonBar.Buttons("Exclui").Enabled Then

            If funEmpDelTabelaItemNotaEmpenho("0", mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text) = False Then
                supRollback()
                GoTo Fim
            End If
        End If

        ' When editing, all ItemNota rows of the note are deleted. The item loop inserts one fresh
        ' row per material in locMaterial.
        If sbbButtonBar.Buttons("Exclui").Enabled Then
            glbSQL = "DELETE FROM ItemNota WHERE cdAlmoxarifado = 0"

            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND nrNota = '" & funDuplicaAspasSimples(msknrNota.Text) & "'"
            glbSQL = glbSQL & " AND nrSerie = '" & funDuplicaAspasSimples(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & "'"

            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC, enLockTypeRecordset.enLockEscrita,
                                  glbPlataforma) Then

                supRollback()

                GoTo Fim

            End If

        End If

        ' Clears this note's ITEMCM rows with cdItem = 0 in the PP database before the item loop
        ' recreates them. Rows with a nonzero cdItem would already have blocked the save earlier.
        If glbInIntegradoPP Then
            glbSQL = "DELETE FROM ITEMCM "
            glbSQL = glbSQL & " WHERE cdFornecedor = " & mskcdFornecedor.Text
            glbSQL = glbSQL & " AND nrNotaFiscal = '" & funDuplicaAspasSimples(msknrNota.Text) & "'"
            glbSQL = glbSQL & " AND nrSerie = '" & funDuplicaAspasSimples(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & "'"
            glbSQL = glbSQL & " AND cdItem = 0"

            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDataBasePP, glbDataBaseODBCPP,
                                  enLockTypeRecordset.enLockEscrita, glbPlataformaPP) Then

                supRollback()

                GoTo Fim
            End If

        End If

        Dim snpPermissao As DAORecordset
        Dim snpProduto As DAORecordset

        ' Main loop: for each material, it updates movement dates, calls the note service,
        ' re-balances requisitions, writes ItemNota and Movimento, logs the change, updates the
        ' product and supplier links, and, under PP, writes ITEMCM rows.
        For locIndice = 1 To UBound6(locMaterial)
            ' A failure here rolls back and exits without going through Fim, so the form keeps the
            ' user's entries.
            If Not funRegravaDtMovimento(0, locMaterial(locIndice).cdMaterial, mskdtMovimento.Text, Form.Name) Then
                supRollback()
                Exit Sub
            End If

            ' The note service records this material against the orders. A False return rolls back
            ' and exits, again keeping the form.
            If clsNotaCompraService.Gravar(
                    Nothing,
                    mskcdFornecedor.Text,
                    msknrNota.Text,
                    txtnrSerie.Text,
                    locMaterial(locIndice).cdMaterial,
                    mskdtEmissao.Text,
                    locPedido,
                    sbbButtonBar.Buttons("Exclui").Enabled,
                    clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota)) = False Then
                supRollback()
                Exit Sub
            End If


            ' When editing, each order line's earlier delivery is subtracted from the requisition
            ' before the current delivery is added back in the loop after the audit log. An
            ' unchanged delivery therefore nets to zero.
            If locPedido.Count > 0 Then
                If sbbButtonBar.Buttons("Exclui").Enabled = True Then
                    For Each ItemP As clsPedido In locPedido

                        glbSQL = "SELECT * FROM ItemEntregue WHERE cdAlmoxarifado = 0"

                        glbSQL = glbSQL & " AND nrPedido = '" & funDuplicaAspasSimples(ItemP.nrPedido) & "'"
                        glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                        glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
                        glbSQL = glbSQL & " AND nrNota = '" & funDuplicaAspasSimples(msknrNota.Text) & "'"
                        glbSQL = glbSQL & " AND nrSerie = '" & funDuplicaAspasSimples(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & "'"
                        glbSQL = glbSQL & " AND nrRequisicao = '" & funDuplicaAspasSimples(ItemP.nrRequisicao) & "'"

                        If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC, enLockTypeRecordset.enLockSomenteLeitura,
                                          glbPlataforma, snpItemEntregue) Then
                            supRollback()

                            GoTo Fim

                        End If

                        ' One correction is made per ItemEntregue row found for this order,
                        ' material, note and requisition.
                        Do Until snpItemEntregue.EOF

                            If Trim(ItemP.nrRequisicao) <> "" And ItemP.cdMaterial = CInt(locMaterial(locIndice).cdMaterial) Then

                                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                                glbSQL = glbSQL & " AND cdOperacao = 10 "

                                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(ItemP.nrRequisicao) & """"
                                glbSQL = glbSQL & " AND cdMaterial = " & ItemP.cdMaterial

                                If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC, enLockTypeRecordset.enLockSomenteLeitura,
                                                          glbPlataforma, SnpRequisicao) Then
                                    supRollback()
                                    GoTo Fim
                                End If

                                If SnpRequisicao.EOF Then
                                    supRollback()
                                    supSMsgBox("Requisição não localizada.", vbExclamation)
                                    SnpRequisicao.Close()

                                    GoTo Fim
                                End If

                                glbSQL = "UPDATE Movimento SET "
                                ' For example, a requisition showing 10.00 supplied with 4.00
                                ' previously received drops to 6.00 here. Re-adding an unchanged
                                ' 4.00 later returns it to 10.00.
                                glbSQL = glbSQL & "qtdeFornecida = " & supConverteNumeroFormatoAmericano(SnpRequisicao("qtdeFornecida").Value - snpItemEntregue("qtdeRecebida").Value)
                                glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(SnpRequisicao("qtdeFornecida").Value - snpItemEntregue("qtdeRecebida").Value)

                                glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
                                glbSQL = glbSQL & " AND cdOperacao = 10 "

                                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(ItemP.nrRequisicao) & """"
                                glbSQL = glbSQL & " AND cdMaterial = " & ItemP.cdMaterial

                                If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                    enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                                    supRollback()
                                    GoTo Fim
                                End If

                                SnpRequisicao.Close()
                            End If

                            snpItemEntregue.MoveNext()
                        Loop

                        snpItemEntregue.Close()

                    Next

                End If
            End If

            ' One ItemNota row per material, carrying its quantity, unit price, IPI rate and both
            ' incidence flags.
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
            ' inIncideIPI is True exactly when perIPI parses to a nonzero value, the same test
            ' used for the IPI base. An empty perIPI is written as rate 0.
            glbSQL = glbSQL & ", " & If(TryParseDecimal(locMaterial(locIndice).perIPI, 0) = 0, False, True)
            glbSQL = glbSQL & ", " & If(locMaterial(locIndice).inDesconto.Value = "S", True, False)
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(If(locMaterial(locIndice).perIPI = "", 0, locMaterial(locIndice).perIPI))
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locMaterial(locIndice).qtdeMaterial)
            glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(locMaterial(locIndice).vlPrecoUnitario)

            glbSQL = glbSQL & ")"

            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase,
                                   glbDataBaseODBC, enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                supRollback()
                GoTo Fim
            End If

            ' The existing cdOperacao 12 row for this note, material and supplier decides between
            ' the insert and update branches below.
            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
            glbSQL = glbSQL & " AND cdOperacao = 12 "
            glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
            glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
            glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

            glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text

            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase,
                                  glbDataBaseODBC, enLockTypeRecordset.enLockSomenteLeitura, glbPlataforma, snpMovimento) Then
                supRollback()
                GoTo Fim
            End If

            ' The per-item shares are reset each iteration, so a charge that is zero for this note
            ' leaves its share at 0.
            locCustoMedio = 0
            locvlDesconto = 0
            locvlIPI = 0
            locvlFrete = 0
            locvlDespesa = 0
            locCustoItem = 0

            ' The discount is spread per unit in proportion to unit price over the discount base.
            ' For example, a unit price of 20.00, a base of 200.00 and a discount of 10.00 give
            ' 1.00 per unit.
            If txtvlDesconto.Text > 0 Then
                locvlDesconto = CDec(locMaterial(locIndice).vlPrecoUnitario) / txtvlBaseDesconto.Text * txtvlDesconto.Text
            End If

            ' The IPI share uses the IPI base the same way. For example, 20.00 / 200.00 × 12.00 =
            ' 1.20.
            If txtvlIPI.Text > 0 Then
                locvlIPI = CDec(locMaterial(locIndice).vlPrecoUnitario) / txtvlBaseIPI.Text * txtvlIPI.Text
            End If

            ' Freight and other expenses are spread over the whole product total. For example,
            ' with a total of 400.00, freight of 10.00 gives 20.00 / 400.00 × 10.00 = 0.50.
            If txtvlFrete.Text > 0 Then
                locvlFrete = CDec(locMaterial(locIndice).vlPrecoUnitario) / txtvlTotalProduto.Text * txtvlFrete.Text
            End If

            If txtvlDespesa.Text > 0 Then
                locvlDespesa = CDec(locMaterial(locIndice).vlPrecoUnitario) / txtvlTotalProduto.Text * txtvlDespesa.Text
            End If

            ' An item not marked for discount takes no discount share, even though one was
            ' computed above.
            If locMaterial(locIndice).inDesconto.Value <> "S" Then
                locvlDesconto = 0
            End If

            ' An empty or non-numeric perIPI counts as 0, so such items also take no IPI
            ' share.
            If TryParseDecimal(locMaterial(locIndice).perIPI, 0) = 0 Then
                locvlIPI = 0
            End If

            ' The per-unit cost adds the shares to the unit price. Continuing the examples, with
            ' expenses of 6.00 giving 0.30: 20.00 − 1.00 + 1.20 + 0.50 + 0.30 = 21.00.
            locCustoItem = CDec(locMaterial(locIndice).vlPrecoUnitario) - locvlDesconto + locvlIPI + locvlFrete + locvlDespesa

            ' A zero or negative unit cost rolls back and exits, keeping the form so the values
            ' can be corrected.
            If locCustoItem <= 0 Then
                supRollback()
                supSMsgBox("O Custo do material " & locMaterial(locIndice).cdMaterial & " não pode ser zero.", vbExclamation)
                VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
                Exit Sub
            End If

            ' vlCustoMedio is written as the plain unit price. The allocated cost goes separately
            ' into vlCustoItem.
            locCustoMedio = CDec(locMaterial(locIndice).vlPrecoUnitario)

            ' No existing row means a new movement, with a launch number from
            ' funProcuraProximoLancamento.
            If snpMovimento.EOF Then

                locnrLancamento = funProcuraProximoLancamento()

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

                ' Values follow the column list in order. The item quantity fills both
                ' qtdeComprada and qtdeEntrada. Supplied, requisitioned, balance and exit
                ' quantities are 0, and requisition and receipt numbers are a single space.
                glbSQL = glbSQL & 0
                glbSQL = glbSQL & ", " & 12
                glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & ", " & mskcdFornecedor.Text
                glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
                glbSQL = glbSQL & ", " & locnrLancamento
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locCustoMedio, "0.0000"))
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(locCustoItem, "0.0000"))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), "0.00"))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.0000"))
                glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"

                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"

                glbSQL = glbSQL & ", """ & supDuplicaAspas(" ") & """"

                glbSQL = glbSQL & ", #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & "#"
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & If(locMaterial(locIndice).inDesconto.Value = "S", True, False)
                glbSQL = glbSQL & ", " & False
                glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), "0.00"))
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0
                glbSQL = glbSQL & ", " & 0

                glbSQL = glbSQL & ")"

            Else

                ' An existing row keeps its launch number, which is reused for the log and the
                ' product's last-purchase reference.
                locnrLancamento = snpMovimento("nrLancamento").Value
                glbSQL = "UPDATE Movimento SET "
                glbSQL = glbSQL & "vlCustoMedio = " & supConverteNumeroFormatoAmericano(Format6(locCustoMedio, "0.0000"))
                glbSQL = glbSQL & ", vlCustoItem = " & supConverteNumeroFormatoAmericano(Format6(locCustoItem, "0.0000"))
                glbSQL = glbSQL & ", vlFornecido = " & 0
                glbSQL = glbSQL & ", cdMotivo = " & 0
                glbSQL = glbSQL & ", qtdeRequisitada = " & 0
                glbSQL = glbSQL & ", qtdeFornecida = " & 0
                glbSQL = glbSQL & ", qtdeDevolvida = " & 0
                glbSQL = glbSQL & ", qtdeTransferida = " & 0
                glbSQL = glbSQL & ", qtdeComprada = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), "0.00"))
                glbSQL = glbSQL & ", sldQuantidade = " & 0
                glbSQL = glbSQL & ", sldValor = " & 0
                glbSQL = glbSQL & ", vlPrecoUnitario = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.0000"))
                glbSQL = glbSQL & ", nrNota = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & ", nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                glbSQL = glbSQL & ", nrRequisicao = """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", nrRecibo = """ & supDuplicaAspas(" ") & """"
                glbSQL = glbSQL & ", dtEmissao = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & "#"
                glbSQL = glbSQL & ", cdOrgaoReduzido = " & 0
                glbSQL = glbSQL & ", cdAlmoxarifadoOrigem = " & 0
                glbSQL = glbSQL & ", cdAlmoxarifadoDestino = " & 0
                glbSQL = glbSQL & ", inIncideDesconto = " & If(locMaterial(locIndice).inDesconto.Value = "S", True, False)
                glbSQL = glbSQL & ", inAplicacaoImediata = " & False
                glbSQL = glbSQL & ", qtdeEntrada = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).qtdeMaterial), "0.00"))
                glbSQL = glbSQL & ", qtdeSaida = " & 0

                glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
                glbSQL = glbSQL & " AND cdOperacao = 12 "

                glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                glbSQL = glbSQL & " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text

            End If

            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC, enLockTypeRecordset.enLockEscrita,
                                    glbPlataforma) Then
                supRollback()
                GoTo Fim
            End If

            ' Each material's change is logged as ALT or INC with material, quantity, date, launch
            ' and document number. A logging failure undoes the whole save.
            If supLogAtualizacao(mdiPrincipal.mnuRecepcaoBens, "" &
            If(sbbButtonBar.Buttons("Exclui").Enabled, "ALT ", "INC ") &
            "MOVIMENTO N.F. BENS PATRIMONIAIS" &
            "-cdMaterial:" & CInt(locMaterial(locIndice).cdMaterial) &
            ";QtdeOperacao:" & CDec(locMaterial(locIndice).qtdeMaterial) &
            ";dtMovimento:" & mskdtMovimento.FormattedText &
            ";nrLancamento:" & locnrLancamento &
            ";nrDocumento:" & msknrNota.Text) = False Then
                supRollback()
                GoTo Fim
            End If

            ' Adds each order line's delivered quantity for this material to its requisition's
            ' supplied and exit quantities, the counterpart of the subtractions made earlier.
            For Each ItemP As clsPedido In locPedido
                If ItemP.cdMaterial = CInt(locMaterial(locIndice).cdMaterial) Then
                    If Not String.IsNullOrWhiteSpace(ItemP.nrRequisicao) Then
                        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                        glbSQL = glbSQL & " AND cdOperacao = 10 "
                        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(ItemP.nrRequisicao) & """"
                        glbSQL = glbSQL & " AND cdMaterial = " & ItemP.cdMaterial

                        If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                            enLockTypeRecordset.enLockSomenteLeitura, glbPlataforma, SnpRequisicao) Then
                            supRollback()
                            GoTo Fim
                        End If

                        If SnpRequisicao.EOF Then
                            supRollback()
                            supSMsgBox("Requisição não localizada.", vbExclamation)
                            SnpRequisicao.Close()

                            GoTo Fim
                        End If

                        glbSQL = "UPDATE Movimento SET "
                        ' For example, 6.00 already supplied plus 4.00 delivered on this note sets
                        ' both qtdeFornecida and qtdeSaida to 10.00.
                        glbSQL = glbSQL & " qtdeFornecida = " & supConverteNumeroFormatoAmericano(SnpRequisicao("qtdeFornecida").Value + Format6(ItemP.qtdeEntregue, "0.00"))
                        glbSQL = glbSQL & ", qtdeSaida = " & supConverteNumeroFormatoAmericano(SnpRequisicao("qtdeFornecida").Value + Format6(ItemP.qtdeEntregue, "0.00"))
                        glbSQL = glbSQL & " WHERE cdAlmoxarifado = 0"
                        glbSQL = glbSQL & " AND cdOperacao = 10 "
                        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(ItemP.nrRequisicao) & """"
                        glbSQL = glbSQL & " AND cdMaterial = " & ItemP.cdMaterial

                        If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                        enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                            supRollback()
                            GoTo Fim
                        End If

                        SnpRequisicao.Close()
                    End If
                End If
            Next

            ' When locIncluiMaterialFornecedor is set, a missing supplier-material link is
            ' created. An existing link is left as it is.
            If locIncluiMaterialFornecedor Then
                glbSQL = "SELECT cdFornecedor FROM MaterialFornecedor "
                glbSQL = glbSQL & " WHERE cdFornecedor = " & mskcdFornecedor.Text
                glbSQL = glbSQL & "   AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)

                If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                         enLockTypeRecordset.enLockSomenteLeitura, glbPlataforma, snpPermissao) Then
                    supRollback()
                    GoTo Fim
                End If

                If snpPermissao.EOF Then
                    glbSQL = "INSERT INTO MaterialFornecedor ("
                    glbSQL = glbSQL & "cdFornecedor, "
                    glbSQL = glbSQL & "cdMaterial) "
                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & mskcdFornecedor.Text
                    glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL = glbSQL & ")"

                    If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                          enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                        supRollback()
                        GoTo Fim
                    End If
                End If

                snpPermissao.Close()

            End If


            ' The material must exist in Produto. A missing row is treated as a read error and
            ' aborts the save.
            glbSQL = "SELECT cdMaterial FROM Produto WHERE cdMaterial = " & locMaterial(locIndice).cdMaterial

            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                  enLockTypeRecordset.enLockSomenteLeitura, glbPlataforma, snpProduto) Then
                supRollback()
                GoTo Fim
            End If

            If snpProduto.EOF Then
                supRollback()
                supSMsgBox("Erro de Leitura da tabela Produto.", vbCritical)

                GoTo Fim
            End If

            snpProduto.Close()

            ' Records the movement date, emission date, launch number and two-decimal unit price
            ' as the product's latest purchase data.
            glbSQL = "UPDATE Produto SET "
            glbSQL = glbSQL & "dtUltimoMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"

            glbSQL = glbSQL & ", dtUltimaCompra = #" & Format6(mskdtEmissao.FormattedText, "mm/dd/yyyy") & "#"
            glbSQL = glbSQL & ", nrLancamentoUltimaCompra = " & locnrLancamento

            glbSQL = glbSQL & ", vlUltimaCompra = " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.00"))
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdMaterial = " & locMaterial(locIndice).cdMaterial


            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                  enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                supRollback()
                GoTo Fim
            End If

            ' snpMovimento is closed here so the next iteration can reopen it for the next
            ' material.
            snpMovimento.Close()

            'GRAVA LANCAMENTO NO SISTEMA DE PROGRAMA DE PATRIMÔNIO
            If glbInIntegradoPP Then
                Dim qtdeItens As Int16 : Dim cdItens As Integer : Dim locContador As Double
                qtdeItens = locMaterial(locIndice).qtdeMaterial

                ' One ITEMCM row is written per unit. The Double counter runs from 1 while it does
                ' not exceed the quantity, so a quantity of 3 gives three rows and 2.5 gives two.
                For locContador = 1 To locMaterial(locIndice).qtdeMaterial

                    ' The next chMovimento is MAX + 1, read again on every pass so each insert
                    ' sees the row written just before it.
                    glbSQL = "Select MAX(chMovimento) AS cdProximoItem FROM ITEMCM"
                    If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDataBasePP, glbDataBaseODBCPP,
                                                                          enLockTypeRecordset.enLockSomenteLeitura, glbPlataformaPP) Then
                        supRollback()
                        GoTo Fim
                    End If

                    ' An empty table or a Null maximum starts numbering at 1.
                    If glbSnapShot.EOF Then
                        cdItens = 1
                    Else
                        If modRotinas.IsNull(glbSnapShot("cdProximoItem")) = True Then
                            cdItens = 1
                        Else
                            cdItens = glbSnapShot("cdProximoItem").Value + 1
                        End If
                    End If
                    glbSnapShot.Close()


                    'Fim calcula o sequencial

                    glbSQL = "INSERT INTO ITEMCM ("
                    glbSQL = glbSQL & "chMovimento, "

                    glbSQL = glbSQL & "cdItemCM, "
                    glbSQL = glbSQL & "nrNotaFiscal, "
                    glbSQL = glbSQL & "nrSerie, "

                    glbSQL = glbSQL & "cdItem, "

                    glbSQL = glbSQL & "dtAquisicao, "
                    glbSQL = glbSQL & "vlAquisicao, "
                    glbSQL = glbSQL & "dsItem, "
                    glbSQL = glbSQL & "cdFornecedor,"

                    glbSQL = glbSQL & "CODIGO_UNIDADE_GESTORA)"
                    ' cdItem is written as 0, which marks rows owned by this routine. The
                    ' description comes from funProcuradsMaterial and the date from the movement
                    ' date.
                    glbSQL = glbSQL & " VALUES (" & cdItens
                    glbSQL = glbSQL & ", " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(msknrNota.Text) & """"
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"

                    glbSQL = glbSQL & ", " & 0

                    glbSQL = glbSQL & ", #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
                    glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Format6(CDec(locMaterial(locIndice).vlPrecoUnitario), "0.00"))
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(funProcuradsMaterial(locMaterial(locIndice).cdMaterial)) & """"
                    glbSQL = glbSQL & ", " & CInt(mskcdFornecedor.Text)
                    ' The management unit code is passed as a required text field.
                    glbSQL = glbSQL & ", " & fugAjustaCampoSQL(mskcdUnidadeGestora.Text, enuContainerDataType.tpTextoObrigatorio, False)
                    glbSQL = glbSQL & ")"
                    If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDataBasePP, glbDataBaseODBCPP,
                                                            enLockTypeRecordset.enLockEscrita, glbPlataformaPP) Then
                        supRollback()
                        GoTo Fim
                    End If

                Next
                'Controle versão DB
                glbSQL = "UPDATE IntegraParametrosPPCM SET nrVersao = nrVersao + 1"
                If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                                        enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                    supRollback()
                    GoTo Fim
                End If
                glbSQL = "UPDATE IntegraParametrosPPCM SET nrVersao = nrVersao + 1"
                If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDataBasePP, glbDataBaseODBCPP,
                                                        enLockTypeRecordset.enLockEscrita, glbPlataformaPP) Then
                    supRollback()
                    GoTo Fim
                End If
            End If
        Next


        ' Commitment links are written once for the whole note, after every item has been
        ' processed.
        If locEmpenhoMaterial.Count > 0 Then

            If funEmpIncTabelaItemNotaEmpenho(locEmpenhoMaterial, "0", mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text) = False Then
                supRollback()
                GoTo Fim
            End If

        End If


        ' For ES and RJ, the management unit is stored per note in NotaFiscalBens_UG_TCE, updated
        ' if a row exists and inserted otherwise.
        If glbPrefeitura.sgUF = "ES" Or glbPrefeitura.sgUF = "RJ" Then
            glbSQL = ""
            ' The existence check decides between the two statements. Both are built into glbSQL
            ' and run once below.
            If funExisteNotaFiscalBensUGTCE(0, mskcdFornecedor.Text, txtnrSerie.Text, msknrNota.Text) = True Then
                glbSQL = glbSQL & " UPDATE NotaFiscalBens_UG_TCE SET "
                glbSQL = glbSQL & "    cdUG = " & mskcdUnidadeGestora.Text
                glbSQL = glbSQL & " WHERE  "
                glbSQL = glbSQL & "        cdAlmoxarifado = 0 "
                glbSQL = glbSQL & "    AND cdFornecedor = " & fugAjustaCampoSQL(ByVal6(mskcdFornecedor.Text), enuContainerDataType.tpTextoObrigatorio, False)
                glbSQL = glbSQL & "    AND nrNota = " & fugAjustaCampoSQL(ByVal6(msknrNota.Text), enuContainerDataType.tpTextoNaoObrigatorio, False)
                glbSQL = glbSQL & "    AND nrSerie = " & fugAjustaCampoSQL(ByVal6(txtnrSerie.Text), enuContainerDataType.tpTextoNaoObrigatorio, False)
            Else
                glbSQL = glbSQL & " INSERT INTO NotaFiscalBens_UG_TCE  "
                glbSQL = glbSQL & "  (cdAlmoxarifado "
                glbSQL = glbSQL & "  ,cdFornecedor "
                glbSQL = glbSQL & "  ,nrNota "
                glbSQL = glbSQL & "  ,nrSerie "
                glbSQL = glbSQL & "  ,cdUG) "
                glbSQL = glbSQL & " VALUES "
                glbSQL = glbSQL & "  ( "
                glbSQL = glbSQL & "      0  "
                glbSQL = glbSQL & "     , " & fugAjustaCampoSQL(ByVal6(mskcdFornecedor.Text), enuContainerDataType.tpTextoObrigatorio, False)
                glbSQL = glbSQL & "     , " & fugAjustaCampoSQL(ByVal6(msknrNota.Text), enuContainerDataType.tpTextoNaoObrigatorio, False)
                glbSQL = glbSQL & "     , " & fugAjustaCampoSQL(ByVal6(txtnrSerie.Text), enuContainerDataType.tpTextoNaoObrigatorio, False)
                glbSQL = glbSQL & "     , " & fugAjustaCampoSQL(ByVal6(mskcdUnidadeGestora.Text), enuContainerDataType.tpTextoObrigatorio, False)
                glbSQL = glbSQL & "  ) "
            End If
            If Not supCreateRecordset(glbSQL, enAbreTabela.enAbreTabelaSomenteLeitura, glbDatabase, glbDataBaseODBC,
                                      enLockTypeRecordset.enLockEscrita, glbPlataforma) Then
                supRollback()
                GoTo Fim
            End If
        End If

        ' Commit happens only after every write succeeded. All the rollback paths above skip it.
        supCommitTrans()

        ' Printing is offered only when the inImprimeNotaCompra parameter is Sim. It runs after
        ' commit, so a print problem cannot undo the save.
        If Val(funLeParametro("inImprimeNotaCompra")) = enTipoParametro2.Sim Then

            If supFMsgBox("Deseja imprimir a Nota?", vbYesNo + vbQuestion, 0) = vbYes Then
                sbbButtonBar.Buttons("Imprime").Enabled = True
                supVoltaCampo(sbbButtonBar)
                sbbButtonBar_Imprime()
            End If

        End If

' Reached both after success and after most rollbacks. In either case the form is cleared for the
' next entry.
Fim:
        DoEvents6()
        supLimpaForm(Form)

        Exit Sub

' On deadlock, the whole transaction is run again from its start. On a foreign key error the form is
' cleared. Any other error falls through to the message below.
Err_Grava:
        ' An open transaction is rolled back and the pointer restored before the error is
        ' classified, so a deadlock retry starts clean.
        If glbInTransacao Then supRollback() : VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case enStsErro.DeadLock
                Resume Inicio_Transacao
            Case enStsErro.Foreign_Key
                supLimpaForm(Form)

                Exit Sub
        End Select

Err_sbbButtonBar_Grava:
        ' Reached by errors raised before the transaction and by any error the classifier does not
        ' handle.
        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Sub

    ''' <summary>
    ''' Doubles single quotes for queries built with single-quoted literals; the double-quoted ones
    ''' use supDuplicaAspas instead. Nothing becomes an empty string, and "12'A" becomes "12''A".
    ''' </summary>
    Private Shared Function funDuplicaAspasSimples(ByVal valor As String) As String
        Return If(valor, String.Empty).Replace("'", "''")
    End Function

End Class
