Imports SULibrary
Imports CM.Comum
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods

Partial Public Class clrEntregaMaterial
    Inherits SULibrary.SUControlador

    '========================================================================================
    '== Código executado quando a caixa Quantidade fornecida perde o foco.                 ==
    '=======================================================================================
    Public Sub txtqtdeFornecida_Leave()

        ' Both flags are read only when the supplied quantity is not zero and are tested as
        ' booleans, where nonzero means the material is controlled. When the quantity is zero they
        ' stay 0, so the focus test near the end of the method sees neither flag.
        Dim lincLocalFisico As Short, lincVencimento As Short

        Try

            ' Validation is skipped when focus is moving back to the material code, so the user
            ' can change the material without being blocked by a quantity that no longer fits it.
            If Not SULibrary.supValidaCampo(txtqtdeFornecida) Then Exit Sub
            If Form.ActiveControl6 Is mskcdMaterial Then Exit Sub

            '-------------------------------------------------------------------------
            '- Verifica existência do código do material                            -
            '-------------------------------------------------------------------------
            If Not ValidaCdMaterial() Then Exit Sub

            'Verifica se o campo numérico foi preenchido ou é zero     '
            If Not SULibrary.supNumericoPreenchido(txtqtdeFornecida, False) Then Exit Sub

            '====================================================================================
            '== Verifica se a quantidade fornecida é maior que a requisitada                   ==
            '====================================================================================
            If CDec(txtqtdeFornecida.Text) > CDec(txtqtdeEntregar.Text) Then
                ' The limit is the quantity still to deliver shown in txtqtdeEntregar. For
                ' example, 12 typed against 10 to deliver is refused and focus returns to this
                ' field.
                SULibrary.supSMsgBox("Quantidade fornecida não pode ser maior que a quantidade requisitada.", vbExclamation)
                SULibrary.supVoltaCampo(txtqtdeFornecida)
                Exit Sub
            End If

            ' This is the quantity already saved for the current grid row. It is added back to the
            ' stock balance so that a reversal edit is not blocked by stock it already holds.
            Dim locqtdeMaterialGravada As Decimal

            If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
                ' The row is taken from the grid's current RowIndex. Not applies only to
                ' glfIntegradoCP, so this branch runs when there is no CP integration and the
                ' Estorna button is enabled.
                locqtdeMaterialGravada = Val(locMaterial(trgMaterial.RowIndex).qtdeMaterialGravada)
            Else
                ' In every other mode nothing is added back, and the check uses the plain stock
                ' balance.
                locqtdeMaterialGravada = 0
            End If

            '====================================================================================
            '== Verifica se a quantidade entregue é maior que a quantidade em estoque          ==
            '====================================================================================
            If CDec(txtqtdeFornecida.Text) > (CDec(txtsldQuantidade.Text) + locqtdeMaterialGravada) Then
                ' For example, a balance of 5 plus 3 already saved allows up to 8. A supplied
                ' quantity of 9 is refused with this message.
                SULibrary.supSMsgBox("Não há saldo suficiente.", vbExclamation)
                SULibrary.supVoltaCampo(txtqtdeFornecida)
                Exit Sub
            End If

            ' Used only when a new memory row is appended, to read the requisitioned quantity. It
            ' is set to Nothing right after that read.
            Dim locMovimento As [AS].Comum.clsMovimento

            '====================================================================================
            '== Se a quantidade fornecida for diferente de zero                                ==
            '====================================================================================
            If CDec(txtqtdeFornecida.Text) <> 0 Then

                '====================================================================================
                '== Verifica se material controla local físico e vencimento                        ==
                '====================================================================================
                lincLocalFisico = [AS].Comum.modPROCURA.funProcurainLocalFisico(mskcdMaterial.Text)
                ' Both flags are read before any branch because the location step below also needs
                ' to know whether expiry is controlled.
                lincVencimento = [AS].Comum.modPROCURA.funProcurainVencimento(mskcdMaterial.Text)

                '===================================================================================
                '== Se material controla vencimento                                               ==
                '===================================================================================
                If lincVencimento Then

                    ' These snapshots let the method put back the expiry and lot-location arrays
                    ' if the expiry window returns False. Both arrays are changed before the
                    ' window opens.
                    Dim locMaterialVencimentoAnterior() As [AS].Comum.glbTabMaterial = VB6Support.CloneArray6(locMaterialVencimento)
                    Dim locLoteLocalAnterior() As [AS].Comum.glbTabMaterial = VB6Support.CloneArray6(locLoteLocal)

                    '====================================================================================
                    '== Recupera os vencimentos ja cadastrados na matriz global                        ==
                    '====================================================================================
                    If Not modCMVENLOC.funOperacaoMatrizLoteLocal(1, mskcdMaterial.Text, locLoteLocal) Then Exit Sub

                    '====================================================================================
                    '== Limpa array de vencimento do material                                           ==
                    '====================================================================================
                    ReDim [AS].Comum.modXLIB.glbLoteMaterial(0)

                    ' Each entry for this material is moved from locMaterialVencimento into
                    ' glbLoteMaterial, starting at index 1 because slot 0 is left empty by the
                    ' ReDim. The originals are blanked, and after the window the edited set is
                    ' appended again.
                    For locIndice = 1 To UBound6(locMaterialVencimento, 1)
                        If locMaterialVencimento(locIndice).cdMaterial = mskcdMaterial.Text Then
                            ' The array grows by one for each match. Two matching lots, for
                            ' example, leave glbLoteMaterial with an upper bound of 2 and slots 1
                            ' and 2 filled.
                            ReDim Preserve [AS].Comum.modXLIB.glbLoteMaterial(UBound6([AS].Comum.modXLIB.glbLoteMaterial, 1) + 1)

                            [AS].Comum.modXLIB.glbLoteMaterial(UBound6([AS].Comum.modXLIB.glbLoteMaterial, 1)).lote = locMaterialVencimento(locIndice).lote
                            [AS].Comum.modXLIB.glbLoteMaterial(UBound6([AS].Comum.modXLIB.glbLoteMaterial, 1)).dtValidade = locMaterialVencimento(locIndice).dtValidade
                            [AS].Comum.modXLIB.glbLoteMaterial(UBound6([AS].Comum.modXLIB.glbLoteMaterial, 1)).qtdeMaterial = locMaterialVencimento(locIndice).qtdeMaterial
                            [AS].Comum.modXLIB.glbLoteMaterial(UBound6([AS].Comum.modXLIB.glbLoteMaterial, 1)).sldMaterial = locMaterialVencimento(locIndice).sldMaterial

                            '====================================================================================
                            '== Apaga o controle de vencimento da matriz global (locMaterialVencimento)        ==
                            '====================================================================================
                            locMaterialVencimento(locIndice).cdMaterial = 0
                            ' Entries are blanked in place, not removed, so locMaterialVencimento
                            ' keeps its size and blanked entries have cdMaterial 0.
                            locMaterialVencimento(locIndice).lote = ""
                            locMaterialVencimento(locIndice).dtValidade = ""
                            locMaterialVencimento(locIndice).qtdeMaterial = ""
                            locMaterialVencimento(locIndice).sldMaterial = ""
                        End If
                    Next

                    '====================================================================================
                    '== Se for estorno, carrega o lote vinculado ao documento                          ==
                    '====================================================================================
                    If sbbButtonBar.Buttons("Estorna").Enabled And UBound6([AS].Comum.modXLIB.glbLoteMaterial, 1) = 0 Then
                        '====================================================================================
                        '== Descobre nrLancamento do documento                                             ==
                        '====================================================================================
                        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        ' This path runs only in reversal mode when no lots for this material were
                        ' held in memory. It finds the saved operation-1 movement for this
                        ' requisition, material and receipt. The requisition number is quoted with
                        ' doubled double quotes and the receipt with doubled single quotes.
                        glbSQL = glbSQL & " AND cdOperacao = 1 "
                        glbSQL = glbSQL & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"
                        glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                        glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

                        ' If the query cannot be opened, focus returns to the quantity and nothing
                        ' more is changed.
                        If Not SULibrary.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpTable, glbPlataforma, snpMovimento) Then
                            SULibrary.supVoltaCampo(txtqtdeFornecida)
                            Exit Sub
                        End If

                        If Not snpMovimento.EOF Then
                            ' locnrLancamento identifies the saved movement. It selects the lot
                            ' rows below and is also passed to funCarregaMovimentoLoteLocal.
                            locnrLancamento = snpMovimento("nrLancamento").Value

                            '====================================================================================
                            '== Carrega o lote do documento                                                    ==
                            '====================================================================================
                            glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                            glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                            glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento

                            If Not SULibrary.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpTable, glbPlataforma, snpMovimentoVencimento) Then
                                SULibrary.supVoltaCampo(txtqtdeFornecida)
                                Exit Sub
                            End If

                            If Not snpMovimentoVencimento.EOF Then
                                '====================================================================================
                                '== Limpa array de vencimento do material                                           ==
                                '====================================================================================
                                ReDim [AS].Comum.modXLIB.glbLoteMaterial(0)
                                ' locIndice starts at 0 and is raised before each ReDim Preserve.
                                ' Because of this, each row lands in the slot the ReDim has just
                                ' added, from index 1 upward, matching the layout of the loop
                                ' above.
                                locIndice = 0

                                Do Until snpMovimentoVencimento.EOF
                                    locIndice += 1

                                    ReDim Preserve [AS].Comum.modXLIB.glbLoteMaterial(UBound6([AS].Comum.modXLIB.glbLoteMaterial, 1) + 1)

                                    [AS].Comum.modXLIB.glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
                                    [AS].Comum.modXLIB.glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
                                    [AS].Comum.modXLIB.glbLoteMaterial(locIndice).qtdeMaterial = snpMovimentoVencimento("qtdeMovimentada").Value
                                    [AS].Comum.modXLIB.glbLoteMaterial(locIndice).sldMaterial = snpMovimentoVencimento("sldQuantidade").Value

                                    snpMovimentoVencimento.MoveNext()
                                Loop

                                ' The recordset is closed only when it had rows, and
                                ' glbLoteMaterial is reset only in that case too.
                                snpMovimentoVencimento.Close()

                            End If

                            '====================================================================================
                            '== Apaga estorna da matriz logo, será refeito                                     ==
                            '====================================================================================
                            For locIndice = 1 To UBound6(locMaterial, 1)
                                If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
                                    ' Every grid row of this material gets Refazer = -1, in the
                                    ' same way as the quantity-change check further down.
                                    locMaterial(locIndice).Refazer = -1
                                End If
                            Next

                        End If

                        ' This call runs whenever the reversal path was taken, even when no
                        ' movement row was found. In that case locnrLancamento holds whatever
                        ' value it had before. A False result ends the method.
                        If Not modCMVENLOC.funCarregaMovimentoLoteLocal(mskcdAlmoxarifado.Text, locnrLancamento, modCMVENLOC.glbLoteLocal) Then Exit Sub

                    End If

                    '===================================================================================
                    '== Atualiza macro e executa janela de digitação de vencimento                    ==
                    '===================================================================================
                    [AS].Comum.modXLIB.glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"

                    ' The warehouse and material reach the expiry window through glbParametro,
                    ' joined by "@" with five zero fields after them. The movement date goes
                    ' through glbdtMovimento. Both are set before the window is called.
                    glbdtMovimento = CDate(mskdtMovimento.FormattedText)

                    ' glbInControleVenc is set to False before each call of the expiry window.
                    [AS].Comum.modXLIB.glbInControleVenc = False

                    ' The window is opened as an outgoing movement with the typed quantity and the
                    ' location flag. On False, both snapshots are put back, which restores the
                    ' entries blanked above, and focus returns to the quantity.
                    If Not modCMVENLOC.funChamaJanelaVencimento("", "SAIDA", mskdtMovimento.FormattedText, txtqtdeFornecida.Text, lincLocalFisico, True) Then
                        locMaterialVencimento = locMaterialVencimentoAnterior
                        locLoteLocal = locLoteLocalAnterior
                        SULibrary.supVoltaCampo(txtqtdeFornecida)
                        Exit Sub
                    End If

                    '===================================================================================
                    '== Atualiza a matriz com o que foi digitado na janela de vencimento.             ==
                    '===================================================================================
                    If Not modCMVENLOC.funOperacaoMatrizLoteLocal(0, mskcdMaterial.Text, locLoteLocal) Then Exit Sub

                    ' Every lot left in glbLoteMaterial is appended to locMaterialVencimento with
                    ' this warehouse and material. For example, two lots blanked before and three
                    ' returned gives three new entries, while the two blanked ones stay in place.
                    For locIndice = 1 To UBound6([AS].Comum.modXLIB.glbLoteMaterial, 1)
                        '====================================================================================
                        '== Monta o vencimento .                                                           ==
                        '====================================================================================
                        ReDim Preserve locMaterialVencimento(UBound6(locMaterialVencimento, 1) + 1)

                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdMaterial = mskcdMaterial.Text
                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).lote = [AS].Comum.modXLIB.glbLoteMaterial(locIndice).lote
                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).dtValidade = [AS].Comum.modXLIB.glbLoteMaterial(locIndice).dtValidade
                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).qtdeMaterial = [AS].Comum.modXLIB.glbLoteMaterial(locIndice).qtdeMaterial
                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).sldMaterial = [AS].Comum.modXLIB.glbLoteMaterial(locIndice).sldMaterial

                    Next

                End If

                '====================================================================================
                '== Se a matéria controla local físico                                             ==
                '====================================================================================
                If lincLocalFisico Then

                    '====================================================================================
                    '== Limpa array de localização do material                                          ==
                    '====================================================================================
                    ReDim glbLocalFisico(0)

                    ' This snapshot is restored if any location would end with a negative balance.
                    ' That also discards entries appended for earlier locations in the same loop.
                    Dim locMaterialLocalFisicoAnterior() As typMaterialLocalFisico = VB6Support.CloneArray6(locMaterialLocalFisico)

                    ' The same move-and-blank pattern as for lots: this material's locations go
                    ' into glbLocalFisico from index 1, and the originals are blanked in place.
                    For locIndice = 1 To UBound6(locMaterialLocalFisico, 1)
                        If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
                            ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)

                            glbLocalFisico(UBound6(glbLocalFisico, 1)).cdLocalFisicoReduzido = locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido
                            glbLocalFisico(UBound6(glbLocalFisico, 1)).dsLocalFisico = locMaterialLocalFisico(locIndice).dsLocalFisico
                            glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterial = locMaterialLocalFisico(locIndice).qtdeMaterial
                            glbLocalFisico(UBound6(glbLocalFisico, 1)).sldQuantidade = locMaterialLocalFisico(locIndice).sldQuantidade

                            ' qtdeMaterialAnterior is kept so the negative-balance check can work
                            ' with the change from the earlier quantity rather than the full
                            ' amount.
                            glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterialAnterior = locMaterialLocalFisico(locIndice).qtdeMaterialAnterior

                            '====================================================================================
                            '== Apaga o controle de localização da matriz global (locMaterialLocalFisico)      ==
                            '====================================================================================
                            locMaterialLocalFisico(locIndice).cdMaterial = 0
                            locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = ""
                            locMaterialLocalFisico(locIndice).dsLocalFisico = ""
                            locMaterialLocalFisico(locIndice).qtdeMaterial = ""
                            locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""
                            locMaterialLocalFisico(locIndice).sldQuantidade = ""

                        End If
                    Next

                    '====================================================================================
                    '== Se o material controla local físico e vencimento, filtra os lote e local       ==
                    '====================================================================================
                    If (lincLocalFisico And lincVencimento) Then

                        '====================================================================================
                        '== Monta a matriz após a escolha do vencimento                                    ==
                        '====================================================================================
                        If Not modCMVENLOC.funMontaMatrizLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, modCMVENLOC.glbLoteLocal, glbLocalFisico) Then Exit Sub

                        '====================================================================================
                        '== Se o material controla apenas local físico                                    ==
                        '====================================================================================
                    Else

                        '===================================================================================
                        '== Atualiza macro e executa janela de digitação de localização                  ==
                        '===================================================================================
                        [AS].Comum.modXLIB.glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"
                        ' The location entry window opens only when the material controls physical
                        ' location without expiry. When it controls both,
                        ' funMontaMatrizLocalFisico builds glbLocalFisico from the lots chosen in
                        ' the expiry window.
                        Dim locDigitacaoLocalFisico As clrDigitacaoLocalFisico = SULibrary.supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()
                        With locDigitacaoLocalFisico

                            ' The window type is ALTERAMATERIAL when reversing without CP
                            ' integration, and SAIDA otherwise. This is the same condition used
                            ' for the saved quantity above.
                            If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
                                .txtTipo.Text = "ALTERAMATERIAL"
                            Else
                                .txtTipo.Text = "SAIDA"
                            End If

                            ' The typed quantity is handed to the window through its QtdeMaterial
                            ' property.
                            .QtdeMaterial = txtqtdeFornecida.Text

                            '====================================================================================
                            '== Se for estorno, carrega o lote vinculado ao documento                          ==
                            '====================================================================================
                            If sbbButtonBar.Buttons("Estorna").Enabled And UBound6(glbLocalFisico, 1) = 0 Then

                                '====================================================================================
                                '== Descobre nrLancamento do documento                                             ==
                                '====================================================================================
                                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                                ' This runs only in reversal mode when no locations for this
                                ' material were held in memory. It uses the same movement lookup
                                ' as the lot path, then reads the saved location rows for that
                                ' movement.
                                glbSQL = glbSQL & " AND cdOperacao = 1 "
                                glbSQL = glbSQL & " AND nrDocumento = """ & Replace(txtnrRequisicao.Text, """", """""") & """"
                                glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                                glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"

                                If Not SULibrary.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpTable, glbPlataforma, snpMovimento) Then
                                    SULibrary.supVoltaCampo(txtqtdeFornecida)
                                    Exit Sub
                                End If

                                If Not snpMovimento.EOF Then
                                    locnrLancamento = snpMovimento("nrLancamento").Value

                                    '====================================================================================
                                    '== Carrega o lote do documento                                                    ==
                                    '====================================================================================
                                    glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                                    glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                                    glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento

                                    If Not SULibrary.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpTable, glbPlataforma, snpMovimentoLocalFisico) Then
                                        SULibrary.supVoltaCampo(txtqtdeFornecida)
                                        Exit Sub
                                    End If

                                    If Not snpMovimentoLocalFisico.EOF Then
                                        '====================================================================================
                                        '== Limpa array de Localização do material                                           ==
                                        '====================================================================================
                                        ReDim glbLocalFisico(0)
                                        ' locIndice is kept in step with the ReDim, so rows fill
                                        ' from index 1 in the order the recordset returns them.
                                        locIndice = 0

                                        Do Until snpMovimentoLocalFisico.EOF
                                            locIndice += 1

                                            ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)

                                            glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                            ' The description is not stored in
                                            ' MovimentoLocalFisico, so it is looked up for each
                                            ' row from its location code.
                                            glbLocalFisico(locIndice).dsLocalFisico = [AS].Comum.modXLIB.funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                                            glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                                            glbLocalFisico(locIndice).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
                                            ' qtdeSaida fills both the quantity and the earlier
                                            ' quantity. A location loaded with 4 therefore has a
                                            ' change of 0 in the check below until the window
                                            ' changes it.
                                            glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value

                                            snpMovimentoLocalFisico.MoveNext()
                                        Loop

                                        snpMovimentoLocalFisico.Close()

                                    End If

                                End If
                            End If

                            ' The modal window opens after glbLocalFisico has been prepared. The
                            ' loop below then reads whatever glbLocalFisico holds when the window
                            ' closes.
                            SULibrary.supAbreFormModal(locDigitacaoLocalFisico, "", True)


                            ' glbParametro is cleared after the location window, but only on this
                            ' path. The expiry path leaves its own value in place.
                            [AS].Comum.modXLIB.glbParametro = ""

                        End With
                     End If

                    ' Each location is checked for movements dated on or after the movement date
                    ' whose balance, minus the change in quantity, drops below zero. For example,
                    ' a quantity of 5 against an earlier 2 gives a change of 3, and a later
                    ' balance of 2 gives 2 - 3 = -1, so the save is refused.
                    For locIndice = 1 To UBound6(glbLocalFisico, 1)

                        '=====================================================================================
                        '== Procura se existe movimento com o local físico posteriormente à data do estorno ==
                        '=====================================================================================
                        glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & glbLocalFisico(locIndice).cdLocalFisicoReduzido
                        ' The date is written as mm/dd/yyyy between # signs, and the comparison is
                        ' >= so movements on the same day are included.
                        glbSQL = glbSQL & " AND dtMovimento >=#" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                        glbSQL = glbSQL & " AND (qtdeEntrada  > 0 OR qtdeSaida > 0)"
                        ' An empty quantity or earlier quantity counts as 0 before the
                        ' subtraction. The difference goes through funConvNumAmericano before it
                        ' is placed in the SQL text.
                        glbSQL = glbSQL & " AND (sldQuantidade - (" & funConvNumAmericano(CDec(If(glbLocalFisico(locIndice).qtdeMaterial = "", 0, glbLocalFisico(locIndice).qtdeMaterial)) - CDec(If(glbLocalFisico(locIndice).qtdeMaterialAnterior = "", 0, glbLocalFisico(locIndice).qtdeMaterialAnterior))) & ")) < 0"

                        If Not SULibrary.supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpTable, glbPlataforma, snpxRef) Then
                            SULibrary.supVoltaCampo(txtqtdeFornecida)
                            Exit Sub
                        End If

                        ' Only the first offending row is reported, giving the material, the
                        ' location and the date on which the balance would go negative.
                        If Not snpxRef.EOF Then
                            SULibrary.supSMsgBox("Não é possível a gravação, pois o saldo do Material " & vbCr _
                                            & mskcdMaterial.Text & " - " & [AS].Comum.modXLIB.funProcuraDaProduto(mskcdMaterial.Text, 1, 0) _
                                            & vbCr & "no local físico " & snpxRef("cdLocalFisicoReduzido").Value & " - " _
                                            & [AS].Comum.modXLIB.funProcuraDsLocalFisico(snpxRef("cdLocalFisicoReduzido").Value) & vbCr _
                                            & "ficaria negativo em " & Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy", 0, 0), vbExclamation)

                            snpxRef.Close()
                            ' Restoring the snapshot puts back this material's blanked entries and
                            ' drops any locations already appended by this loop, so memory is left
                            ' as it was before the method began.
                            locMaterialLocalFisico = locMaterialLocalFisicoAnterior
                            SULibrary.supVoltaCampo(txtqtdeFornecida)

                            Exit Sub
                        End If

                        snpxRef.Close()

                        ' A location that passes the check is appended with this warehouse and
                        ' material. The new entries replace the ones blanked above.
                        ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)

                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = glbLocalFisico(locIndice).cdLocalFisicoReduzido
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = glbLocalFisico(locIndice).dsLocalFisico
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = glbLocalFisico(locIndice).qtdeMaterial
                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = glbLocalFisico(locIndice).sldQuantidade

                        locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = glbLocalFisico(locIndice).qtdeMaterialAnterior
                    Next

                Else

                    ' Without location control, an existing entry for this material is updated in
                    ' place with the typed quantity and the current balance of its location. GoTo
                    ' then skips the append below.
                    For locIndice = 1 To UBound6(locMaterialLocalFisico, 1)
                        If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
                            locMaterialLocalFisico(locIndice).qtdeMaterial = txtqtdeFornecida.Text
                            ' The balance is read again from the location and formatted with the
                            ' quantity mask, so it reflects the stock at the time of this edit.
                            locMaterialLocalFisico(locIndice).sldQuantidade = Format6([AS].Comum.modPROCURA.funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido), [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0)
                            locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = txtqtdeFornecida.Text

                            GoTo ProxMaterial
                        End If
                    Next

                    ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)

                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
                    ' The material's default location code comes from
                    ' funProcuracdLocalFisicoReduzido. Trim removes any padding left by the
                    ' conversion to text.
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = Trim(Str6([AS].Comum.modPROCURA.funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = [AS].Comum.modXLIB.funProcuraDsLocalFisico(locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido)
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = txtqtdeFornecida.Text
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = Format6([AS].Comum.modPROCURA.funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido), [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0)

                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = txtqtdeFornecida.Text
                End If

            End If
' This label is reached after either location branch, and it is reached directly when the supplied
' quantity is zero, which skips all lot and location handling.
ProxMaterial:

            ' If the material already has a row in locMaterial, that row is updated and GoTo
            ' ResetaCampos skips the append that follows.
            For locIndice = 1 To UBound6(locMaterial, 1)
                If CInt(locMaterial(locIndice).cdMaterial) = mskcdMaterial.Text Then
                    If sbbButtonBar.Buttons("Estorna").Enabled Then
                        ' In reversal mode a changed quantity marks the row. For example, 4 saved
                        ' and 3 typed sets Refazer = -1, while 4 and 4 leaves it as it was.
                        If CDec(txtqtdeFornecida.Text) <> CDec(locMaterial(locIndice).qtdeFornecida) Then
                            locMaterial(locIndice).Refazer = -1
                        End If
                    End If

                    '-------------------------------------------------------------------------
                    '- Como encontrou o item na tabela Memória, mantém os dados existentes -
                    '-------------------------------------------------------------------------
                    locMaterial(locIndice).nmMaterial = lbldaMaterial.Caption
                    locMaterial(locIndice).NmUnidade = lblDsUnidade.Caption
                    ' The requested quantity is read again from the requisition and formatted with
                    ' the quantity mask.
                    locMaterial(locIndice).qtdePedida = Format6([AS].Comum.modPROCURA.funProcuraQtdePedidaRequisicao(mskcdAlmoxarifado.Text, mskcdMaterial.Text, txtnrRequisicao.Text), [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0)
                    locMaterial(locIndice).qtdeFornecida = txtqtdeFornecida.Text
                    locMaterial(locIndice).inControleLocalFisico = [AS].Comum.modPROCURA.funProcurainLocalFisico(mskcdMaterial.Text)
                    locMaterial(locIndice).inControleVencimento = [AS].Comum.modPROCURA.funProcurainVencimento(mskcdMaterial.Text)

                    '====================================================================================
                    '== Exibe o botão cancelar saldo, caso esteja fornecendo menos do que o pedido      ==
                    '====================================================================================
                    If CDec(txtqtdeFornecida.Text) < CDec(txtqtdeEntregar.Text) And glfPossuiPermissaoCancelarSaldoPendente Then
                        ' The checkbox appears only for a partial supply when the user has the
                        ' cancel-pending-balance permission. For example, 7 supplied of 10 to
                        ' deliver shows it. Exit Sub then leaves the fields filled and the Grava
                        ' button unchanged.
                        trgMaterial.RowIndex = locIndice
                        trgMaterial.Refresh(locIndice)

                        chkZerarSaldoRemanescente.Visible = True
                        ocxButtonInfo.Visible = chkZerarSaldoRemanescente.Visible
                        ' The checkbox starts checked when the row already has a cancelled
                        ' quantity greater than zero.
                        chkZerarSaldoRemanescente.Value = If(locMaterial(locIndice).qtdeCancelada > 0, 1, 0)
                        ' Focus moves to the checkbox only when Tab was pressed or the material
                        ' controls location or expiry. Otherwise focus is left where it is.
                        If [AS].Comum.modXLIB.funPressionadoTab() Or lincLocalFisico Or lincVencimento Then
                            SULibrary.supVoltaCampo(chkZerarSaldoRemanescente)
                        End If
                        Exit Sub
                    Else
                        'Caso o usuário tenha cancelado o saldo, deve salvar o que foi cancelado
                        'Mas como foi zerado o saldo, deve desconsiderar e zerar a qtde cancelada
                        chkZerarSaldoRemanescente.Visible = False
                        ocxButtonInfo.Visible = chkZerarSaldoRemanescente.Visible
                        chkZerarSaldoRemanescente.Value = 0
                        ' A full supply leaves nothing pending, so any cancelled quantity recorded
                        ' earlier is reset to 0.
                        locMaterial(locIndice).qtdeCancelada = 0
                        trgMaterial.RowIndex = locIndice
                        trgMaterial.Refresh(locIndice)

                        SULibrary.supVoltaCampo(mskcdMaterial)
                    End If

                    GoTo ResetaCampos
                End If
            Next

            '================================================
            '===          Alimenta tabela memória         ===
            '================================================
            RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)

            ' After the search loop runs to the end, locIndice is one past the old upper bound,
            ' and the resize makes that the new last slot. For example, 3 rows leave locIndice at
            ' 4, and the array grows to index 4.
            If Not glfIntegradoCP And sbbButtonBar.Buttons("Estorna").Enabled Then
                If CDec(txtqtdeFornecida.Text) > 0 Then
                    ' A new row in reversal mode without CP integration is marked only when its
                    ' quantity is greater than zero.
                    locMaterial(locIndice).Refazer = -1
                End If
            End If

            locMaterial(locIndice).cdMaterial = mskcdMaterial.Text
            locMaterial(locIndice).nmMaterial = lbldaMaterial.Caption
            locMaterial(locIndice).NmUnidade = lblDsUnidade.Caption
            ' Unlike the update path, the requested quantity of a new row goes through Str6 rather
            ' than the quantity mask.
            locMaterial(locIndice).qtdePedida = Str6([AS].Comum.modPROCURA.funProcuraQtdePedidaRequisicao(mskcdAlmoxarifado.Text, mskcdMaterial.Text, txtnrRequisicao.Text))
            locMaterial(locIndice).qtdeFornecida = Format6(txtqtdeFornecida.Text, [AS].Comum.modXLIB.glbMascaraQtdeMaterial.Mascara, 0, 0)
            locMaterial(locIndice).inControleLocalFisico = [AS].Comum.modPROCURA.funProcurainLocalFisico(mskcdMaterial.Text)
            locMaterial(locIndice).inControleVencimento = [AS].Comum.modPROCURA.funProcurainVencimento(mskcdMaterial.Text)

            locMovimento = New [AS].Comum.clsMovimento()

            ' The requisitioned quantity is read once, through clsMovimento, only when the row is
            ' created.
            locMaterial(locIndice).qtdeRequisitada = locMovimento.RetornaQuantidadeRequisitadaMaterialPorRequisicao(CInt(mskcdAlmoxarifado.Text), locMaterial(locIndice).cdMaterial, txtnrRequisicao.Text)

            locMovimento = Nothing

            '====================================================================================
            '== Exibe o botão cancelar saldo, caso esteja fornecendo menos do que o pedido      ==
            '====================================================================================
            If CDec(txtqtdeFornecida.Text) < CDec(txtqtdeEntregar.Text) And glfPossuiPermissaoCancelarSaldoPendente Then
                ' Rows is set to the upper bound because slot 0 is not used. With 4 filled slots
                ' the grid shows 4 rows, and the new last row is selected.
                trgMaterial.Rows = UBound6(locMaterial, 1)
                trgMaterial.Refresh(0)
                trgMaterial.RowIndex = UBound6(locMaterial, 1)

                chkZerarSaldoRemanescente.Visible = True
                ocxButtonInfo.Visible = chkZerarSaldoRemanescente.Visible
                chkZerarSaldoRemanescente.Value = If(locMaterial(locIndice).qtdeCancelada > 0, 1, 0)
                If [AS].Comum.modXLIB.funPressionadoTab() Or lincLocalFisico Or lincVencimento Then
                    SULibrary.supVoltaCampo(chkZerarSaldoRemanescente)
                End If
                Exit Sub
            Else
                'Caso o usuário tenha cancelado o saldo, deve salvar o que foi cancelado
                'Mas como foi zerado o saldo, deve desconsiderar e zerar a qtde cancelada
                chkZerarSaldoRemanescente.Visible = False
                ocxButtonInfo.Visible = chkZerarSaldoRemanescente.Visible
                chkZerarSaldoRemanescente.Value = 0
                ' As on the update path, a full supply clears any cancelled quantity on the new
                ' row.
                locMaterial(locIndice).qtdeCancelada = 0
                trgMaterial.Rows = UBound6(locMaterial, 1)
                trgMaterial.Refresh(0)
                trgMaterial.RowIndex = UBound6(locMaterial, 1)
            End If


' Reached by GoTo from the existing-row path and by falling through on a full supply of a new row.
' The partial-supply cases exit before this label.
ResetaCampos:
            '================================================
            '===              Reseta os campos            ===
            '================================================
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            txtqtdeFornecida.Clear()
            ' The quantity to deliver is set to 0 rather than cleared, so the comparisons on the
            ' next entry always have a number to convert.
            txtqtdeEntregar.Text = 0
            txtvlCustoMedio.Clear()
            txtsldQuantidade.Clear()

            '================================================
            '===             Habilita o botão gravar      ===
            '================================================
            If Not locBloqueado Then sbbButtonBar.Buttons("Grava").Enabled = True

            ' Grava is first enabled unless the form is blocked, then disabled again in reversal
            ' mode without CP integration.
            If Not glfIntegradoCP Then
                If sbbButtonBar.Buttons("Estorna").Enabled Then
                    sbbButtonBar.Buttons("Grava").Enabled = False
                End If
            End If

            ' Focus returns to the material code, ready for the next item of the requisition.
            SULibrary.supVoltaCampo(mskcdMaterial)

        Catch Exception As System.Exception

            '-------------------------------------------------------------------------
            '- Exibe mensagem de erro                                               -
            '-------------------------------------------------------------------------
            SULibrary.supSMsgBox(SULibrary.supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

End Class
