' Drives the data-entry screen for a supplier note (header fields, a material grid and an order
' grid) on top of the SUControlador base. Header fields are validated as focus leaves them, and
' each one is disabled once accepted. Accepting the issue date unlocks the tab control and loads
' the material grid. The grids draw their cells on demand from the shared lists locMaterial and
' locPedido, and modal screens opened from material cells hand those lists out and take back the
' edited versions. Received quantities typed into the order grid are checked against the quantity
' still outstanding in the ItemPedido table.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrNotaBens
    Inherits SULibrary.SUControlador

#Region " Controles "






#End Region

#Region " Cadastro "

#Region " Forms Events "

    Public Sub mskdtEmissao_Leave()
        Try
            ' The movement date, supplier, movement date and note number are re-checked here
            ' because focus can reach the issue date without passing through their own Leave
            ' handlers; any gap stops the sequence before the tabs are unlocked.
            If Not supValidaCampo(mskdtEmissao) Then Exit Sub
            If Not supValidaData(mskdtMovimento, locData) Then Exit Sub
            If Not supCampoPreenchido(mskcdFornecedor) Then Exit Sub
            If Not supCampoPreenchido(mskdtMovimento) Then Exit Sub
            If Not supCampoPreenchido(msknrNota) Then Exit Sub

            If Not ValidaDtEmissao() Then Exit Sub
            ' The header is locked as it is accepted, so disabling the issue date and enabling the
            ' tabs moves the user from the header to item entry; tab 0 is selected and the
            ' material grid is redrawn from locMaterial.
            mskdtEmissao.Enabled = False
            tabAbas.Enabled = True
            tabAbas.Tab = 0
            trgMaterial.Refresh(0)
        Catch
            ExibeException(Nothing)
        End Try
    End Sub

#End Region

#Region " Validações "

    ''' <summary>
    ''' Runs every header check in screen order and stops at the first failure, so only one message
    ''' is shown. The managing-unit and CFOP checks run only when those fields are visible. An
    ''' exception also yields False.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        ValidaCampos = False

        Try
            If Not ValidaDtMovimento() Then Exit Function
            If mskcdUnidadeGestora.Visible Then
                If Not ValidaCdUnidadeGestora() Then Exit Function
            End If
            If Not ValidaCdFornecedor() Then Exit Function
            If Not ValidaNrNota() Then Exit Function
            If Not ValidaNrSerie(False, Nothing) Then Exit Function
            If mskcdCFOP.Visible Then
                If Not ValidaCdCFOP() Then Exit Function
            End If
            If Not ValidaDtEmissao() Then Exit Function
            ValidaCampos = True

        Catch ex As Exception
            ExibeException(Nothing)
            ValidaCampos = False
        End Try
    End Function

    Private Function ValidaDtMovimento() As Boolean
        ValidaDtMovimento = False

        Try
            If Not supValidaData(mskdtMovimento, locData) Then Exit Function
            ' A movement date that passes the format check is still rejected when funDataMaior
            ' returns True.
            If funDataMaior(mskdtMovimento) Then
                Exit Function
            End If
            ValidaDtMovimento = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    Public Sub mskdtMovimento_Leave()
        Try
            If Not supValidaCampo(mskdtMovimento) Then Exit Sub

            If Not ValidaDtMovimento() Then Exit Sub
            mskdtMovimento.Enabled = False

            ' Only for prefectures whose state is ES or RJ does focus go straight to the
            ' managing-unit code, since that field is not used elsewhere.
            If glbPrefeitura.sgUF = "ES" Or glbPrefeitura.sgUF = "RJ" Then
                supVoltaCampo(mskcdUnidadeGestora)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' The note number must be filled and must pass the numeric check; the False argument is passed
    ''' through to supNumericoPreenchido unchanged.
    ''' </summary>
    Private Function ValidaNrNota() As Boolean
        ValidaNrNota = False

        Try
            If Not supCampoPreenchido(msknrNota) Then Exit Function
            If Not supNumericoPreenchido(msknrNota, False) Then Exit Function
            ValidaNrNota = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    Public Sub msknrNota_Leave()
        Try
            If Not supValidaCampo(msknrNota) Then Exit Sub
            ' A note number is not accepted until a supplier code is filled.
            If Not supCampoPreenchido(mskcdFornecedor) Then Exit Sub

            If Not ValidaNrNota() Then Exit Sub
            msknrNota.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try
    End Sub

#End Region


#Region " trgPedido e Eventos "

    Private Sub subExclusaoPedido()

        Try
            ' Grid rows start at 1 while locPedido starts at 0, and RowIndex 0 means no row is
            ' selected. For example, RowIndex 3 removes locPedido(2); the row count is then reset
            ' to the list size before the grid is redrawn.
            If trgPedido.RowIndex > 0 Then
                locPedido.RemoveAt(trgPedido.RowIndex - 1)
                trgPedido.Rows = locPedido.Count
                trgPedido.Refresh(0)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#End Region

#End Region

#Region " Material e Eventos"

    Public Sub trgMaterial_ButtonClick()

        Try

            ' locMaterial is indexed directly by the grid row, unlike locPedido, which is offset
            ' by one.
            If trgMaterial.ColumnIndex = 4 Then '->para buscar nrEmpenho de um material

                If Not glbInIntegradoPP Then
                    Dim mdlEmpenhoMaterial As clrEmpenhoMaterial
                    ' The modal receives the row's material, quantity, movement date and supplier,
                    ' plus the whole locEmpenhoMaterial list. After the modal closes, the list and
                    ' the chosen empenho number are read back, so edits made in the modal replace
                    ' the local state.
                    mdlEmpenhoMaterial = supInicializaFormModal(Of frmEmpenhoMaterial, clrEmpenhoMaterial)()
                    mdlEmpenhoMaterial.IntegradoCP = False
                    mdlEmpenhoMaterial.cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
                    mdlEmpenhoMaterial.dsMaterial = locMaterial(trgMaterial.RowIndex).nmMaterial
                    mdlEmpenhoMaterial.nrEmpenho = locMaterial(trgMaterial.RowIndex).nrEmpenho
                    ' Unparsable quantity or supplier text becomes 0 rather than raising an error.
                    mdlEmpenhoMaterial.qtdeEmpenho = TryParseDecimal(locMaterial(trgMaterial.RowIndex).qtdeMaterial, 0)
                    mdlEmpenhoMaterial.dtMovimento = TryParseDate(mskdtMovimento.Text)
                    mdlEmpenhoMaterial.cdFornecedor = TryParseInteger(mskcdFornecedor.Text, 0)
                    mdlEmpenhoMaterial.ConsultaEmpenho = False

                    mdlEmpenhoMaterial.EmpenhoMaterial = locEmpenhoMaterial
                    supAbreFormModal(mdlEmpenhoMaterial, "", True)
                    locEmpenhoMaterial = mdlEmpenhoMaterial.EmpenhoMaterial
                    locMaterial(trgMaterial.RowIndex).nrEmpenho = mdlEmpenhoMaterial.nrEmpenho
                    ' The selected row is saved before Refresh(0) and restored afterwards, so the
                    ' cursor stays on the edited material.
                    Dim i = trgMaterial.RowIndex
                    trgMaterial.Refresh(0)
                    trgMaterial.RowIndex = i
                Else
                    supSMsgBox(String.Format("Função não disponivel quando há integração com {0}.", "GARMETIX PP"), vbExclamation)
                End If

            ElseIf trgMaterial.ColumnIndex = 5 Then '->para alterar qtdeRecebida pedido
                ' The order list is handed to the modal together with the row's material and
                ' quantity, and the returned list replaces locPedido. Received quantities are
                ' therefore edited there, not in this grid.
                Dim mdlPedidoRequisicaoMaterial As clrPedidoRequisicaoMaterial
                mdlPedidoRequisicaoMaterial = supInicializaFormModal(Of frmPedidoRequisicaoMaterial, clrPedidoRequisicaoMaterial)()
                mdlPedidoRequisicaoMaterial.Pedido = locPedido
                mdlPedidoRequisicaoMaterial.cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
                mdlPedidoRequisicaoMaterial.qtdeMaterial = locMaterial(trgMaterial.RowIndex).qtdeMaterial
                supAbreFormModal(mdlPedidoRequisicaoMaterial, "", True)
                locPedido = mdlPedidoRequisicaoMaterial.Pedido

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub trgMaterial_DblClick()
        Try
            ' Row 0 holds no material, so a double click there does nothing.
            If trgMaterial.RowIndex = 0 Then Exit Sub

            mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
            mskcdMaterial.Description = locMaterial(trgMaterial.RowIndex).nmMaterial

            txtsgUnidade.Text = locMaterial(trgMaterial.RowIndex).NmUnidade
            ' "Possui" is a marker rather than an empenho number, so the field is cleared instead
            ' of showing it.
            If locMaterial(trgMaterial.RowIndex).nrEmpenho = "Possui" Then
                txtnrEmpenho.Clear()
            Else
                txtnrEmpenho.Text = locMaterial(trgMaterial.RowIndex).nrEmpenho
            End If
            ' Values are formatted with the same masks the grid uses: the quantity uses the
            ' configured material mask, the price four decimals and IPI two. The discount checkbox
            ' is ticked only when the flag is "S". The cursor then moves to the material code on
            ' tab 1.
            txtqtdeMaterial.Text = Format6(locMaterial(trgMaterial.RowIndex).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Material), 0, 0)
            txtvlPrecoUnitario.Text = Format6(locMaterial(trgMaterial.RowIndex).vlPrecoUnitario, "0.0000", 0, 0)
            txtPerIPI.Text = Format6(locMaterial(trgMaterial.RowIndex).perIPI, "0.00", 0, 0)
            chkinDesconto.Value = If(locMaterial(trgMaterial.RowIndex).inDesconto.Value = "S", 1, 0)

            supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub


    ''' <summary>
    ''' The grid asks for each cell as it draws. Value is filled from locMaterial(Row) by column
    ''' number, and column numbers not listed leave Value untouched.
    ''' </summary>
    Public Sub trgMaterial_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgMaterial.Fetch

        Try

            Select Case col

                Case 1
                    Value = Format6(locMaterial(Row).cdMaterial, "0", 0, 0)

                Case 2
                    Value = locMaterial(Row).nmMaterial

                Case 3
                    Value = locMaterial(Row).NmUnidade

                Case 4
                    Value = locMaterial(Row).nrEmpenho

                Case 5
                    Value = Format6(locMaterial(Row).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.Material), 0, 0)

                Case 6
                    Value = Format6(locMaterial(Row).vlPrecoUnitario, "0.0000", 0, 0)

                Case 7
                    ' Column 7 is computed rather than stored: quantity times unit price, rounded
                    ' for display to two decimals. For example, 2.5 × 4.0000 shows 10.00.
                    Value = Format6(CDec(locMaterial(Row).qtdeMaterial) * CDec(locMaterial(Row).vlPrecoUnitario), "0.00", 0, 0)

                Case 8
                    Value = Format6(locMaterial(Row).perIPI, "0.00", 0, 0)

                Case 9
                    Value = locMaterial(Row).inDesconto.Value

            End Select

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            If KeyCode = vbKeyDelete And UBound6(locMaterial, 1) > 0 Then
                Exit Sub
            End If
            ' Enter loads the selected row into the edit fields like a double click does, but
            ' quantity, price and IPI are copied as raw values without the display masks.
            If KeyCode = vbKeyReturn Then
                If locMaterial(trgMaterial.RowIndex).nrEmpenho = "Possui" Then
                    txtnrEmpenho.Clear()
                Else
                    txtnrEmpenho.Text = locMaterial(trgMaterial.RowIndex).nrEmpenho
                End If

                mskcdMaterial.Text = locMaterial(trgMaterial.RowIndex).cdMaterial
                mskcdMaterial.Description = locMaterial(trgMaterial.RowIndex).nmMaterial
                txtsgUnidade.Text = locMaterial(trgMaterial.RowIndex).NmUnidade
                txtqtdeMaterial.Text = locMaterial(trgMaterial.RowIndex).qtdeMaterial
                txtvlPrecoUnitario.Text = locMaterial(trgMaterial.RowIndex).vlPrecoUnitario
                txtPerIPI.Text = locMaterial(trgMaterial.RowIndex).perIPI
                chkinDesconto.Value = If(locMaterial(trgMaterial.RowIndex).inDesconto.Value = "S", 1, 0)
                supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#End Region

#Region " Pedido e Eventos "

    ''' <summary>
    ''' Cell changes, clicks and focus are delegated to the shared sup helpers so that this grid
    ''' behaves like the others.
    ''' </summary>
    Public Sub trgPedido_CellChange()

        Try
            supTGCellChange(trgPedido)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub trgPedido_Click()

        Try
            supVoltaCampo(trgPedido)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Grid rows are 1-based, so row N reads locPedido(N - 1).
    ''' </summary>
    Public Sub trgPedido_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgPedido.Fetch

        Dim locItemPedido As clsPedido

        Try
            locItemPedido = locPedido(Row - 1)

            Select Case col

                Case 1
                    Value = locItemPedido.nrPedido
                Case 2
                    ' Columns 2 and 3 depend on whether column 1 is visible. When it is hidden
                    ' they show the authorization year and number; otherwise they show the order
                    ' date and requisition number.
                    If Not trgPedido.Column(1).Visible Then
                        Value = locItemPedido.dtAnoAutorizacao
                    Else
                        Value = locItemPedido.dtPedido
                    End If
                Case 3
                    If Not trgPedido.Column(1).Visible Then
                        Value = locItemPedido.nrAutorizacao
                    Else
                        Value = locItemPedido.nrRequisicao
                    End If
                Case 4
                    Value = locItemPedido.nmMaterial
                Case 5
                    Value = Format6(locItemPedido.qtdePedida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.PedidoQtde), 0, 0)
                Case 6
                    Value = Format6(locItemPedido.qtdeCancelada, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.PedidoQtde), 0, 0)
                Case 7
                    Value = Format6(locItemPedido.qtdeRecebida, glbMascaraQtdeMaterial.Mascara(enuTipoMascara.PedidoQtde), 0, 0)

            End Select

        Catch
            ExibeException(Nothing)
        End Try

    End Sub

    Public Sub trgPedido_Enter()

        Try
            ' An empty order grid cannot take focus usefully, so focus goes to the order-number
            ' field when that field is enabled.
            If trgPedido.Rows = 0 Then
                If txtnrPedido.Enabled Then
                    supVoltaCampo(txtnrPedido)
                End If
            Else
                supTGGotFocus(trgPedido)
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    Public Sub trgPedido_RowDelete(ByVal Row As Integer)
        subExclusaoPedido()
    End Sub

    ''' <summary>
    ''' Only non-empty edits in column 7 (received quantity) are checked; every other column is
    ''' accepted as typed.
    ''' </summary>
    Public Sub trgPedido_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgPedido.CellValidate

        Dim locItemPedido As clsPedido
        Dim rs As DAORecordset
        Dim QtdeRestante As Decimal

        Try
            If col = 7 And Value <> "" Then
                locItemPedido = locPedido(Row - 1)
                '->Verifica se a quantidade do item a ser recebido (no momento do cadastro da nota) não ultrapassa a quantidade pedida
                glbSQL = "SELECT (qtdePedida - qtdeRecebida) as qtdeRestante FROM ItemPedido WHERE cdAlmoxarifado= 0"
                glbSQL += " AND nrPedido = '" & Replace(locItemPedido.nrPedido, "'", "''") & "'"
                glbSQL += " AND cdMaterial = " & locItemPedido.cdMaterial

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.tpPadrao, glbPlataforma, rs) Then Exit Sub

                ' The recordset is closed in Finally, so it is released even if reading
                ' qtdeRestante fails.
                Try
                    QtdeRestante = rs("qtdeRestante").Value
                Finally
                    rs.Close()
                End Try

                ' The limit is the quantity already saved for this note plus what is still
                ' outstanding in the table. For example, saved 6 and outstanding 4 give a limit of
                ' 10: typing 10 is accepted and 10.5 is rejected.
                If TryParseDecimal(Value, 0) > (locItemPedido.qtdeRecebidaGravada + QtdeRestante) Then
                    supSMsgBox("Quantidade recebida é maior que a pedida.", vbExclamation)
                    SendKeys("{HOME}", False)
                    ' Cancel keeps the cell in edit so the rejected value is not stored in locItemPedido,
                    ' and HOME moves the caret to the start of the cell for retyping.
                    Cancel = True
                    Exit Sub
                End If
                ' The accepted value is stored in the order item and then written back to the cell
                ' with two decimals, so the grid shows the normalized number.
                locItemPedido.qtdeRecebida = TryParseDecimal(Value, 0)
                Value = locItemPedido.qtdeRecebida

                Value = Str6(Format6(locItemPedido.qtdeRecebida, "0.00", 0, 0))

                ' After a valid quantity, focus returns to the order-number field, or to the issue
                ' date when that field is disabled.
                If txtnrPedido.Enabled Then
                    supVoltaCampo(txtnrPedido)
                Else
                    supVoltaCampo(mskdtEmissao)
                End If
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#End Region


#Region " Cadastro "

#Region " Validações "

    ''' <summary>
    ''' Checks the material entry in screen order (empenho, material code, quantity, unit price,
    ''' IPI) and stops at the first failure. An exception leaves the result False.
    ''' </summary>
    Private Function ValidaCamposMaterial() As Boolean
        ValidaCamposMaterial = False

        Try
            If Not ValidaNrEmpenho() Then Exit Function
            If Not ValidaCdMaterial(False) Then Exit Function
            If Not ValidaQtdeMaterial() Then Exit Function
            If Not ValidaVlPrecoUnitario() Then Exit Function
            If Not ValidaPerIPI() Then Exit Function

            ValidaCamposMaterial = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    Private Function ValidaNrEmpenho() As Boolean
        ValidaNrEmpenho = False

        Try

            ' A blank empenho number is allowed. A non-blank one that fails funEmpValidaNrEmpenho
            ' is cleared, and focus returns to it on tab 1 so the user can retype it.
            If Trim(txtnrEmpenho.Text) <> "" Then

                If Not funEmpValidaNrEmpenho(txtnrEmpenho.Text, "") Then
                    tabAbas.Tab = 1
                    txtnrEmpenho.Clear()
                    supVoltaCampo(txtnrEmpenho)
                    Exit Function
                End If

            End If
            ValidaNrEmpenho = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    Public Sub txtnrEmpenho_Leave()

        Try
            If Not supValidaCampo(txtnrEmpenho) Then Exit Sub

            If funPressionadoShiftTab() Then
                supVoltaCampo(chkCarregaItens) 'para evitar o loop entre os campos
                Exit Sub
            End If

            ' The result is ignored here, because a failed check already cleared the field and
            ' moved focus back to it.
            ValidaNrEmpenho()

        Catch
            ExibeException(Nothing)
        End Try

    End Sub

#End Region

#End Region


End Class
