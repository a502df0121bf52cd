' Records the quantity typed for the current material when focus leaves the supplied-quantity
' field of a material delivery. It adds or updates the material's row in the in-memory list and
' grid, first collecting lot/expiry and physical-location breakdowns when the material is flagged
' for those controls. Each material's breakdown rows are moved out of the class lists
' (locMaterialVencimento, locMaterialLocalFisico) into shared glb arrays, filled by dialogs or
' helper functions, then appended back, so the rows are replaced rather than duplicated. When the
' Estorna button is enabled and glfIntegradoCP is false, empty breakdowns are seeded from the
' stored movement tables, and changed quantities set the row's Refazer flag. Snapshots taken
' before the move let a cancelled dialog or a failed balance check put the earlier lists back.
Imports [AS].Comum
Imports System.Math
Imports SULibrary
Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports CM.Comum.modCMLIB
Imports [AS].Comum.modXLIB

Partial Public Class clrEntregaMaterialAF
    Inherits SUControlador

    ''' <summary>
    ''' Runs the whole entry step for one material. Every early Exit Sub skips the field clearing at
    ''' LimpaCampos, so the typed values stay on screen, and any exception ends in the translated
    ''' error box at the bottom.
    ''' </summary>
    Public Sub txtqtdeFornecida_Leave()

        Try
            ' Stops when the field's own validation fails; nothing has been changed at this point.
            If Not supValidaCampo(txtqtdeFornecida) Then Exit Sub

            ' When focus moved from this field to the material code field, no row is recorded, so
            ' going back to change the material commits nothing.
            If Form.ActiveControl6 Is mskcdMaterial Then
                Exit Sub
            End If

            If Not ValidaCamposMaterial() Then Exit Sub

            ' A zero quantity skips all lot and location handling and goes straight to updating
            ' the material list at AtualizaMaterial.
            If CDec(txtqtdeFornecida.Text) <> 0 Then

                Dim liInControleLocalFisico As Short

                ' Both flags are Short values tested as booleans, so any nonzero result switches
                ' the matching block on.
                liInControleLocalFisico = funProcurainLocalFisico(mskcdMaterial.Text)

                Dim liInControleVencimento As Short

                liInControleVencimento = funProcurainVencimento(mskcdMaterial.Text)

                If liInControleVencimento Then

                    ' Copies are taken before any change. They are put back if the expiry dialog
                    ' returns False, so the blanking below does not lose the material's earlier
                    ' lots.
                    Dim loMaterialVencimentoAnterior As Array = VB6Support.CloneArray6(locMaterialVencimento)
                    Dim loLoteLocalAnterior As Array = VB6Support.CloneArray6(locLoteLocal)

                    ' Called with 1 before the dialog and with 0 after it; a False result stops
                    ' the step.
                    If Not funOperacaoMatrizLoteLocal(1, mskcdMaterial.Text, locLoteLocal) Then Exit Sub

                    ' Slot 0 stays unused because these arrays are read from index 1, so an upper
                    ' bound of 0 means empty.
                    ReDim glbLoteMaterial(0)

                    ' Moves this material's lots into glbLoteMaterial and blanks the source rows
                    ' (cdMaterial 0, empty strings) instead of removing them. The array keeps its
                    ' size, and later scans for this material skip those rows.
                    For locIndice = 1 To UBound6(locMaterialVencimento, 1)

                        With locMaterialVencimento(locIndice)
                            If .cdMaterial = mskcdMaterial.Text Then
                                ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)

                                glbLoteMaterial(UBound6(glbLoteMaterial, 1)).lote = .lote
                                glbLoteMaterial(UBound6(glbLoteMaterial, 1)).dtValidade = .dtValidade
                                glbLoteMaterial(UBound6(glbLoteMaterial, 1)).qtdeMaterial = .qtdeMaterial
                                glbLoteMaterial(UBound6(glbLoteMaterial, 1)).sldMaterial = .sldMaterial

                                .cdMaterial = 0
                                .lote = ""
                                .dtValidade = ""
                                .qtdeMaterial = ""
                                .sldMaterial = ""
                            End If
                        End With

                    Next

                    ' Runs only when nothing for this material was held in memory. And here is not
                    ' short-circuiting, so all three operands are evaluated.
                    If Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled And UBound6(glbLoteMaterial, 1) = 0 Then

                        ' Finds the movement row for this material to get its nrLancamento. With
                        ' no match glbLoteMaterial stays empty, but the lot-location load below
                        ' still runs using whatever locnrLancamento already holds.
                        snpMovimento.FindFirst(" cdMaterial = " & CInt(mskcdMaterial.Text))

                        If Not snpMovimento.NoMatch Then

                            locnrLancamento = snpMovimento("nrLancamento").Value

                            glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & " AND cdMaterial = " & CInt(mskcdMaterial.Text)
                            glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimentoVencimento) Then Exit Sub

                            If Not snpMovimentoVencimento.EOF Then

                                ReDim glbLoteMaterial(0)

                                locIndice = 0

                                ' locIndice and the upper bound grow together, so each pass fills
                                ' the element just added. The stored sldQuantidade seeds both
                                ' qtdeMaterial and sldMaterial.
                                Do While Not snpMovimentoVencimento.EOF
                                    locIndice += 1

                                    ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)

                                    glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
                                    glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
                                    glbLoteMaterial(locIndice).qtdeMaterial = snpMovimentoVencimento("sldQuantidade").Value
                                    glbLoteMaterial(locIndice).sldMaterial = snpMovimentoVencimento("sldQuantidade").Value

                                    snpMovimentoVencimento.MoveNext()
                                Loop

                                snpMovimentoVencimento.Close()
                            End If
                        End If

                        If Not funCarregaMovimentoLoteLocal(mskcdAlmoxarifado.Text, locnrLancamento, glbLoteLocal) Then Exit Sub

                    End If

                    ' Seven '@'-separated fields go through the shared glbParametro: almoxarifado,
                    ' material and five zeros.
                    glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"
                    glbdtMovimento = CDate(mskdtMovimento.FormattedText)

                    ' Afterwards glbLoteMaterial is read back as the confirmed lots. A False
                    ' return restores both snapshots and puts focus back on this field without
                    ' recording anything.
                    If Not funChamaJanelaVencimento("", "SAIDA", mskdtMovimento.FormattedText, txtqtdeFornecida.Text, liInControleLocalFisico, True) Then
                        locMaterialVencimento = loMaterialVencimentoAnterior
                        locLoteLocal = loLoteLocalAnterior
                        supVoltaCampo(txtqtdeFornecida)
                        Exit Sub
                    End If

                    If Not funOperacaoMatrizLoteLocal(0, mskcdMaterial.Text, locLoteLocal) Then Exit Sub

                    ' Appends the confirmed lots back. sldMaterial is not copied, so these rows
                    ' carry only almoxarifado, material, lot, expiry date and quantity.
                    For locIndice = 1 To UBound6(glbLoteMaterial, 1)
                        ReDim Preserve locMaterialVencimento(UBound6(locMaterialVencimento, 1) + 1)

                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdMaterial = mskcdMaterial.Text
                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).lote = glbLoteMaterial(locIndice).lote
                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).dtValidade = glbLoteMaterial(locIndice).dtValidade
                        locMaterialVencimento(UBound6(locMaterialVencimento, 1)).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial
                    Next

                End If

                If liInControleLocalFisico Then

                    ReDim glbLocalFisico(0)

                    ' Snapshot restored when the negative-balance check below fails.
                    Dim loMaterialLocalFisicoAnterior As Array = VB6Support.CloneArray6(locMaterialLocalFisico)

                    ' Same move-and-blank pattern as the lots: this material's locations go to
                    ' glbLocalFisico and the source rows are emptied.
                    For locIndice = 1 To UBound6(locMaterialLocalFisico, 1)
                        If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
                            ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)

                            glbLocalFisico(UBound6(glbLocalFisico, 1)).cdLocalFisicoReduzido = locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido
                            glbLocalFisico(UBound6(glbLocalFisico, 1)).dsLocalFisico = locMaterialLocalFisico(locIndice).dsLocalFisico
                            glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterial = locMaterialLocalFisico(locIndice).qtdeMaterial
                            glbLocalFisico(UBound6(glbLocalFisico, 1)).sldQuantidade = locMaterialLocalFisico(locIndice).sldQuantidade
                            glbLocalFisico(UBound6(glbLocalFisico, 1)).qtdeMaterialAnterior = locMaterialLocalFisico(locIndice).qtdeMaterialAnterior

                            locMaterialLocalFisico(locIndice).cdMaterial = 0
                            locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = ""
                            locMaterialLocalFisico(locIndice).dsLocalFisico = ""
                            locMaterialLocalFisico(locIndice).qtdeMaterial = ""
                            locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""
                            locMaterialLocalFisico(locIndice).sldQuantidade = ""
                        End If
                    Next

                    ' With both controls on, locations are built by funMontaMatrizLocalFisico from
                    ' the lot-location data gathered above, and no location form is opened.
                    If liInControleLocalFisico And liInControleVencimento Then

                        If Not funMontaMatrizLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, glbLoteLocal, glbLocalFisico) Then Exit Sub

                    Else

                        Dim loDigitacaoLocalFisico As clrDigitacaoLocalFisico

                        loDigitacaoLocalFisico = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()

                        glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"

                        If Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled Then
                            loDigitacaoLocalFisico.txtTipo.Text = "ALTERAMATERIAL"
                        Else
                            loDigitacaoLocalFisico.txtTipo.Text = "SAIDA"
                        End If

                        loDigitacaoLocalFisico.QtdeMaterial = CDec(txtqtdeFornecida.Text)

                        ' Seeds glbLocalFisico from the saved MovimentoLocalFisico rows when
                        ' nothing is in memory. qtdeSaida fills both the new and the previous
                        ' quantity, so an unchanged location adds 0 to the balance check below.
                        If Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled And UBound6(glbLocalFisico, 1) = 0 Then

                            snpMovimento.FindFirst(" cdMaterial = " & CInt(mskcdMaterial.Text))

                            If Not snpMovimento.NoMatch Then

                                locnrLancamento = snpMovimento("nrLancamento").Value

                                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                                glbSQL = glbSQL & " AND cdMaterial = " & CInt(mskcdMaterial.Text)
                                glbSQL = glbSQL & " AND nrLancamento = " & locnrLancamento

                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpMovimentoLocalFisico) Then Exit Sub

                                If Not snpMovimentoLocalFisico.EOF Then

                                    ReDim glbLocalFisico(0)

                                    locIndice = 0

                                    Do While Not snpMovimentoLocalFisico.EOF
                                        locIndice += 1

                                        ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)

                                        glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                        glbLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                                        glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                                        glbLocalFisico(locIndice).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
                                        glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value

                                        snpMovimentoLocalFisico.MoveNext()
                                    Loop

                                    snpMovimentoLocalFisico.Close()
                                End If
                            End If
                        End If

                        ' glbLocalFisico as left after the modal form closes is used as the final
                        ' distribution. glbParametro is cleared right after so the value does not
                        ' carry into later calls.
                        supAbreFormModal(loDigitacaoLocalFisico, "", True)

                        glbParametro = ""

                    End If

                    ' Each location is checked against later movements and then appended back. A
                    ' failure restores the whole snapshot, which also drops rows appended by
                    ' earlier passes of this loop.
                    For locIndice = 1 To UBound6(glbLocalFisico, 1)

                        ' Looks for movements of this material at this location on or after the
                        ' movement date whose balance would drop below zero once the quantity
                        ' difference is applied.
                        glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & CShort(mskcdAlmoxarifado.Text)
                        glbSQL = glbSQL & " AND cdMaterial = " & CInt(mskcdMaterial.Text)
                        glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & glbLocalFisico(locIndice).cdLocalFisicoReduzido
                        ' The movement date goes into the SQL as a #mm/dd/yyyy# literal.
                        glbSQL = glbSQL & " AND dtMovimento >=#" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                        glbSQL = glbSQL & " AND (qtdeEntrada  > 0 OR qtdeSaida > 0)"
                        ' An empty previous or new quantity counts as 0. Example: previous 4 and
                        ' new 10 give "sldQuantidade - (6) < 0", so any later row at this location
                        ' with a balance below 6 blocks the entry.
                        glbSQL = glbSQL & " AND (sldQuantidade - (" & funConvNumAmericano(CDec(If(glbLocalFisico(locIndice).qtdeMaterial = "", 0, glbLocalFisico(locIndice).qtdeMaterial)) - CDec(If(glbLocalFisico(locIndice).qtdeMaterialAnterior = "", 0, glbLocalFisico(locIndice).qtdeMaterialAnterior))) & ")) < 0"

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Dynaset, glbPlataforma, snpxRef) Then Exit Sub

                        If Not snpxRef.EOF Then
                            ' Reports the first offending location and the date of the movement
                            ' where the balance would turn negative.
                            supSMsgBox("Não é possível a gravação, pois o saldo do Material " & vbCr & mskcdMaterial.Text & " - " & funProcuraDaProduto(mskcdMaterial.Text, 1, 0) & vbCr & "no local físico " & snpxRef("cdLocalFisicoReduzido").Value & " - " & funProcuraDsLocalFisico(snpxRef("cdLocalFisicoReduzido").Value) & vbCr & "ficaria negativo em " & Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy", 0, 0), vbExclamation)
                            snpxRef.Close()
                            locMaterialLocalFisico = loMaterialLocalFisicoAnterior
                            supVoltaCampo(txtqtdeFornecida)
                            Exit Sub
                        End If

                        snpxRef.Close()

                        ' The check passed, so the location row goes back into the class list with
                        ' its new and previous quantities.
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

                    ' Without location control, the first row already held for this material is
                    ' updated in place. Otherwise a row is created with the material's default
                    ' location.
                    For locIndice = 1 To UBound6(locMaterialLocalFisico, 1)
                        If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then
                            locMaterialLocalFisico(locIndice).qtdeMaterial = txtqtdeFornecida.Text
                            ' The balance is the location's current stored balance, formatted with
                            ' the display mask.
                            locMaterialLocalFisico(locIndice).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                            locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = txtqtdeFornecida.Text
                            ' GoTo leaves the loop at the first match and skips the append below.
                            GoTo AtualizaMaterial
                        End If
                    Next

                    ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)

                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
                    ' Default location code from funProcuracdLocalFisicoReduzido, turned into text
                    ' with Str6 and trimmed of surrounding spaces.
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido)
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = txtqtdeFornecida.Text
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Exibicao), 0, 0)
                    ' The new and previous quantities are both set to the typed value.
                    locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = txtqtdeFornecida.Text

                End If
            End If

' Reached after the breakdowns and also directly for a zero quantity.
AtualizaMaterial:
            For locIndice = 1 To UBound6(locMaterial, 1)
                If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
                    ' Refazer becomes -1 only when Estorna is enabled, glfIntegradoCP is false and
                    ' the quantity changed. For example, 5 stored and 7 typed sets it, while 5 and
                    ' 5 leave the flag as it was.
                    If Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled AndAlso CDec(txtqtdeFornecida.Text) <> CDec(locMaterial(locIndice).qtdeFornecida) Then
                        locMaterial(locIndice).Refazer = -1
                    End If

                    locMaterial(locIndice).nmMaterial = lbldaMaterial.Caption
                    ' The requested quantity is looked up again for the current requisition on
                    ' each update.
                    locMaterial(locIndice).qtdePedida = Str6(funProcuraQtdePedidaRequisicao(mskcdAlmoxarifado.Text, mskcdMaterial.Text, txtnrRequisicao.Text))
                    locMaterial(locIndice).qtdeFornecida = txtqtdeFornecida.Text
                    ' An empty tank code is stored as 0.
                    locMaterial(locIndice).cdTanqueCombustivel = CShort(If(String.IsNullOrEmpty(mskCdTanqueCombustivel.Text), 0, mskCdTanqueCombustivel.Text))
                    locMaterial(locIndice).inControleLocalFisico = funProcurainLocalFisico(mskcdMaterial.Text)
                    locMaterial(locIndice).inControleVencimento = funProcurainVencimento(mskcdMaterial.Text)

                    ' Only the updated grid row is redrawn. GoTo then skips the new-row branch.
                    trgMaterial.Refresh(locIndice)
                    supVoltaCampo(mskcdMaterial)
                    GoTo LimpaCampos
                End If
            Next

            ' No row matched. The completed For leaves locIndice at the old upper bound plus one,
            ' which after this growth is exactly the new last index. Example: with 3 rows the loop
            ' ends at 4, the array grows to 4 and row 4 is filled; with no rows, locIndice is 1.
            RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)

            ' A new row gets the Refazer flag only for a positive quantity, under the same Estorna
            ' and glfIntegradoCP conditions.
            If Not glfIntegradoCP And sbbButtonBar.Buttons.Item("Estorna").Enabled AndAlso CDec(txtqtdeFornecida.Text) > 0 Then
                locMaterial(locIndice).Refazer = -1
            End If

            locMaterial(locIndice).cdMaterial = mskcdMaterial.Text
            locMaterial(locIndice).nmMaterial = lbldaMaterial.Caption
            locMaterial(locIndice).qtdePedida = Str6(funProcuraQtdePedidaRequisicao(mskcdAlmoxarifado.Text, mskcdMaterial.Text, txtnrRequisicao.Text))
            locMaterial(locIndice).qtdeFornecida = txtqtdeFornecida.Text
            locMaterial(locIndice).cdTanqueCombustivel = CShort(If(String.IsNullOrEmpty(mskCdTanqueCombustivel.Text), 0, mskCdTanqueCombustivel.Text))
            locMaterial(locIndice).inControleLocalFisico = funProcurainLocalFisico(mskcdMaterial.Text)
            locMaterial(locIndice).inControleVencimento = funProcurainVencimento(mskcdMaterial.Text)

            ' The grid row count follows the upper bound because slot 0 is unused, and the new
            ' last row becomes the current one.
            trgMaterial.Rows = UBound6(locMaterial, 1)
            trgMaterial.RowIndex = UBound6(locMaterial, 1)
            trgMaterial.Refresh(locIndice)
            supVoltaCampo(mskcdMaterial)

' Reached by both the update path and the new-row path; every early exit above bypasses it.
LimpaCampos:
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            txtqtdeFornecida.Clear()
            txtqtdeEntregar.Clear()
            txtvlCustoMedio.Clear()
            txtsldQuantidade.Clear()
            mskCdTanqueCombustivel.Clear()
            lblDsTanqueCombustivel.Caption = ""
            mskCdTanqueCombustivel.Enabled = False

            ' Grava is enabled after each accepted entry unless locBloqueado is set.
            If Not locBloqueado Then
                sbbButtonBar.Buttons.Item("Grava").Enabled = True
            End If

        Catch ex As Exception
            ' Any exception is shown through supRetornaErroTraduzido as a critical message. Array
            ' changes made before the failure are not undone.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


End Class
