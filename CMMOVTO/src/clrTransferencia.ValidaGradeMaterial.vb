' Validates each edited cell of the material grid on the stock transfer screen between
' almoxarifados, keeping the per-row array locMaterial in step with the grid. Column 1 loads the
' typed material and checks that it exists and is not already on another row. It then fills the
' row's description, unit, flags, average cost and available balance. Column 4 stores the pending
' quantity, and column 6 checks the transfer quantity against the balance and pending amount.
' Column 6 then collects the lot and physical-location breakdown through dialogs, exchanging it
' with them through the global arrays glbLoteMaterial and glbTranLocalFisico. Column 6 depends on
' what column 1 stored, and setting Cancel flags the edit as rejected.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrTransferencia
    Inherits SUControlador

    '---------------------------------------------------------------------------------------
    ' Evento     : trgMaterial_CellValidate
    ' Data       : 19/09/05
    ' base       : CMT02
    '---------------------------------------------------------------------------------------
    Sub trgMaterial_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgMaterial.CellValidate
        ' Declared outside the Try so the Catch block can still close the balance recordset if an
        ' error happens after it was opened.
        Dim rstSaldo As DAORecordset = Nothing
        Try
            Dim colIndice As Short

            ' Only columns 1, 4 and 6 are validated; edits in any other column pass through
            ' unchecked.
            Select Case col

                Case 1

                    ' A material code of zero is accepted as typed, without loading anything into
                    ' the row.
                    If Value = 0 Then Exit Sub
                    ' glfMaterial is shared by the class, so after this block it holds the
                    ' material of the row validated most recently.
                    glfMaterial = New clsMaterial
                    glfMaterial.Inicializa(Value, enuTpMaterial.Estoque)
                    If glfMaterial.EOF Then
                        supSMsgBox("Material não encontrado.", vbExclamation + vbOKOnly)
                        SendKeys("{SCROLLLOCK}", False)
                        Cancel = True
                        Exit Sub
                    Else
                        'Verifica se já existe o material digitado abaixo.
                        For colIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                            ' The current row is skipped so that re-confirming its own code is not
                            ' reported as a duplicate.
                            If colIndice <> Row Then
                                If Val(locMaterial(colIndice).cdMaterial) = Val(Value) Then
                                    supSMsgBox("Este item já foi solicitado acima.", vbExclamation + vbOKOnly)
                                    SendKeys("{HOME}", False)
                                    Cancel = True
                                    Exit Sub
                                End If
                            End If
                        Next
                        If glfMaterial.MaterialBloqueado(glbSQL) Then
                            supSMsgBox(glbSQL, vbExclamation + vbOKOnly)
                            SendKeys("{SCROLLLOCK}", False)
                            Cancel = True
                        End If
                        'Caso o material esteja bloqueado passará por aqui e ira iniciar a transferência
                        locMaterial(Row).cdMaterial = Value
                        ' The two control flags are stored as Booleans here; column 6 later
                        ' decides from them whether the lot dialog or the physical-location dialog
                        ' is opened.
                        locMaterial(Row).inControleLocalFisico = glfMaterial.inControleLocalFisico <> 0
                        locMaterial(Row).inControleVencimento = glfMaterial.inControleVencimento <> 0
                        locMaterial(Row).nmMaterial = glfMaterial.dsMaterial
                        locMaterial(Row).NmUnidade = glfMaterial.sgUnidadeMedida

                        'Selecionar custo médio no saldo
                        glbSQL = "SELECT vlCustoMedio"
                        glbSQL = glbSQL & " FROM SALDO"
                        glbSQL = glbSQL & " WHERE cdMaterial = " & CInt(Value)
                        glbSQL = glbSQL & " AND CDALMOXARIFADO = " & CShort(mskcdAlmoxarifado.Text)

                        ' If the recordset cannot be created, the handler leaves without setting
                        ' Cancel, and the row keeps the data already filled above.
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.doSomenteLeitura, glbPlataforma, rstSaldo) Then Exit Sub
                        ' A material with no balance record in this almoxarifado gets an average
                        ' cost of 0.
                        If Not rstSaldo.EOF Then
                            locMaterial(Row).vlCustoMedio = rstSaldo("vlCustoMedio").Value
                        Else
                            locMaterial(Row).vlCustoMedio = 0
                        End If
                        ' The recordset is set to Nothing after closing so the Catch block does
                        ' not close it a second time.
                        rstSaldo.Close()
                        rstSaldo = Nothing

                        'Verifica se a data digitada é menor a Data Atual (Funprocura em outro programa)
                        If glbDtAnterior Then
                            locMaterial(Row).qtdeMaterialGravada = VB6Methods.Format6(funProcuraQtdeSaldoData(mskcdAlmoxarifado.Text, locMaterial(Row).cdMaterial, VB6Methods.CDate6(mskdtMovimento.FormattedText), 0), glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Quantidade), 0, 0)
                        Else
                            locMaterial(Row).qtdeMaterialGravada = funProcuraQtdeSaldo(mskcdAlmoxarifado.Text, locMaterial(Row).cdMaterial)
                        End If

                        ' Redraws the grid so the description, unit and balance just stored in
                        ' locMaterial appear on screen.
                        trgMaterial.Refresh(0)
                    End If
                Case 4

                    ' The pending quantity stored here caps column 6 whenever a solicitation
                    ' number is filled in.
                    locMaterial(Row).qtdePendente = Value

                Case 6
                    'Primeiro ira listar o lote, depois local e jogar uma variavel na global
                    If locMaterial(Row).cdMaterial = "" Then Exit Sub
                    'Tanto o local como o lote da tela inicial pode ser destinada a uma variavel global ou local
                    'Não precisar mandar para o outro programa, pois relaciona a tres variaveis globais como saldo ao qual estão relacionadas 
                    'a essa sub (if quantidade é maioir...)
                    If CDec(Value) = 0 Then
                        locMaterial(Row).qtdeMaterial = 0
                        trgMaterial.Refresh(0)
                        Exit Sub
                    End If
                    ' The typed quantity cannot exceed the balance found in column 1; for example,
                    ' a balance of 10 and a typed 12 is rejected.
                    If CDec(Value) > CDec(locMaterial(Row).qtdeMaterialGravada) Then
                        supSMsgBox("Saldo insuficiente para atender a solicitação de transferência desse material!", vbExclamation + vbOKOnly)
                        SendKeys("{SCROLLLOCK}", False)
                        Cancel = True
                        Exit Sub
                    End If
                    ' When the transfer answers a solicitation, the quantity is also capped by the
                    ' pending amount. With pending 5, a typed 7 gets the "greater than pending"
                    ' message; with pending 0, any positive quantity gets the "no pending
                    ' transfer" message.
                    If mskSolicitacao.Text <> "" Then
                        If CDec(Value) > CDec(locMaterial(Row).qtdePendente) Then
                            If CDec(locMaterial(Row).qtdePendente) = 0 Then
                                supSMsgBox("Não existe pendência de transferência para este item!", vbExclamation + vbOKOnly)
                                Cancel = True
                                Exit Sub

                            Else
                                supSMsgBox("Quantidade informada não pode ser maior que a quantidade pendente!", vbExclamation + vbOKOnly)
                                SendKeys("{SCROLLLOCK}", False)
                                Cancel = True
                                Exit Sub
                            End If
                        End If
                    End If
                    locMaterial(Row).qtdeMaterial = Value
                    If String.IsNullOrEmpty(mskSolicitacao.Text) Then
                        If CDec(locMaterial(Row).qtdeMaterial) = 0 Then
                            supSMsgBox("Campo de preenchimento Obrigatório.", vbExclamation + vbOKOnly)
                            SendKeys("{SCROLLLOCK}", False)
                            Cancel = True
                            Exit Sub
                        End If
                    End If

                    ' For lot-controlled materials, an early False return from
                    ' funOperacaoMatrizLoteLocal ends the handler without setting Cancel.
                    If locMaterial(Row).inControleVencimento Then
                        If Not funOperacaoMatrizLoteLocal(1, locMaterial(Row).cdMaterial, locLoteLocal) Then
                            Exit Sub
                        End If
                        ' Resets the global lot list to a single unused slot 0, since every loop
                        ' over it starts at index 1.
                        ReDim glbLoteMaterial(0)
                        'Teste para indice válido, se o indice for maior que o limite superior então não é válido.
                        For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterialVencimento, 1)
                            If locMaterialVencimento(locIndice).cdMaterial = locMaterial(Row).cdMaterial Then
                                ReDim Preserve glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1) + 1)
                                glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).lote = locMaterialVencimento(locIndice).lote
                                glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).dtValidade = locMaterialVencimento(locIndice).dtValidade
                                glbLoteMaterial(VB6ArrayMethods.UBound6(glbLoteMaterial, 1)).qtdeMaterial = locMaterialVencimento(locIndice).qtdeMaterial
                                locMaterialVencimento(locIndice).cdMaterial = 0
                                locMaterialVencimento(locIndice).lote = ""
                                locMaterialVencimento(locIndice).dtValidade = ""
                                locMaterialVencimento(locIndice).qtdeMaterial = ""
                            End If
                        Next locIndice
                        'Abaixo chama a tela de vencimento para verificar se o lote não está vencido 
                        If Not locMaterial(Row).inControleLocalFisico Then 'não tem local físico
                            ' Passes the dialog its input as an "@"-separated string: the
                            ' almoxarifado, the material and five "0" fields. For almoxarifado 3
                            ' and material 15 this gives "3@15@0@0@0@0@0".
                            glbParametro = mskcdAlmoxarifado.Text & "@" & locMaterial(Row).cdMaterial & "@" & "0" & "@" & "0" & "@" & "0" & "@" & "0" & "@" & "0"
                            glbdtMovimento = Nothing
                            glbInControleVenc = 0
                            ' A False result from the lot dialog rejects the quantity.
                            If Not funChamaJanelaVencimento("", "SAIDA", mskdtMovimento.FormattedText, locMaterial(Row).qtdeMaterial, locMaterial(Row).inControleLocalFisico, False) Then
                                SendKeys("{SCROLLLOCK}", False)
                                Cancel = True
                                Exit Sub
                            End If
                            If Not funOperacaoMatrizLoteLocal(0, locMaterial(Row).cdMaterial, locLoteLocal) Then
                                Exit Sub
                            End If
                            ' Appends the lots left in glbLoteMaterial after the dialog to
                            ' locMaterialVencimento, tagging each with the source almoxarifado and
                            ' the row's material.
                            For locIndice = 1 To VB6ArrayMethods.UBound6(glbLoteMaterial, 1)
                                ReDim Preserve locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1) + 1)
                                locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                                locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).cdMaterial = locMaterial(Row).cdMaterial
                                locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).lote = glbLoteMaterial(locIndice).lote
                                locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).dtValidade = glbLoteMaterial(locIndice).dtValidade
                                locMaterialVencimento(VB6ArrayMethods.UBound6(locMaterialVencimento, 1)).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial
                            Next locIndice
                        End If
                    End If
                    If locMaterial(Row).inControleLocalFisico Then
                        ' Same hand-over as for lots: this material's earlier location lines are
                        ' moved into the global array for the dialog and blanked in the local
                        ' array, with cdMaterial set to "0".
                        ReDim glbTranLocalFisico(0)
                        Dim locTransferenciaLocalFisico As clrTransferenciaLocalFisico
                        'Teste para indice válido, se o indice for maior que o limite superior então não é válido.
                        For locIndice = 1 To VB6ArrayMethods.UBound6(locTranLocalFisico, 1)
                            If locTranLocalFisico(locIndice).cdMaterial = locMaterial(Row).cdMaterial Then
                                ReDim Preserve glbTranLocalFisico(VB6ArrayMethods.UBound6(glbTranLocalFisico, 1) + 1)
                                glbTranLocalFisico(VB6ArrayMethods.UBound6(glbTranLocalFisico, 1)).cdLocalFisicoOrigem = locTranLocalFisico(locIndice).cdLocalFisicoOrigem
                                glbTranLocalFisico(VB6ArrayMethods.UBound6(glbTranLocalFisico, 1)).cdLocalFisicoDestino = locTranLocalFisico(locIndice).cdLocalFisicoDestino
                                glbTranLocalFisico(VB6ArrayMethods.UBound6(glbTranLocalFisico, 1)).dsLocalFisicoOrigem = locTranLocalFisico(locIndice).dsLocalFisicoOrigem
                                glbTranLocalFisico(VB6ArrayMethods.UBound6(glbTranLocalFisico, 1)).dsLocalFisicoDestino = locTranLocalFisico(locIndice).dsLocalFisicoDestino
                                glbTranLocalFisico(VB6ArrayMethods.UBound6(glbTranLocalFisico, 1)).qtdeMaterial = locTranLocalFisico(locIndice).qtdeMaterial
                                glbTranLocalFisico(VB6ArrayMethods.UBound6(glbTranLocalFisico, 1)).lote = locTranLocalFisico(locIndice).lote
                                glbTranLocalFisico(VB6ArrayMethods.UBound6(glbTranLocalFisico, 1)).dtValidade = locTranLocalFisico(locIndice).dtValidade

                                locTranLocalFisico(locIndice).cdMaterial = "0"
                                locTranLocalFisico(locIndice).cdLocalFisicoOrigem = ""
                                locTranLocalFisico(locIndice).cdLocalFisicoDestino = ""
                                locTranLocalFisico(locIndice).dsLocalFisicoOrigem = ""
                                locTranLocalFisico(locIndice).dsLocalFisicoDestino = ""
                                locTranLocalFisico(locIndice).qtdeMaterial = ""
                                locTranLocalFisico(locIndice).lote = ""
                                locTranLocalFisico(locIndice).dtValidade = ""
                            End If
                        Next locIndice
                        ' The location dialog gets the source and destination almoxarifados, the
                        ' material, the quantity and the date. Lot entry is enabled only for
                        ' lot-controlled materials. The destination location stays editable unless
                        ' the future-transfer option is selected.
                        locTransferenciaLocalFisico = supInicializaFormModal(Of frmTransferenciaLocalFisico, clrTransferenciaLocalFisico)()
                        With locTransferenciaLocalFisico
                            .TipoOperacao = "ALMOXARIFADO"
                            .AlmoxarifadoOrigem = mskcdAlmoxarifado.Text
                            .AlmoxarifadoDestino = mskcdAlmoxarifadoDestino.Text
                            .CodMaterial = locMaterial(Row).cdMaterial
                            .QuantidadeMat = locMaterial(Row).qtdeMaterial
                            .DataMovimento = mskdtMovimento.Text
                            If locMaterial(Row).inControleVencimento Then
                                .ControlaLote = True
                            Else
                                .ControlaLote = False
                            End If
                            If optFutura.Value Then
                                .LocalFisicoDestinoHabilitado = False
                            Else
                                .LocalFisicoDestinoHabilitado = True
                            End If
                        End With
                        ' The dialog is modal, so the loop below reads glbTranLocalFisico only
                        ' once the dialog has closed.
                        supAbreFormModal(locTransferenciaLocalFisico, "", True)
                        glbParametro = ""
                        ' Each line returned by the dialog is appended to locTranLocalFisico. A
                        ' lot is recorded only when the line carries one. Two location entries are
                        ' recorded per line: a "Saida" at the origin location and an "Entrada" at
                        ' the destination location, both under the source almoxarifado code and
                        ' with the same quantity.
                        For locIndice = 1 To VB6ArrayMethods.UBound6(glbTranLocalFisico, 1)
                            ReDim Preserve locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1) + 1)
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoOrigem = mskcdAlmoxarifado.Text
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoDestino = mskcdAlmoxarifadoDestino.Text
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdMaterial = locMaterial(Row).cdMaterial
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdLocalFisicoOrigem = glbTranLocalFisico(locIndice).cdLocalFisicoOrigem
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdLocalFisicoDestino = glbTranLocalFisico(locIndice).cdLocalFisicoDestino
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).dsLocalFisicoOrigem = glbTranLocalFisico(locIndice).dsLocalFisicoOrigem
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).dsLocalFisicoDestino = glbTranLocalFisico(locIndice).dsLocalFisicoDestino
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).qtdeMaterial = glbTranLocalFisico(locIndice).qtdeMaterial
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).lote = glbTranLocalFisico(locIndice).lote
                            locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).dtValidade = glbTranLocalFisico(locIndice).dtValidade
                            If glbTranLocalFisico(locIndice).lote <> "" Then
                                IncluiTabMaterialVencimento(mskcdAlmoxarifado.Text, locMaterial(Row).cdMaterial, glbTranLocalFisico(locIndice).lote, glbTranLocalFisico(locIndice).dtValidade, glbTranLocalFisico(locIndice).qtdeMaterial)
                            End If
                            IncluiTabMaterialLocalFisico("Saida", mskcdAlmoxarifado.Text, locMaterial(Row).cdMaterial, glbTranLocalFisico(locIndice).cdLocalFisicoOrigem, glbTranLocalFisico(locIndice).dsLocalFisicoOrigem, CDec(glbTranLocalFisico(locIndice).qtdeMaterial))
                            IncluiTabMaterialLocalFisico("Entrada", mskcdAlmoxarifado.Text, locMaterial(Row).cdMaterial, glbTranLocalFisico(locIndice).cdLocalFisicoDestino, glbTranLocalFisico(locIndice).dsLocalFisicoDestino, CDec(glbTranLocalFisico(locIndice).qtdeMaterial))
                        Next locIndice
                    Else
                        ' Without physical-location control, a single line is written for the full
                        ' quantity. Origin and destination both use the location returned by
                        ' funProcuracdLocalFisicoReduzido for the material, and the lot and
                        ' validity are blank.
                        ReDim Preserve locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1) + 1)
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoOrigem = mskcdAlmoxarifado.Text
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdAlmoxarifadoDestino = mskcdAlmoxarifadoDestino.Text
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdMaterial = locMaterial(Row).cdMaterial
                        ' Str6 behaves like the VB6 Str function and puts a leading space before
                        ' positive numbers; Trim removes it so the code can be looked up by
                        ' funProcuraDsLocalFisico.
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdLocalFisicoOrigem = Trim(VB6Methods.Str6(funProcuracdLocalFisicoReduzido(locMaterial(Row).cdMaterial)))
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdLocalFisicoDestino = Trim(VB6Methods.Str6(funProcuracdLocalFisicoReduzido(locMaterial(Row).cdMaterial)))
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).dsLocalFisicoOrigem = funProcuraDsLocalFisico(locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdLocalFisicoOrigem)
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).dsLocalFisicoDestino = funProcuraDsLocalFisico(locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdLocalFisicoDestino)
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).qtdeMaterial = locMaterial(Row).qtdeMaterial
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).lote = ""
                        locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).dtValidade = ""

                        ' The matching "Saida" and "Entrada" entries both use the same location
                        ' and the row's full quantity, so this case records a movement out of and
                        ' back into the same location.
                        IncluiTabMaterialLocalFisico("Saida", mskcdAlmoxarifado.Text, locMaterial(Row).cdMaterial, funProcuracdLocalFisicoReduzido(locMaterial(Row).cdMaterial), funProcuraDsLocalFisico(locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdLocalFisicoOrigem), CDec(locMaterial(Row).qtdeMaterial))
                        IncluiTabMaterialLocalFisico("Entrada", mskcdAlmoxarifado.Text, locMaterial(Row).cdMaterial, funProcuracdLocalFisicoReduzido(locMaterial(Row).cdMaterial), funProcuraDsLocalFisico(locTranLocalFisico(VB6ArrayMethods.UBound6(locTranLocalFisico, 1)).cdLocalFisicoOrigem), CDec(locMaterial(Row).qtdeMaterial))
                    End If
                    ' The save button is enabled by a valid quantity only when no solicitation
                    ' number is filled in.
                    If String.IsNullOrEmpty(mskSolicitacao.Text) Then
                        sbbButtonBar.Buttons("Grava").Enabled = True
                    End If
            End Select
        Catch ex As Exception
            ' Any error shows a translated message, closes the balance recordset if it is still
            ' open, and rejects the cell.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
            If rstSaldo IsNot Nothing Then rstSaldo.Close()
            Cancel = True
        End Try
    End Sub
End Class
