' Runs the entry screen for a goods-receipt note of products whose tpMaterial is 2. It resets and
' loads the form, checks the supplier, material and emission date, and works out the next key for
' several movement tables. The methods share form-level state rather than parameters.
' sbbButtonBar_Limpa empties locMaterial, locPedido and locEmpenhoMaterial and resets the glf
' flags. ValidaCdMaterial and mskCdMaterial_Leave then read those lists and set
' locIncluiMaterialFornecedor. The expected order is Form_Load, then Limpa, then supplier
' validation, which locks the supplier field, then material entry. Each next-key function returns
' the table's MAX plus one, or 1 when the table is empty.
Imports SULibrary
Imports [AS].Comum
Imports CM.Comum
Imports VBLibrary

Partial Public Class clrNotaBens
    Inherits SULibrary.SUControlador

    Public Sub sbbButtonBar_Limpa()

        ' Any error jumps to TrataErro, which only shows the translated message, so the steps
        ' after the failing line are not run.
        On Error GoTo TrataErro

        ' glfLimpa stays True for the whole reset and is set back to False at the end, so code
        ' that reads it can see a programmatic clear in progress.
        glfLimpa = True

        tabAbas.Tab = 0

        mskNrNFe.Clear()
        ' Clearing the NFe field does not reset the key behind it, so glfPkNFe is zeroed here as
        ' well.
        glfPkNFe = 0
        txtPerIPI.Clear()
        mskdtMovimento.Clear()
        mskcdFornecedor.Clear()

        msknrNota.Clear()
        txtnrSerie.Clear()
        mskdtEmissao.Clear()
        mskcdMaterial.Clear()
        mskcdMaterial.Description = ""
        txtsgUnidade.Clear()
        txtqtdeMaterial.Clear()
        ' The entry mask is restored from Mascara(0), while ValidaCdMaterial formats quantities it
        ' fills in with Mascara(1).
        txtqtdeMaterial.Mask = glbMascaraQtdeMaterial.Mascara(0)
        txtnrEmpenho.Clear()
        chkCarregaItens.Value = SUControls.enuCheckBoxValuesCompat.vbChecked
        txtnrPedido.Clear()
        txtvlPrecoUnitario.Clear()
        ' Totals are set to 0 instead of cleared so they show zero rather than blank.
        txtvlTotalProduto.Text = 0
        txtvlDesconto.Text = 0
        txtvlIPI.Text = 0
        txtvlFrete.Text = 0
        txtvlDespesa.Text = 0
        txtvlTotalNota.Text = 0
        txtvlBaseDesconto.Text = 0
        txtvlBaseIPI.Text = 0
        txtVlArredondamentoNota.Clear()
        mskAnoAutorizacao.Clear()
        mskNrAutorizacao.Clear()
        mskcdCFOP.Clear()
        mskcdUnidadeGestora.Clear()
        locIncluiMaterialFornecedor = False
        ' Redim6 to (0, 0) leaves only the unused slot 0; loops over locMaterial start at 1, and
        ' UBound6 = 0 is read elsewhere as "no items entered".
        VB6ArrayMethods.Redim6(locMaterialDeletado, 0, 0)
        VB6ArrayMethods.Redim6(locMaterial, 0, 0)
        trgMaterial.Rows = 0
        trgMaterial.Refresh(0)

        locPedido.Clear()
        trgPedido.Rows = 0
        ' The order grid is reconfigured before the zero-row refresh so its columns are rebuilt
        ' for the next note.
        Call ConfiguraGridPedidoCompra()
        trgPedido.Refresh(0)

        locEmpenhoMaterial.Clear()

        ' Record actions stay off until a note is entered or loaded again.
        sbbButtonBar.Buttons("Grava").Enabled = False
        sbbButtonBar.Buttons("Exclui").Enabled = False
        sbbButtonBar.Buttons("Anexos").Enabled = False
        sbbButtonBar.Buttons("Imprime").Enabled = False

        ' Header fields are re-enabled here; mskcdFornecedor_Leave disables the supplier field and
        ' button once a supplier is accepted, and this is where they come back.
        mskNrNFe.Enabled = True
        mskdtMovimento.Enabled = True
        mskcdFornecedor.Enabled = True
        cmdCadFornecedor.Enabled = True
        msknrNota.Enabled = True
        txtnrSerie.Enabled = True
        txtnrPedido.Enabled = True
        mskNrAutorizacao.Enabled = True
        mskdtEmissao.Enabled = True
        ' The tabs stay locked until the header is filled in again.
        tabAbas.Enabled = False
        mskcdUnidadeGestora.Enabled = True
        ' -1 means no management unit is chosen; ValidaCdMaterial passes this value to
        ' MaterialEhValido.
        glfCodigoUnidadeGestora = -1

        glfEntradaNota = False
        glfQuestionaMaterial = True

        ' Focus is moved only when the date field is visible, since focusing a hidden control
        ' would fail.
        If mskdtMovimento.Visible Then
            Call supVoltaCampo(mskdtMovimento)
        End If

        glfLimpa = False

        Exit Sub

TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

    End Sub

    Public Sub Form_Load()

        On Error GoTo TrataErro

        Call funMudaHelp(Me.Form)

        ' locPrimeiraVez is set only here and is never cleared in this class.
        locPrimeiraVez = True
        ' Val turns an empty or non-numeric parameter into 0 before CShort, so a missing parameter
        ' gives load mode 0.
        glfFormaCarregamento = CShort(Val(funLeParametro("inTipoSelecaoAutorizacaoCompra")))

        ' The authorization year and number fields are shown only when glbinIntegradoLC is set.
        If glbinIntegradoLC Then
            mskAnoAutorizacao.Visible = True
            mskNrAutorizacao.Visible = True
        Else
            mskAnoAutorizacao.Visible = False
            mskNrAutorizacao.Visible = False
        End If

        Call supAtribuiPermissaoBotoes(Me.Form)
        Call supTornaLabelTransparente(Me.Form)
        Call supCentralizaForm(Me.Form)

        ' CFOP is hidden for every state except RS; there is no Else, so for RS it keeps its
        ' design-time visibility.
        If glbPrefeitura.sgUF <> "RS" Then mskcdCFOP.Visible = False

        ' The management-unit field shows only for ES or RJ and is hidden for every other state.
        mskcdUnidadeGestora.Visible = (glbPrefeitura.sgUF = "ES" Or glbPrefeitura.sgUF = "RJ")

        glfLimpa = False

        Exit Sub

TrataErro:
        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

    End Sub

    ''' <summary>
    ''' Returns True (-1) at once when glbinIntegradoLC is off. Otherwise it returns True only when
    ''' the query finds a row for the supplier and commitment, and False when there is no row or a
    ''' read error occurs.
    ''' </summary>
    Private Function funIntProcuraEmpenho(ByVal pcdFornecedor As Integer, ByVal pnrEmpenho As String) As Short

        funIntProcuraEmpenho = True

        If Not glbinIntegradoLC Then Exit Function

        Dim Snp As VBLibrary.DAORecordset

        On Error GoTo L1

        funIntProcuraEmpenho = False

        On Error GoTo L0

        glbSQL = "SELECT * FROM MovimentoIntegracaoPedidoLCCP "

        glbSQL &= " WHERE cdFornecedor = " & pcdFornecedor

        ' Single quotes in the commitment number are doubled so the SQL string literal stays
        ' intact.
        glbSQL &= " AND nrEmpenho = '" & Replace(pnrEmpenho, "'", "''") & "'"

        ' The correlated NOT EXISTS drops every row whose process, supplier and commitment also
        ' have a row with idTipoLancamento 2. Example: rows of type 1 and type 2 for the same
        ' commitment both drop out, so the function returns False.
        glbSQL &= " AND NOT EXISTS"
        glbSQL &= " (SELECT * FROM MovimentoIntegracaoPedidoLCCP AS T1"
        glbSQL &= " WHERE T1.dtAnoProcesso = MovimentoIntegracaoPedidoLCCP.dtAnoProcesso"
        glbSQL &= " AND T1.nrProcesso = MovimentoIntegracaoPedidoLCCP.nrProcesso"
        glbSQL &= " AND T1.cdTipoProcesso = MovimentoIntegracaoPedidoLCCP.cdTipoProcesso"
        glbSQL &= " AND T1.cdFornecedor = MovimentoIntegracaoPedidoLCCP.cdFornecedor"
        glbSQL &= " AND T1.nrEmpenho = MovimentoIntegracaoPedidoLCCP.nrEmpenho"
        glbSQL &= " AND T1.idTipoLancamento = 2)"

        If Not supCreateRecordset(glbSQL, SUConstantesCompat.snpPesquisa, glbDataBaseLC, glbDataBaseODBCLC, SULibrary.enuTipoCursor.clrClientCursor, glbPlataformaLC, Snp) Then
            Snp.Close()
            Exit Function
        End If

        If Snp.EOF Then
            Snp.Close()
            Exit Function
        End If
        Snp.Close()
        funIntProcuraEmpenho = True

        Exit Function

L0:

        Call supSMsgBox(String.Format("Aconteceu o seguinte erro na tentativa de ler a movimentação do {0}", "GARMETIX LC") & vbCr & Err.Number & "-" & supRetornaErroTraduzido(Err, False), vbExclamation)

        Snp.Close()

        Exit Function

L1:

        Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)

    End Function

    ''' <summary>
    ''' Returns MAX(sqSituacao)+1 for the chosen situation table, or 1 when the table is empty and
    ''' MAX is NULL; e.g. MAX 41 gives 42. The name is trimmed and upper-cased, so "itemSituacao "
    ''' matches. It returns 0 if the recordset cannot be opened or an exception is caught.
    ''' </summary>
    Private Function funProcuraProximoItemSituacao(ByVal parTabela As String) As Integer

        Dim Snp As VBLibrary.DAORecordset

        funProcuraProximoItemSituacao = False

        Try
            Select Case UCase(Trim(parTabela))
                Case "ITEMSITUACAO"
                    glbSQL = "SELECT MAX(sqSituacao) AS PROXIMO FROM ItemSituacao"
                Case "ITEMCOMODATOSITUACAO"
                    glbSQL = "SELECT MAX(sqSituacao) AS PROXIMO FROM ItemComodatoSituacao"
                Case "ITEMALUGADOSITUACAO"
                    glbSQL = "SELECT MAX(sqSituacao) AS PROXIMO FROM ItemAlugadoSituacao"
            End Select

            If Not supCreateRecordset(glbSQL, SUConstantesCompat.snpPesquisa, glbDataBasePP, glbDataBaseODBCPP, SULibrary.enuTipoCursor.clrClientCursor, glbPlataformaPP, Snp) Then Exit Function

            If IsNull(Snp!Proximo) Then
                funProcuraProximoItemSituacao = 1
            Else
                funProcuraProximoItemSituacao = Snp!Proximo.Value + 1
            End If

            Snp.Close()

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' pTipo 1 reads MovimentoComodato, 2 reads MovimentoAlugado, and any other value reads
    ''' Movimento. The result is MAX(chMovimento)+1, 1 for an empty table, or 0 on failure.
    ''' </summary>
    Private Function funProcuraProximoMvt(ByVal pTipo As Short) As Integer

        Dim Snp As VBLibrary.DAORecordset
        Dim mySQL As String

        mySQL = ""
        funProcuraProximoMvt = False

        Try
            mySQL = "SELECT MAX(chMovimento) AS PROXIMO"
            Select Case pTipo
                Case 1
                    mySQL = mySQL & " FROM MovimentoComodato"
                Case 2
                    mySQL = mySQL & " FROM MovimentoAlugado"
                Case Else
                    mySQL = mySQL & " FROM Movimento"
            End Select

            If Not supCreateRecordset(mySQL, SUConstantesCompat.snpPesquisa, glbDataBasePP, glbDataBaseODBCPP, SULibrary.enuTipoCursor.clrClientCursor, glbPlataformaPP, Snp) Then Exit Function

            If IsNull(Snp!Proximo) Then
                funProcuraProximoMvt = 1
            Else
                funProcuraProximoMvt = Snp!Proximo.Value + 1
            End If

            Snp.Close()

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Same MAX+1 pattern on MovimentoEstadoConservacao; the column alias differs, so the NULL
    ''' check reads chProximoMovimento.
    ''' </summary>
    Private Function funProcuraProximoMvtEstado() As Integer

        Dim Snp As VBLibrary.DAORecordset

        funProcuraProximoMvtEstado = False

        Try
            glbSQL = "Select MAX(chMovimento) AS chProximoMovimento from MovimentoEstadoConservacao"

            If Not supCreateRecordset(glbSQL, SUConstantesCompat.snpPesquisa, glbDataBasePP, glbDataBaseODBCPP, SULibrary.enuTipoCursor.clrClientCursor, glbPlataformaPP, Snp) Then
                Exit Function
            End If

            If IsNull(Snp!chProximoMovimento) Then
                funProcuraProximoMvtEstado = 1
            Else
                funProcuraProximoMvtEstado = Snp!chProximoMovimento.Value + 1
            End If

            Snp.Close()


        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Same MAX+1 pattern for MovimentoPlaca: 1 when the table is empty and 0 when the query fails.
    ''' </summary>
    Private Function funProcuraProximoMvtPlaca() As Integer

        Dim Snp As VBLibrary.DAORecordset

        funProcuraProximoMvtPlaca = False

        Try
            glbSQL = "Select MAX(chMovimento) AS chProximoMovimento from MovimentoPlaca"

            If Not supCreateRecordset(glbSQL, SUConstantesCompat.snpPesquisa, glbDataBasePP, glbDataBaseODBCPP, SULibrary.enuTipoCursor.clrClientCursor, glbPlataformaPP, Snp) Then
                Exit Function
            End If

            If IsNull(Snp!chProximoMovimento) Then
                funProcuraProximoMvtPlaca = 1
            Else
                funProcuraProximoMvtPlaca = Snp!chProximoMovimento.Value + 1
            End If

            Snp.Close()


        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Function

    ''' <summary>
    ''' Returns False, with no message, when the field is empty, and False with a message when no
    ''' name is found. It returns True only after the name lookup and the corporate-register check
    ''' both run without an exception.
    ''' </summary>
    Private Function ValidaCdFornecedor() As Boolean

        If supCampoPreenchido(mskcdFornecedor) Then

            mskcdFornecedor.Description = funProcuraNmFornecedor(CInt(mskcdFornecedor.Text))
            If String.IsNullOrWhiteSpace(mskcdFornecedor.Description) Then
                Call supSMsgBox("Fornecedor não cadastrado.", vbExclamation)
                Call supVoltaCampo(mskcdFornecedor)
                Exit Function
            End If

            ' The corporate service gets both the code and the control, so it can act on the field
            ' itself.
            clsCadastroCorporativoService.ValidaFornecedor(mskcdFornecedor.Text, mskcdFornecedor)

            ValidaCdFornecedor = True

        End If

    End Function

    Public Sub mskcdFornecedor_Leave()
        Try

            If Not supValidaCampo(mskcdFornecedor) Then Exit Sub

            If Not ValidaCdFornecedor() Then Exit Sub

            ' Once the supplier is accepted, it and its register button are locked; only
            ' sbbButtonBar_Limpa enables them again.
            mskcdFornecedor.Enabled = False
            cmdCadFornecedor.Enabled = False

        Catch ex As Exception
            ExibeException(Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True for an empty field, or after all checks pass for a filled one. It resolves the
    ''' code, confirms the product has tpMaterial 2, and runs the material and note-type checks.
    ''' When isLeave is set it prefills quantity and price. It also checks the supplier-material
    ''' link and asks whether to enable it.
    ''' </summary>
    Private Function ValidaCdMaterial(ByVal isLeave As Boolean) As Boolean

        Dim Snp As VBLibrary.DAORecordset
        Dim mySQL As New System.Text.StringBuilder


        Try

            If supCampoPreenchido(mskcdMaterial) Then

                ' A code longer than 6 characters or not numeric is treated as a manufacturer
                ' code. It is replaced by the internal code found with
                ' funProcuraCdMaterialFabrica, so "ABC12" becomes the matching cdMaterial, or is
                ' rejected when nothing is found.
                If VB6Methods.Len6(mskcdMaterial.Text) > 6 Or Not VB6Methods.IsNumeric6(mskcdMaterial.Text) Then
                    Dim cdMaterial = funProcuraCdMaterialFabrica(mskcdMaterial.Text, 2)
                    If Not String.IsNullOrWhiteSpace(cdMaterial) Then
                        mskcdMaterial.Text = cdMaterial
                    Else
                        Call supSMsgBox("Produto não cadastrado.", vbExclamation)
                        Call supVoltaCampo(mskcdMaterial)
                        Exit Function
                    End If
                End If

                mySQL.Clear()
                mySQL.AppendLine("SELECT *")
                mySQL.AppendLine("  FROM Produto")
                mySQL.AppendLine(" WHERE cdMaterial = {0}", mskcdMaterial.Text)
                mySQL.AppendLine("   AND tpMaterial = 2")

                If Not supCreateRecordset(mySQL.ToString, SUConstantesCompat.snpPesquisa, glbDatabase, glbDataBaseODBC, SULibrary.enuTipoCursor.clrClientCursor, glbPlataforma, Snp) Then
                    Call supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If

                If Snp.EOF Then
                    Call supSMsgBox("Produto não cadastrado ou não é Bem Patrimonial.", vbExclamation)
                    Call supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If

                If Not funVerificaMaterial(mskcdMaterial.Text) Then
                    Call supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If

                ' The check receives glfCodigoUnidadeGestora, the loaded orders and the note entry
                ' type derived from glfEntradaNota.
                If Not clsNotaCompraService.MaterialEhValido(0, glfCodigoUnidadeGestora, CInt(mskcdMaterial.Text), enuTpInstrumentoContratual.Nenhum, locPedido, clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota)) Then
                    Call supVoltaCampo(mskcdMaterial)
                    Exit Function
                End If

                If locPedido.Count > 0 Then
                    If isLeave Then
                        ' With Exclui disabled, every order line for this material adds its
                        ' qtdeRecebida, so lines of 3 and 2 give 5. The unit price comes from the
                        ' last matching line.
                        If Not sbbButtonBar.Buttons("Exclui").Enabled Then
                            Dim qtde As Decimal = 0
                            For Each pedido In locPedido
                                If Val(mskcdMaterial.Text) = pedido.cdMaterial Then
                                    qtde += pedido.qtdeRecebida
                                    txtvlPrecoUnitario.Text = VB6Methods.Format6(pedido.vlUnitario, "0.0000", 0, 0)
                                End If
                            Next
                            txtqtdeMaterial.Text = VB6Methods.Format6(qtde, glbMascaraQtdeMaterial.Mascara(1), 0, 0)
                        Else
                            ' Otherwise the values come from the note's own item list, starting at
                            ' 1 because slot 0 is unused.
                            For locContador = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                                If Val(mskcdMaterial.Text) = Val(locMaterial(locContador).cdMaterial) Then
                                    txtqtdeMaterial.Text = VB6Methods.Format6(locMaterial(locContador).qtdeMaterial, glbMascaraQtdeMaterial.Mascara(1), 0, 0)
                                    txtvlPrecoUnitario.Text = VB6Methods.Format6(locMaterial(locContador).vlPrecoUnitario, "0.0000", 0, 0)
                                    txtPerIPI.Text = VB6Methods.Format6(locMaterial(locContador).perIPI, "0.00", 0, 0)
                                    chkinDesconto.Value = If(locMaterial(locContador).inDesconto.Value = "S", 1, 0)
                                End If
                            Next
                        End If
                    End If
                End If

                ' The description comes from the Produto query, whose recordset stays open until
                ' Finally.
                mskcdMaterial.Description = Snp!daMaterial.Value

                txtsgUnidade.Text = funProcuraSgUnidadeMedidaMaterial(CInt(mskcdMaterial.Text))

                ' The supplier-material check runs only until inclusion has been accepted. A
                ' supplier with no links at all sets the flag straight away, so later materials
                ' skip this query.
                If Not locIncluiMaterialFornecedor Then

                    mySQL.Clear()
                    mySQL.AppendLine("SELECT *")
                    mySQL.AppendLine("  FROM MaterialFornecedor")
                    mySQL.AppendLine(" WHERE cdFornecedor = {0}", mskcdFornecedor.Text)

                    If Not supCreateRecordset(mySQL.ToString, SUConstantesCompat.snpPesquisa, glbDatabase, glbDataBaseODBC, SULibrary.enuTipoCursor.clrClientCursor, glbPlataforma, snpxRef) Then
                        Call supVoltaCampo(mskcdMaterial)
                        Exit Function
                    End If

                    Dim acho As Boolean = False
                    If snpxRef.EOF Then
                        acho = True
                        locIncluiMaterialFornecedor = True
                    End If

                    ' Every link row of the supplier is scanned; one match is enough to accept the
                    ' material.
                    Do Until snpxRef.EOF

                        If snpxRef!cdMaterial.Value = CInt(mskcdMaterial.Text) Then
                            acho = True
                        End If

                        Call snpxRef.MoveNext()
                    Loop

                    snpxRef.Close()

                    If Not acho Then
                        ' Answering Yes sets the flag for the rest of the note; No sends focus
                        ' back and returns False.
                        If supFMsgBox("Fornecedor não está habilitado a fornecer este Produto." & vbCr & vbCr & "Habilitar os materiais desta Nota ?", vbQuestion + vbYesNo, 0) = vbYes Then
                            locIncluiMaterialFornecedor = True
                        Else
                            Call supVoltaCampo(mskcdMaterial)
                            Exit Function
                        End If
                    End If
                End If
            End If

            ValidaCdMaterial = True

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        Finally
            ' Finally closes the Produto recordset on every path, including the early Exit
            ' Function returns.
            If Snp IsNot Nothing Then Snp.Close()
        End Try
    End Function

    Public Sub mskCdMaterial_Leave()

        If Not supValidaCampo(mskcdMaterial) Then Exit Sub

        Try

            ' An emptied code also clears unit, quantity, price, IPI and the discount flag so no
            ' stale item values remain.
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then
                mskcdMaterial.Description = ""
                txtsgUnidade.Clear()
                txtqtdeMaterial.Clear()
                txtvlPrecoUnitario.Clear()
                txtPerIPI.Clear()
                chkinDesconto.Value = modCMImplementacao.COMTRUEFALSE.FALSO
            End If

            ' Leaving toward the item grid skips validation.
            If Me.Form.ActiveControl6 Is trgMaterial Then Exit Sub

            ' An empty code with items already entered means item entry is done; a Tab press jumps
            ' to txtvlTotalProduto on tab 2.
            If String.IsNullOrEmpty(mskcdMaterial.Text) And VB6ArrayMethods.UBound6(locMaterial, 1) > 0 Then
                If funPressionadoTab() Then
                    Call supVoltaCampoComSSTab(tabAbas, txtvlTotalProduto, 2)
                End If
                Exit Sub
            End If

            If String.IsNullOrEmpty(mskcdMaterial.Text) Then Exit Sub

            If Not ValidaCdMaterial(True) Then Exit Sub

            Dim linha As Short
            ' linha comes back above 0 when the material is already in locMaterial; its price, IPI
            ' and discount are then copied into the fields.
            If Not modCMMOVTO.funVerificaDigitacaoMaterial(locMaterial, CInt(mskcdMaterial.Text), txtqtdeMaterial, 0, "", linha) Then
                txtqtdeMaterial.Clear()
                Call supVoltaCampo(mskcdMaterial)
                Exit Sub
            End If


            If linha > 0 Then
                With locMaterial(linha)
                    txtvlPrecoUnitario.Text = .vlPrecoUnitario
                    txtPerIPI.Text = .perIPI
                    chkinDesconto.Checked = If(.inDesconto.Value = "S", True, False)
                End With
            End If

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    Public Sub mskdtEmissao_Enter()

        Try
            ' An empty emission date defaults to the movement date.
            If String.IsNullOrEmpty(mskdtEmissao.Text) Then
                mskdtEmissao.Text = mskdtMovimento.Text
            End If
        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try

    End Sub

    Private Function ValidaDtEmissao() As Boolean

        Try

            If Not supValidaData(mskdtEmissao, locData) Then Exit Function

            ' DateDiff counts days from emission to movement, so a negative value means emission
            ' after movement. Emission on the 10th with movement on the 8th gives -2 and is
            ' rejected, while the same day gives 0 and passes.
            If VB6VariantMethods.DateDiff6("d", mskdtEmissao.FormattedText, mskdtMovimento.FormattedText, FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) < 0 Then
                Call supSMsgBox("Data de Emissão não pode ser maior que a data de movimento.", vbExclamation)
                Call supVoltaCampo(mskdtEmissao)
                Exit Function
            End If

            ValidaDtEmissao = True

        Catch ex As Exception
            Call supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try


    End Function

End Class
