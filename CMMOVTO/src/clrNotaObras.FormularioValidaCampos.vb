' Drives the header and item entry of a purchase note form. Each header field's Leave handler
' validates it and then locks it, in the order supplier, movement date, note number, emission
' date. Only a valid emission date enables the item tabs. ValidaCampos runs the same field checks
' again in that order before the whole form is accepted. The product check works against the
' shared locMaterial and locPedido collections and the locIncluiMaterialFornecedor flag, which the
' grid button dialogs and the exclusion routine also read and replace.
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports System.Text

Partial Public Class clrNotaObras
    Inherits SUControlador

    'variáveis manipulação base dados


#Region " Form_Load "
    Public Sub sbbButtonBar_Limpa()

        subLimpaForm()

    End Sub

    ''' <summary>
    ''' Prepares the form when it opens: sets the first-load flag, reads the loading mode parameter,
    ''' applies button permissions, and shows or hides fields to suit the current setup.
    ''' </summary>
    Public Sub Form_Load()

        Try

            locPrimeiraVez = True

            modXLIB.funMudaHelp(Form)

            ' Val turns a missing or non-numeric parameter into 0, so the loading mode falls back
            ' to zero rather than raising an error.
            glfFormaCarregamento = Val(funLeParametro("inTipoSelecaoAutorizacaoCompra"))

            modSULIB.supAtribuiPermissaoBotoes(Form)

            modSULIB.supTornaLabelTransparente(Form)

            'integraçao com lei de licitações
            If glbinIntegradoLC Then
                mskAnoAutorizacao.Visible = True
                mskNrAutorizacao.Visible = True
            Else
                mskAnoAutorizacao.Visible = False
                mskNrAutorizacao.Visible = False
            End If

            'Caso seja uma UG diferente do DF, não visualiza o CFOP
            modSULIB.supCentralizaForm(Form)

            ' The CFOP field stays visible only for this one UF code; ValidaCampos checks its
            ' visibility to decide whether CFOP is required.
            If glbcdUF <> 23 Then
                mskcdCFOP.Visible = False
            End If

        Catch ex As Exception

            modSULIB.supSMsgBox(modSULIB.supRetornaErroTraduzido(Err, True), vbCritical)

        End Try

    End Sub

    ''' <summary>
    ''' Closes each module-level recordset that has been opened; the null checks allow the form to
    ''' close before any of them was created.
    ''' </summary>
    Public Sub Form_Unload(ByRef Cancel As Short)

        Try

            If snpxRef IsNot Nothing Then
                snpxRef.Close()
            End If

            If snpPedido IsNot Nothing Then
                snpPedido.Close()
            End If

            If snpMovimento IsNot Nothing Then
                snpMovimento.Close()
            End If

            If snpItemEntregue IsNot Nothing Then
                snpItemEntregue.Close()
            End If

        Catch ex As Exception
            supTrataErro(Err, Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Looks for a movement row for this supplier and commitment number that has no matching row of
    ''' launch type 2 for the same process year, number, type, supplier and commitment.
    ''' </summary>
    Private Function funIntProcuraEmpenho(ByVal pcdFornecedor As String,
                                          ByVal pnrEmpenho As String) As Short

        Dim snpEmpenho As DAORecordset

        ' Without integration the function returns -1, which is the same Short value that True
        ' converts to below, so callers cannot tell this case from a match.
        If Not glbinIntegradoLC Then
            Return -1
        End If

        ' The first handler covers only the default assignment; the second covers the query and
        ' recordset steps.
        On Error GoTo trata_erro1

        funIntProcuraEmpenho = False

        On Error GoTo trata_erro

        glbSQL = "SELECT * FROM MovimentoIntegracaoPedidoLCCP "
        glbSQL = glbSQL & " WHERE cdFornecedor = " & pcdFornecedor
        ' Single quotes are doubled so that a commitment number containing a quote stays inside
        ' the SQL literal.
        glbSQL = glbSQL & " AND nrEmpenho = '" & Replace(pnrEmpenho, "'", "''") & "'"
        glbSQL = glbSQL & " AND NOT EXISTS"
        glbSQL = glbSQL & " (SELECT * FROM MovimentoIntegracaoPedidoLCCP AS T1"
        glbSQL = glbSQL & " WHERE T1.dtAnoProcesso = MovimentoIntegracaoPedidoLCCP.dtAnoProcesso"
        glbSQL = glbSQL & " AND T1.nrProcesso = MovimentoIntegracaoPedidoLCCP.nrProcesso"
        glbSQL = glbSQL & " AND T1.cdTipoProcesso = MovimentoIntegracaoPedidoLCCP.cdTipoProcesso"
        glbSQL = glbSQL & " AND T1.cdFornecedor = MovimentoIntegracaoPedidoLCCP.cdFornecedor"
        glbSQL = glbSQL & " AND T1.nrEmpenho = MovimentoIntegracaoPedidoLCCP.nrEmpenho"
        glbSQL = glbSQL & " AND T1.idTipoLancamento = 2)"

        ' If the recordset cannot be created, the function exits and the caller gets the default 0
        ' (False).
        If Not supCreateRecordset(glbSQL, 0, glbDataBaseLC, glbDataBaseODBCLC, TipoRecordset.snpWrk, glbPlataforma, snpEmpenho) Then
            Exit Function
        End If

        ' No qualifying row means no open commitment, so the function returns 0 after closing the
        ' recordset.
        If snpEmpenho.EOF Then
            snpEmpenho.Close()
            Exit Function
        End If

        snpEmpenho.Close()

        Return True

trata_erro:

        supSMsgBox(String.Format("Aconteceu o seguinte erro na tentativa de ler a movimentação do {0}", "GARMETIX LC") & vbCr & Err.Number & "-" & supRetornaErroTraduzido(Err, False), vbExclamation)

        snpEmpenho.Close()

        Exit Function

trata_erro1:

        supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

        Return False

    End Function

#End Region


#Region " Validações "

    ''' <summary>
    ''' Runs the header validators in screen order and stops at the first failure, which leaves the
    ''' result False; each validator shows its own message and puts focus back on its field.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        Try

            Dim snpSerie As DAORecordset

            If Not ValidaCdFornecedor() Then Exit Function
            If Not ValidaDtMovimento() Then Exit Function
            If Not ValidaNrNota() Then Exit Function
            ' The series recordset is passed in for ValidaNrSerie to fill; this method never reads
            ' it.
            If Not ValidaNrSerie(False, snpSerie) Then Exit Function

            'Obrigatório somente na UG DF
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

    ''' <summary>
    ''' Requires a supplier code, looks up its name and rejects codes that have no name; otherwise
    ''' the corporate registry service also checks the supplier.
    ''' </summary>
    Private Function ValidaCdFornecedor() As Boolean

        ValidaCdFornecedor = False

        'Código do Fornecedor
        If Not supCampoPreenchido(mskcdFornecedor) Then
            Exit Function
        End If

        'pegar a descrição do fornecedor
        mskcdFornecedor.Description = funProcuraNmFornecedor(mskcdFornecedor.Text)

        'teste para ver se existe
        If String.IsNullOrWhiteSpace(mskcdFornecedor.Description) Then
            supSMsgBox("Fornecedor não cadastrado.", vbExclamation)
            supVoltaCampo(mskcdFornecedor)
            Exit Function
        Else

            Call clsCadastroCorporativoService.ValidaFornecedor(mskcdFornecedor.Text, mskcdFornecedor)
        End If

        ValidaCdFornecedor = True

    End Function
    ''' <summary>
    ''' After a valid supplier, the supplier field and its registration button are locked and the
    ''' movement date is filled in from the lookup.
    ''' </summary>
    Public Sub mskcdFornecedor_Leave()

        Try

            If Not supValidaCampo(mskcdFornecedor) Then
                Exit Sub
            End If

            If Not ValidaCdFornecedor() Then
                Exit Sub
            End If

            mskcdFornecedor.Enabled = False
            cmdCadFornecedor.Enabled = False

            mskdtMovimento.Text = funProcuraDtMovimento(0)

        Catch ex As Exception
            ExibeException(Nothing)
        End Try

    End Sub

    ''' <summary>
    ''' Checks the typed product and fills the item fields. The product must exist with tpMaterial
    ''' 3, pass the material checks and be allowed for the order. The supplier must also supply it,
    ''' unless the user agrees to enable it. The isLeave flag controls whether quantities and prices
    ''' are copied from the orders or from the items already entered.
    ''' </summary>
    Private Function ValidaCdMaterial(isLeave As Boolean) As Boolean

        Dim snpMsg As DAORecordset

        Dim sqlMsg As New StringBuilder

        ValidaCdMaterial = False

        Try

            If Not supCampoPreenchido(mskcdMaterial) Then
                Exit Function
            End If

            ' Val normalizes the code before it goes into the SQL and comparisons; for example
            ' "0015" becomes "15".
            mskcdMaterial.Text = Val(mskcdMaterial.Text)

            sqlMsg.Clear()
            sqlMsg.AppendLine("SELECT *")
            sqlMsg.AppendLine("  FROM Produto")
            sqlMsg.AppendLine(String.Format(" WHERE cdMaterial = {0}", mskcdMaterial.Text))
            sqlMsg.AppendLine("   AND tpMaterial = 3")

            If Not supCreateRecordset(sqlMsg.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpWrk, glbPlataforma, snpMsg) Then
                supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)
                Exit Function
            End If

            'Verifica se há material com este código
            If snpMsg.EOF Then
                supSMsgBox("Produto não cadastrado ou não é Obras e Serviços.", vbExclamation)
                supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)
                snpMsg.Close()
                Exit Function
            End If

            'Verifica dados do material
            If Not funVerificaMaterial(mskcdMaterial.Text) Then
                supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)
                snpMsg.Close()
                Exit Function
            End If

            ' Checks the product against the current unit and the selected orders, using the entry
            ' type derived from glfEntradaNota.
            If Not clsNotaCompraService.MaterialEhValido(0,
                                                         glfCodigoUnidadeGestora,
                                                         mskcdMaterial.Text,
                                                         enuTpInstrumentoContratual.tpInstrumentoPedido,
                                                         Me.locPedido,
                                                         clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota)) Then

                supVoltaCampo(mskcdMaterial)

                snpMsg.Close()

                Exit Function
            End If

            'não vai no fornecedor e não traz empenhado caso não seja uma exclusão
            Dim copiaPedido As Boolean = False

            ' Quantities are filled only when orders are loaded and the call comes from the
            ' field's Leave event.
            If locPedido.Count > 0 Then

                If isLeave Then

                    ' While the Exclui button is disabled, quantities come from the orders.
                    ' Otherwise they come from the items already in locMaterial.
                    If Not sbbButtonBar.Buttons.Item("Exclui").Enabled Then

                        Dim totalEmpenhado As Decimal = 0.0

                        ' Sums qtdeRecebida over every order line for this product. For example,
                        ' lines with 3 and 2 give a quantity of 5.00, and the unit price is taken
                        ' from the last matching line.
                        For Each pedido As clsPedido In locPedido

                            If TryParseInteger(mskcdMaterial.Text, 0) = pedido.cdMaterial Then
                                totalEmpenhado = totalEmpenhado + pedido.qtdeRecebida
                                Me.txtvlPrecoUnitario.Text = VB6Methods.Format6(pedido.vlUnitario, "0.0000", 0, 0)
                            End If

                        Next

                        Me.txtqtdeMaterial.Text = VB6Methods.Format6(totalEmpenhado, "0.00", 0, 0)

                    Else

                        ' locMaterial is read from index 1, so position 0 is not used as an item.
                        For locContador = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                            'procura o material na matriz para trazer os dados deste 'fornecedor'
                            If Val(mskcdMaterial.Text) = Val(locMaterial(locContador).cdMaterial) Then
                                txtqtdeMaterial.Text = VB6Methods.Format6(locMaterial(locContador).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(0), 0, 0)
                                Me.txtvlPrecoUnitario.Text = VB6Methods.Format6(locMaterial(locContador).vlPrecoUnitario, "0.0000", 0, 0)
                                Me.txtPerIPI.Text = VB6Methods.Format6(locMaterial(locContador).perIPI, "0.00", 0, 0)

                                chkinDesconto.Value = If(locMaterial(locContador).inDesconto.Value = "S", 1, 0)
                            End If

                        Next

                    End If
                End If
            End If

            'passar o nome para a interface
            mskcdMaterial.Description = snpMsg("daMaterial").Value

            txtsgUnidade.Text = funProcuraSgUnidadeMedidaMaterial(mskcdMaterial.Text)

            snpMsg.Close()

            'se já verificou não mais vai pedir para incluir este material
            If locIncluiMaterialFornecedor = False Then

                sqlMsg.Clear()
                sqlMsg.AppendLine("SELECT cdMaterial")
                sqlMsg.AppendLine("  FROM MaterialFornecedor ")
                sqlMsg.AppendLine(String.Format(" WHERE cdFornecedor = {0}", mskcdFornecedor.Text))

                If Not supCreateRecordset(sqlMsg.ToString, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpWrk, glbPlataforma, snpxRef) Then
                    supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)
                    Exit Function
                End If

                'flag para ver se o material está em materialfornecedor
                copiaPedido = False

                'fornecedor sem materiais relacionados: habilita os materiais desta nota
                If snpxRef.EOF Then
                    copiaPedido = True
                    locIncluiMaterialFornecedor = True
                End If

                'Verifica se o fornecedor fornece este material
                Do While Not snpxRef.EOF

                    If snpxRef("cdMaterial").Value = CInt(mskcdMaterial.Text) Then
                        copiaPedido = True
                    End If

                    snpxRef.MoveNext()
                Loop

                snpxRef.Close()

                'se não achou o material relacionado para o fornecedor ver se pode incluir
                If copiaPedido = False Then

                    ' If the user answers No, focus returns to the product field and the
                    ' validation fails.
                    If supFMsgBox("Fornecedor não está habilitado a fornecer este Produto." & vbCr & vbCr _
              & "Habilitar os materiais desta Nota?", vbYesNo + vbQuestion, 0) = vbYes Then

                        locIncluiMaterialFornecedor = True

                    Else

                        supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)

                        Exit Function

                    End If
                End If
            End If

            ValidaCdMaterial = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Handles leaving the product field. Empty input clears the dependent fields; moving to the
    ''' item grid or leaving the field empty stops the checks. Otherwise the product is validated
    ''' and checked against the items already typed.
    ''' </summary>
    Public Sub mskCdMaterial_Leave()

        Dim locItem As Short

        Try
            If Not supValidaCampo(mskcdMaterial) Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(Me.mskcdMaterial.Text) Then

                mskcdMaterial.Description = ""
                txtsgUnidade.Clear()
                txtqtdeMaterial.Clear()
                txtvlPrecoUnitario.Clear()
                txtPerIPI.Clear()
                chkinDesconto.Value = 0

            End If

            'caso o componente de selecao de pedido perca o foco e fique VAZIO, significa que o usuario deixou a tentativa de lancar pelo pedido. Nao prossegue.
            If Form.ActiveControl6 Is trgMaterial Then
                Exit Sub
            End If

            'separado porque esta regra so deve ser verdade quando o usuario esta lancando pelo pedido de compra ou requisicao.
            If String.IsNullOrEmpty(Me.mskcdMaterial.Text) And VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
                supVoltaCampoComSSTab(tabAbas, txtvlTotalProduto, 2)
                Exit Sub
            End If

            If Not ValidaCdMaterial(True) Then
                Exit Sub
            End If

            ' On a typing conflict the quantity is cleared and focus goes back to the product on
            ' tab 1.
            If Not funVerificaDigitacaoMaterial(locMaterial, mskcdMaterial.Text, txtqtdeMaterial, 0, "", locItem) Then
                txtqtdeMaterial.Clear()
                supVoltaCampoComSSTab(tabAbas, mskcdMaterial, 1)
                Exit Sub
            End If

            'passa valores do material já digitado
            If locItem > 0 Then
                With locMaterial(locItem)
                    Me.txtvlPrecoUnitario.Text = .vlPrecoUnitario
                    Me.txtPerIPI.Text = .perIPI
                    chkinDesconto.Checked = If(.inDesconto.Value = "S", 1, 0)
                End With
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
#End Region
#Region " mskdtEmissao "
    ''' <summary>
    ''' Pre-fills an empty emission date with the movement date, so the default always passes the
    ''' check that emission is not later than movement.
    ''' </summary>
    Public Sub mskdtEmissao_Enter()

        Try
            'data de emissao fica com a data de movimento
            If String.IsNullOrEmpty(Me.mskdtEmissao.Text) Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' Rejects an invalid date or an emission date later than the movement date.
    ''' </summary>
    Private Function ValidaDtEmissao() As Boolean

        ValidaDtEmissao = False

        Try
            If Not supValidaData(mskdtEmissao, locData) Then
                Exit Function
            End If

            'Consiste data da Emissão com a data de entrada
            If VB6VariantMethods.DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                supSMsgBox("Data de Emissão não pode ser maior que a data de Movimento.", vbExclamation)
                supVoltaCampo(mskdtEmissao)
                Exit Function
            End If

            ValidaDtEmissao = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function
    ''' <summary>
    ''' This is the last header step. The movement date is checked again and supplier, movement date
    ''' and note must all be filled before emission is accepted; the tabs are then enabled and the
    ''' grid is refreshed.
    ''' </summary>
    Public Sub mskdtEmissao_Leave()

        Try

            If Not supValidaCampo(mskdtEmissao) Then
                Exit Sub
            End If

            'Data de Movimento
            If Not supValidaData(mskdtMovimento, locData) Then
                Exit Sub

            End If

            'Código do Fornecedor
            If Not supCampoPreenchido(mskcdFornecedor) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskdtMovimento) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(msknrNota) Then
                Exit Sub
            End If

            If Not ValidaDtEmissao() Then Exit Sub

            'liberar os campos
            mskdtEmissao.Enabled = False
            tabAbas.Enabled = True

            'sempre vai iniciar na aba fisicofinanceiro
            tabAbas.Tab = 0

            trgMaterial.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
#End Region


    ''' <summary>
    ''' Accepts only a valid movement date that funDataMaior does not flag.
    ''' </summary>
    Private Function ValidaDtMovimento() As Boolean

        ValidaDtMovimento = False

        Try

            'Verifica se a data é válida
            If Not supValidaData(mskdtMovimento, locData) Then
                Exit Function
            End If

            'se for maior que hoje não deixa entrar
            If funDataMaior(mskdtMovimento) Then
                Exit Function
            End If

            ValidaDtMovimento = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' A valid movement date locks its field, so it cannot change once items depend on it.
    ''' </summary>
    Public Sub mskdtMovimento_Leave()

        Try

            If Not supValidaCampo(mskdtMovimento) Then
                Exit Sub
            End If

            If Not ValidaDtMovimento() Then Exit Sub

            mskdtMovimento.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

    ''' <summary>
    ''' The note number only has to be filled; no format or duplicate check is done here.
    ''' </summary>
    Private Function ValidaNrNota() As Boolean

        ValidaNrNota = False

        Try

            If Not supCampoPreenchido(msknrNota) Then
                Exit Function
            End If

            ValidaNrNota = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' The note number is locked only when both it and the supplier are filled.
    ''' </summary>
    Public Sub msknrNota_Leave()

        Try

            If Not supValidaCampo(msknrNota) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(msknrNota) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdFornecedor) Then
                Exit Sub
            End If

            msknrNota.Enabled = False

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub

#Region " Excluir Pedido "
    ''' <summary>
    ''' Removes the order that matches the selected grid row. Grid rows are 1-based and locPedido is
    ''' 0-based, so row 1 removes item 0; row 0 or less means no selection.
    ''' </summary>
    Private Sub subExclusaoPedido()

        Try

            If trgPedido.RowIndex <= 0 Then
                Exit Sub
            End If

            locPedido.RemoveAt(trgPedido.RowIndex - 1)

            ' The grid row count is reset from the list before the redraw, so it never shows a
            ' removed row.
            trgPedido.Rows = locPedido.Count
            trgPedido.Refresh(0)

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Opens a modal dialog for the clicked cell in the item grid. Column 4 edits the item's
    ''' commitment and column 5 edits the linked orders. The shared collections are passed into the
    ''' dialog and read back from it after it closes.
    ''' </summary>
    Public Sub trgMaterial_ButtonClick()

        Try

            If trgMaterial.ColumnIndex = 4 Then

                Dim frmEmpenho As clrEmpenhoMaterial = supInicializaFormModal(Of frmEmpenhoMaterial, clrEmpenhoMaterial)()

                frmEmpenho.IntegradoCP = False
                ' The grid row index is used directly on locMaterial, which matches that array's
                ' 1-based use.
                frmEmpenho.cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
                frmEmpenho.dsMaterial = locMaterial(trgMaterial.RowIndex).nmMaterial
                frmEmpenho.nrEmpenho = locMaterial(trgMaterial.RowIndex).nrEmpenho
                ' A quantity that cannot be parsed is sent as 0.
                frmEmpenho.qtdeEmpenho = TryParseDecimal(locMaterial(trgMaterial.RowIndex).qtdeMaterial, 0D)
                frmEmpenho.dtMovimento = TryParseDate(mskdtMovimento.Text)
                frmEmpenho.cdFornecedor = TryParseInteger(mskcdFornecedor.Text, 0)
                frmEmpenho.ConsultaEmpenho = False
                frmEmpenho.EmpenhoMaterial = locEmpenhoMaterial

                supAbreFormModal(frmEmpenho, "", True)

                ' The commitment list and the row's commitment number are replaced with whatever
                ' the dialog returns, so changes made in the dialog persist.
                locEmpenhoMaterial = frmEmpenho.EmpenhoMaterial

                locMaterial(trgMaterial.RowIndex).nrEmpenho = frmEmpenho.nrEmpenho

                Dim idRow As Integer = trgMaterial.RowIndex
                ' Refresh resets the current row, so the saved row index is set again afterwards.
                trgMaterial.Refresh(0)

                trgMaterial.RowIndex = idRow

            ElseIf trgMaterial.ColumnIndex = 5 Then

                Dim frmPedido As clrPedidoRequisicaoMaterial = supInicializaFormModal(Of frmPedidoRequisicaoMaterial, clrPedidoRequisicaoMaterial)()

                frmPedido.Pedido = locPedido
                frmPedido.cdMaterial = locMaterial(trgMaterial.RowIndex).cdMaterial
                frmPedido.qtdeMaterial = locMaterial(trgMaterial.RowIndex).qtdeMaterial

                supAbreFormModal(frmPedido, "", True)

                ' The order list is replaced with the one returned by the dialog, so later product
                ' checks and exclusions use it.
                locPedido = frmPedido.Pedido

            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End Try

    End Sub
End Class
