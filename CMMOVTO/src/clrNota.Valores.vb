' Validates and recalculates the value fields of a note form as the user types in them or leaves
' them: IPI percentage, material quantity, discount base, IPI base, IPI value, discount, freight,
' expense and unit price. Several handlers share the locMaterial array, which is iterated from
' index 1 to UBound6. They reuse the class fields locDiferenca and locIndice as scratch
' accumulator and counter, so neither keeps a value between handlers. When a value is rejected, a
' handler shows a message and calls supVoltaCampo or supVoltaCampoComSSTab on a control. Accepted
' discount, expense, freight and IPI values trigger subRecalculaTotalNota, and every handler
' reports exceptions through supRetornaErroTraduzido.
Imports CM.Comum
Imports [AS].Comum
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports System.Text

Partial Public Class clrNota
    Inherits SULibrary.SUControlador

    ''' <summary>
    ''' Passes the key code ByRef to supVerificaTeclasEspeciais, so that helper can change or cancel
    ''' the key before the control handles it.
    ''' </summary>
    Public Sub txtperIPI_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            supVerificaTeclasEspeciais(txtPerIPI, KeyCode)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef, so supInputNumerico can replace or drop the typed character for the IPI
    ''' percentage box.
    ''' </summary>
    Public Sub txtperIPI_KeyPress(ByRef KeyAscii As Short)
        Try
            supInputNumerico(txtPerIPI, KeyAscii)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when supNumericoPreenchido accepts txtPerIPI with its second argument
    ''' False. It also returns False when an exception is caught after the message is shown.
    ''' </summary>
    Private Function ValidaPerIPI() As Boolean
        Dim RetornoFuncao As Boolean = False
        Try
            If Not supNumericoPreenchido(txtPerIPI, False) Then Exit Function

            RetornoFuncao = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
        Return RetornoFuncao
    End Function

    Public Sub txtperIPI_Leave()
        Try
            ' A disabled IPI percentage box is not validated at all on leave.
            If Not txtPerIPI.Enabled Then Exit Sub
            If Not supValidaCampo(txtPerIPI) Then Exit Sub

            If Not ValidaPerIPI() Then Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Returns False on every early exit, including database failures, rejected quantities and
    ''' absent rows, and True only after all checks pass.
    ''' </summary>
    Private Function ValidaQtdeMaterial() As Boolean
        Dim snp As DAORecordset
        Dim sSQL As New StringBuilder
        Dim lvlSaldo As Decimal

        ValidaQtdeMaterial = False

        Try
            If Not supNumericoPreenchido(txtqtdeMaterial, False) Then Exit Function

            ' The balance checks against Saldo and Movimento run only while the Estorna button is
            ' enabled. The final service check below runs in every case.
            If sbbButtonBar.Buttons.Item("Estorna").Enabled = True Then
                sSQL.Clear()
                sSQL.AppendLine("SELECT sldQuantidade")
                sSQL.AppendLine("  FROM Saldo")
                sSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", CInt(mskcdAlmoxarifado.Text))
                sSQL.AppendLine("   AND cdMaterial = {0}", CInt(mskcdMaterial.Text))
                ' The If branch is empty: creating the recordset is the condition, and only the
                ' failure path acts.
                If supCreateRecordset(sSQL.ToString, DAOUseODBC.dbUseDefaultType, glbDatabase, glbDataBaseODBC, TipoRecordset.dbRecordSetTypeSnapshot, glbPlataforma, snp) Then
                Else
                    supVoltaCampo(txtqtdeMaterial)
                    Exit Function
                End If
                ' No Saldo row for this almoxarifado and material ends validation with False and
                ' no message.
                If snp.EOF Then
                    snp.Close()
                    Exit Function
                Else
                    sSQL.Clear()
                    sSQL.AppendLine("SELECT sldQuantidade")
                    sSQL.AppendLine("  FROM Movimento")
                    sSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", CInt(mskcdAlmoxarifado.Text))
                    sSQL.AppendLine("   AND cdOperacao = 7")
                    sSQL.AppendLine("   AND cdFornecedor = {0}", CLng(mskcdFornecedor.Text))
                    sSQL.AppendLine("   AND nrDocumento = {0}", fugAjustaCampoSQL(msknrNota.Text, enuContainerDataType.TYPE_STRING, False))
                    ' An empty series is replaced with a single space before it is embedded, so
                    ' the query matches rows stored with a blank series.
                    sSQL.AppendLine("   AND nrSerie = {0}", fugAjustaCampoSQL(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text), enuContainerDataType.TYPE_STRING, False))
                    sSQL.AppendLine("   AND cdMaterial = {0}", CInt(mskcdMaterial.Text))
                    If supCreateRecordset(sSQL.ToString, DAOUseODBC.dbUseDefaultType, glbDatabase, glbDataBaseODBC, TipoRecordset.dbRecordSetTypeSnapshot, glbPlataforma, snpMovimento) Then
                    Else
                        ' The Saldo recordset is already open at this point and must be closed
                        ' before leaving.
                        snp.Close()
                        supVoltaCampo(txtqtdeMaterial)
                        Exit Function
                    End If
                    ' No operation-7 movement for this supplier, document, series and material
                    ' also returns False silently.
                    If snpMovimento.EOF Then
                        snpMovimento.Close()
                        snp.Close()
                        Exit Function
                    Else
                        ' The check runs only when the quantity is lowered below the recorded
                        ' movement. For example, with 10 recorded and 6 typed, lvlSaldo is 4; a
                        ' Saldo of 3 gives 3 - 4 = -1 and the quantity is refused.
                        If snpMovimento("sldQuantidade").Value > TryParseDecimal(txtqtdeMaterial.Text, 0D) Then
                            lvlSaldo = snpMovimento("sldQuantidade").Value - TryParseDecimal(txtqtdeMaterial.Text, 0D)
                            If (snp("sldQuantidade").Value - lvlSaldo) < 0 Then
                                supSMsgBox("Quantidade não aceita. Saldo do Material ficaria negativo.", vbExclamation + vbOKOnly)
                                snp.Close()
                                snpMovimento.Close()
                                supVoltaCampo(txtqtdeMaterial)
                                Exit Function
                            End If
                        End If
                    End If
                    snp.Close()
                    snpMovimento.Close()
                    ' For the matching entry in locMaterial, looks for movements on or after
                    ' mskdtMovimento whose running balance would drop below zero once the quantity
                    ' difference is subtracted.
                    For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                        If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then
                            sSQL.Clear()
                            sSQL.AppendLine("SELECT cdMaterial")
                            sSQL.AppendLine("  FROM Movimento")
                            sSQL.AppendLine(" WHERE cdAlmoxarifado = {0}", CInt(mskcdAlmoxarifado.Text))
                            sSQL.AppendLine("   AND cdMaterial = {0}", CInt(mskcdMaterial.Text))
                            sSQL.AppendLine("   AND dtMovimento >= {0}", fugAjustaCampoSQL(mskdtMovimento.FormattedText, enuContainerDataType.TYPE_DATE, False))
                            sSQL.AppendLine("   AND (qtdeEntrada > 0 OR qtdeSaida > 0)")
                            ' The difference is the stored item quantity minus the typed one, for
                            ' example 10 - 6 = 4. It is passed through funConvNumAmericano before
                            ' going into the SQL text, and any movement with sldQuantidade below 4
                            ' is reported.
                            sSQL.AppendLine("   AND (sldQuantidade - ({0})) < 0", modCMLIB.funConvNumAmericano(CStr(TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0D) - TryParseDecimal(txtqtdeMaterial.Text, 0D))))
                            If sbbButtonBar.Buttons.Item("Estorna").Enabled = True Then
                                sSQL.AppendLine("   AND nrLancamento >= {0}", locnrLancamento)
                            End If
                            If supCreateRecordset(sSQL.ToString, DAOUseODBC.dbUseDefaultType, glbDatabase, glbDataBaseODBC, TipoRecordset.dbRecordSetTypeSnapshot, glbPlataforma, snpMovimento) Then
                            Else
                                supVoltaCampo(txtqtdeMaterial)
                                Exit Function
                            End If
                            If snpMovimento.EOF Then
                            Else
                                ' Only the first returned row is used: its dtMovimento is shown as
                                ' the date on which the balance would go negative.
                                supSMsgBox("Não é possível a gravação, pois o saldo do Material " & Chr(13) & mskcdMaterial.Text & " - " & funProcuraDaProduto(CInt(mskcdMaterial.Text), 1, 0) & Chr(13) & "ficaria negativo em " & VB6Methods.Format6(snpMovimento("dtMovimento").Value, "dd/mm/yyyy", 0, 0), vbExclamation + vbOKOnly)
                                snpMovimento.Close()
                                supVoltaCampo(txtqtdeMaterial)
                                Exit Function
                            End If
                            snpMovimento.Close()
                        End If
                    Next
                End If
            End If
            ' Every quantity also passes through clsNotaCompraService with the UG, almoxarifado,
            ' the Compra instrument type, the material and its description, the entry type from
            ' glfEntradaNota, and locPedido. A False result sends focus back to the quantity box.
            If Not clsNotaCompraService.QuantidadeMaterialEhValido(glfCDUG, CInt(mskcdAlmoxarifado.Text), enuTpInstrumentoContratual.Compra, CInt(mskcdMaterial.Text), lbldaMaterial.Caption, TryParseDecimal(txtqtdeMaterial.Text, 0D), clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota), locPedido) Then
                supVoltaCampo(txtqtdeMaterial)
                Exit Function
            End If

            ValidaQtdeMaterial = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

    Public Sub txtqtdeMaterial_Leave()
        Try
            If Not supValidaCampo(txtqtdeMaterial) Then Exit Sub

            ' A material code is required first, because ValidaQtdeMaterial converts
            ' mskcdMaterial.Text with CInt.
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                supSMsgBox("Material não informado.", vbExclamation + vbOKOnly)
                supVoltaCampo(txtqtdeMaterial)
                Exit Sub
            End If

            If Not ValidaQtdeMaterial() Then Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub txtvlBaseDesconto_Leave()
        Try
            If Not supValidaCampo(txtvlBaseDesconto) Then Exit Sub

            ' An empty box is given Val of its text, so it holds a number before
            ' supNumericoPreenchido is called with True.
            If String.IsNullOrEmpty(txtvlBaseDesconto.Text) Then txtvlBaseDesconto.Text = Val(txtvlBaseDesconto.Text)
            If Not supNumericoPreenchido(txtvlBaseDesconto, True) Then Exit Sub

            locDiferenca = 0
            ' Sums price times quantity over items flagged "S" in inDesconto. The running total is
            ' rounded to two places after each addition.
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If locMaterial(locIndice).inDesconto.Value = "S" Then
                    locDiferenca = locDiferenca + (TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0D) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0D))
                    locDiferenca = VB6Methods.Format6(locDiferenca, "0.00", 0, 0)
                End If
            Next

            ' The formatted sum is compared with the typed base. For example, items 3 × 12.50 and
            ' 2 × 5.00 flagged "S" require a base of 47.50.
            If VB6Methods.Format6(locDiferenca, "0.00", 0, 0) <> TryParseDecimal(txtvlBaseDesconto.Text, 0D) Then
                supSMsgBox("Valor da base do desconto não confere com o calculado.", vbExclamation + vbOKOnly)
                supVoltaCampo(txtvlBaseDesconto)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub txtvlBaseIPI_Leave()
        Try
            If Not supValidaCampo(txtvlBaseIPI) Then
                ' On a failed field check, Tab still moves focus to chkAplicacaoImediata on tab 4
                ' before exiting.
                If funPressionadoTab() Then supVoltaCampoComSSTab(SSTabNota, chkAplicacaoImediata, 4)
                Exit Sub
            End If

            If String.IsNullOrEmpty(txtvlBaseIPI.Text) Then txtvlBaseIPI.Text = Val(txtvlBaseIPI.Text)
            If Not supNumericoPreenchido(txtvlBaseIPI, True) Then Exit Sub

            locDiferenca = 0
            ' The IPI base includes every item whose perIPI parses to a nonzero value. Unlike the
            ' discount base, it is rounded only once, at the comparison.
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If TryParseDecimal(locMaterial(locIndice).perIPI, 0D) <> 0 Then
                    locDiferenca = locDiferenca + (TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0D) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0D))
                End If
            Next

            If VB6Methods.Format6(locDiferenca, "0.00", 0, 0) <> TryParseDecimal(txtvlBaseIPI.Text, 0D) Then
                supSMsgBox("Valor da base do IPI não confere com o calculado.", vbExclamation + vbOKOnly)
                supVoltaCampoComSSTab(SSTabNota, txtvlBaseIPI, 3)
                Exit Sub
            Else
                ' After a matching base, Tab goes to tab 4 when it is visible, and otherwise to
                ' the button bar.
                If funPressionadoTab() Then
                    If SSTabNota.TabVisible(4) Then
                        supVoltaCampoComSSTab(SSTabNota, chkAplicacaoImediata, 4)
                    Else
                        supVoltaCampo(sbbButtonBar)
                    End If
                End If
            End If


        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub txtvlDesconto_Leave()
        Try
            If Not supValidaCampo(txtvlDesconto) Then Exit Sub

            If String.IsNullOrEmpty(txtvlDesconto.Text) Then txtvlDesconto.Text = Val(txtvlDesconto.Text)
            If Not supNumericoPreenchido(txtvlDesconto, True) Then Exit Sub

            ' A positive discount may not exceed the total of items flagged "S". For example, a
            ' flagged total of 47.50 rejects a discount of 50.
            If TryParseDecimal(txtvlDesconto.Text, 0D) > 0 Then
                locDiferenca = 0
                For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                    If locMaterial(locIndice).inDesconto.Value = "S" Then
                        locDiferenca = locDiferenca + (TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0D) * TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0D))
                    End If
                Next

                If TryParseDecimal(locDiferenca) < TryParseDecimal(txtvlDesconto.Text, 0D) Then
                    supSMsgBox("O desconto não pode ser maior que o total de Materiais com desconto.", vbExclamation + vbOKOnly)
                    supVoltaCampo(txtvlDesconto)
                    Exit Sub
                End If
            End If

            ' locDiferenca now serves as a flag: 1 means no flagged item has been found, and it is
            ' cleared at the first "S". A positive discount with no flagged item is therefore
            ' refused.
            locDiferenca = 1
            If TryParseDecimal(txtvlDesconto.Text, 0D) > 0 Then
                For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                    If locMaterial(locIndice).inDesconto.Value = "S" Then
                        locDiferenca = 0
                        Exit For
                    End If
                Next
                If locDiferenca > 0 Then
                    supSMsgBox("Não existe Material com desconto.", vbExclamation + vbOKOnly)
                    supVoltaCampo(txtvlDesconto)
                    Exit Sub
                End If
            End If

            ' The note total is recalculated only after both discount checks pass.
            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub txtvlDespesa_Leave()
        Try
            If Not supValidaCampo(txtvlDespesa) Then Exit Sub

            If String.IsNullOrEmpty(txtvlDespesa.Text) Then txtvlDespesa.Text = Val(txtvlDespesa.Text)
            If Not supNumericoPreenchido(txtvlDespesa, True) Then Exit Sub

            ' An expense value is recalculated into the total as soon as it passes the numeric
            ' check; no cross-check is made.
            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub txtvlFrete_Leave()
        Try
            If Not supValidaCampo(txtvlFrete) Then Exit Sub

            If String.IsNullOrEmpty(txtvlFrete.Text) Then txtvlFrete.Text = Val(txtvlFrete.Text)
            If Not supNumericoPreenchido(txtvlFrete, True) Then Exit Sub

            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    Public Sub txtvlIPI_Leave()
        Try
            If Not supValidaCampo(txtvlIPI) Then Exit Sub

            If String.IsNullOrEmpty(txtvlIPI.Text) Then txtvlIPI.Text = Val(txtvlIPI.Text)
            If Not supNumericoPreenchido(txtvlIPI, True) Then Exit Sub

            locDiferenca = 0
            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                ' Expected IPI is the sum of price × quantity × perIPI / 100. For example, 4 ×
                ' 25.00 at 10% gives 10.00, and 3 × 7.00 at 5% gives 1.05, for a total of 11.05.
                locDiferenca = locDiferenca + ((TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario, 0D) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0D)) * TryParseDecimal(locMaterial(locIndice).perIPI, 0D)) / 100
            Next

            ' The computed IPI is formatted to three places and then to two before being compared
            ' with the typed value. Any difference refuses the value and keeps the total
            ' unchanged.
            If VB6Methods.Format6(VB6Methods.Format6(locDiferenca, "0.000", 0, 0), "0.00", 0, 0) <> TryParseDecimal(txtvlIPI.Text, 0D) Then
                supSMsgBox("Valor do IPI não confere com os percentuais.", vbExclamation + vbOKOnly)
                supVoltaCampo(txtvlIPI)
                Exit Sub
            End If

            subRecalculaTotalNota()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Same key filtering as the IPI percentage box, applied to the unit price.
    ''' </summary>
    Public Sub txtvlPrecoUnitario_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Try
            supVerificaTeclasEspeciais(txtvlPrecoUnitario, KeyCode)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try

    End Sub

    Public Sub txtvlPrecoUnitario_KeyPress(ByRef KeyAscii As Short)
        Try
            supInputNumerico(txtvlPrecoUnitario, KeyAscii)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ValidaPerIPI: True only when supNumericoPreenchido accepts the unit price with
    ''' False.
    ''' </summary>
    Private Function ValidaVlPrecoUnitario() As Boolean
        Dim RetornoFuncao As Boolean = False
        Try
            If Not supNumericoPreenchido(txtvlPrecoUnitario, False) Then Exit Function

            RetornoFuncao = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
        Return RetornoFuncao
    End Function

    ''' <summary>
    ''' Unit price is checked only for being filled in numerically; no total is recalculated here.
    ''' </summary>
    Public Sub txtvlPrecoUnitario_Leave()
        Try
            If Not supValidaCampo(txtvlPrecoUnitario) Then Exit Sub

            If Not ValidaVlPrecoUnitario() Then Exit Sub

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

End Class
