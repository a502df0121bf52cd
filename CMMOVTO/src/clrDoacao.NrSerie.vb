' Manages the entry form's note key and item checks. When the series field is left, the supplier,
' movement date and note number must be filled. The code then locks the key fields and asks
' ValidaNrSerie whether the note already exists. If the note exists and the user chooses to view
' it, the code loads its header fields and its operation 7 movements into locMaterial. Each
' movement's physical-location rows go into locMaterialLocalFisico. Movements with other
' operations for the same note then fill the requisition, receipt, local and project fields. The
' handlers share glbSQL, snpMovimento, the material arrays and the button-bar states, and the
' quantity and unit-cost checks guard item entry.
Imports SULibrary
Imports SUControls
Imports VBLibrary
Imports [AS].Comum
Imports CM.Comum

Partial Public Class clrDoacao
    Inherits SULibrary.SUControlador

#Region "Declarações"

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Runs in stages: the key checks come first, then a lookup of the existing note, then either a
    ''' switch to a read-only view of that note or an editable form for a new one.
    ''' </summary>
    Public Sub txtnrSerie_Leave()
        Dim snpVerificaNota As DAORecordset
        Dim snptblRequisicao As DAORecordset

        Try
            ' Each guard exits silently, so the form is left unchanged until the series is valid
            ' and the supplier, movement date and note number are all filled.
            If Not supValidaCampo(txtnrSerie) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskcdFornecedor) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskdtMovimento) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(msknrNota) Then
                Exit Sub
            End If

            ' These enable and lock states are set before the lookup, so they stay in effect even
            ' when ValidaNrSerie fails and the sub exits.
            msknrNota.Enabled = False
            txtnrSerie.Enabled = False

            sbbButtonBar.Buttons("Grava").Enabled = True
            picResto.Enabled = True
            txtsgUnidade.Enabled = False

            txtvlCustoMedio.Enabled = False
            mskdtEmissao.Enabled = True

            ' ValidaNrSerie fills snpVerificaNota by reference, and every later branch reads that
            ' recordset.
            If Not ValidaNrSerie(True, snpVerificaNota) Then
                Exit Sub
            End If

            ' excluirLinha stays True for a new note and is set False only when an already
            ' recorded note is found.
            excluirLinha = True

            ' A non-empty recordset means this note is already recorded for this supplier.
            If Not snpVerificaNota.EOF Then
                excluirLinha = False
                If supFMsgBox("Nota já digitada para este fornecedor. Deseja Visualizar?", vbYesNo + vbQuestion, 0) <> vbYes Then
                    snpVerificaNota.Close()
                    ' Declining to view the note clears the whole form instead of keeping the
                    ' typed key.
                    supLimpaForm(Me.Form)
                    Exit Sub
                Else
                    picResto.Enabled = True
                    txtsgUnidade.Enabled = False
                    txtvlCustoMedio.Enabled = False
                    sbbButtonBar.Buttons("Estorna").Enabled = True
                    mskdtMovimento.Text = snpVerificaNota("dtMovimento").Value
                    mskdtEmissao.Text = snpVerificaNota("dtEmissao").Value
                    mskcdCFOP.Text = snpVerificaNota("cdCFOP").Value
                    mskNrOrdem.Text = snpVerificaNota("nrOrdemNota").Value
                    mskNrOrdem.Enabled = False

                    ' Only the year of the movement date is passed; for example, 15/03/2020 sends
                    ' 2020. When the result is True, Grava is disabled, so the loaded note cannot
                    ' be saved again.
                    glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(VB6Methods.CDate6(mskdtMovimento.FormattedText)))

                    If glfIntegradoCP Then
                        sbbButtonBar.Buttons("Grava").Enabled = False
                    End If

                    ' Shows the total with thousands separators and two decimals; for example,
                    ' 1234.5 becomes 1,234.50.
                    txtVlNota.Text = VB6Methods.Format6(snpVerificaNota("vlTotalNota").Value, "#,##0.00", 0, 0)
                    snpVerificaNota.Close()

                    'MOVIMENTO COM A CHAVE DE ENTRADA
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                    ' The entry movements have operation 7 and are matched on nrDocumento against
                    ' the note number.
                    glbSQL += " AND cdOperacao = 7 "
                    ' Double quotes inside the note number are doubled so the value stays inside
                    ' its quoted literal; for example, A"1 becomes "A""1".
                    glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & Replace(msknrNota.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                    ' An empty series is sent as a single space, so the query matches rows stored
                    ' with " " and not an empty value.
                    glbSQL = glbSQL & " AND nrSerie = " & Chr(34) & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", Replace(txtnrSerie.Text, Chr(34), Chr(34) & Chr(34))) & Chr(34)
                    glbSQL = glbSQL & " AND cdFornecedor = " & Val(mskcdFornecedor.Text)
                    glbSQL += " ORDER BY cdMaterial "
                    ' On failure the focus goes back to the series field and the handler stops
                    ' before any grid is filled.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SomenteAberturaReadOnly, glbPlataforma, snpMovimento) Then
                        supVoltaCampo(txtnrSerie)
                        Exit Sub
                    Else
                        If Not snpMovimento.EOF Then
                            ' The launch number comes from the first row only, which is the lowest
                            ' cdMaterial because of the ORDER BY.
                            locnrLancamento = snpMovimento("nrLancamento").Value
                            'PREENCHE TRGMATERIAL COM MOVIMENTO
                            locIndice = 0
                            ' This counter is declared outside the material loop, so the location
                            ' rows of all materials build up in one array, while locIndice
                            ' restarts at 0 for materials.
                            Dim locIndiceLocalFisico As Int16 = 0
                            Do While Not snpMovimento.EOF
                                locIndice += 1
                                ' The material array grows by one slot for each movement row
                                ' before the row is written at the new locIndice.
                                VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)
                                locMaterial(locIndice).cdMaterial = snpMovimento("cdMaterial").Value
                                locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpMovimento("cdMaterial").Value, 1)
                                locMaterial(locIndice).NmUnidade = funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value)
                                locMaterial(locIndice).qtdeMaterial = snpMovimento("qtdeComprada").Value
                                locMaterial(locIndice).qtdeMaterialGravada = snpMovimento("qtdeComprada").Value
                                locMaterial(locIndice).vlPrecoUnitario = snpMovimento("vlPrecoUnitario").Value
                                ' The average cost is recalculated from the balance at the
                                ' movement date and formatted to four decimals. The stored
                                ' accounted cost is kept separately on the next line.
                                locMaterial(locIndice).vlCustoMedio = VB6Methods.Format6(funProcuravlCustoMedioSaldoData(mskcdAlmoxarifado.Text, Val(locMaterial(locIndice).cdMaterial), mskdtMovimento.Text, 0), "0.0000", 0, 0)
                                locMaterial(locIndice).vlCustoMedioContabilizado = snpMovimento("vlCustoMedioContabilizado").Value
                                locMaterial(locIndice).cdClassificacao = funProcuraClassificacaoMaterial(snpMovimento("cdMaterial").Value)

                                'MovimentoLocalFisico
                                glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                                ' The material code and launch number are concatenated unquoted,
                                ' so they are treated as numeric columns.
                                glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento("cdMaterial").Value
                                glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SomenteAberturaReadOnly, glbPlataforma, snpMovimentoLocalFisico) Then
                                    supVoltaCampo(txtnrSerie)
                                    Exit Sub
                                Else
                                    If Not snpMovimentoLocalFisico.EOF Then
                                        Do While Not snpMovimentoLocalFisico.EOF
                                            locIndiceLocalFisico += 1
                                            ' Grows the location array by one slot for each
                                            ' location row, in the same way as locMaterial above.
                                            ReDim Preserve locMaterialLocalFisico(VB6ArrayMethods.UBound6(locMaterialLocalFisico, 1) + 1)
                                            locMaterialLocalFisico(locIndiceLocalFisico).cdAlmoxarifado = mskcdAlmoxarifado.Text
                                            locMaterialLocalFisico(locIndiceLocalFisico).cdMaterial = snpMovimentoLocalFisico("cdMaterial").Value
                                            locMaterialLocalFisico(locIndiceLocalFisico).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                            locMaterialLocalFisico(locIndiceLocalFisico).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                                            locMaterialLocalFisico(locIndiceLocalFisico).qtdeMaterial = snpMovimentoLocalFisico("qtdeEntrada").Value
                                            locMaterialLocalFisico(locIndiceLocalFisico).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
                                            ' The earlier quantity starts equal to the entered
                                            ' quantity, both taken from qtdeEntrada.
                                            locMaterialLocalFisico(locIndiceLocalFisico).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeEntrada").Value
                                            snpMovimentoLocalFisico.MoveNext()
                                        Loop
                                    End If
                                    snpMovimentoLocalFisico.Close()
                                End If
                                snpMovimento.MoveNext()
                            Loop
                            ' The grid row count and the current row are both set to the array's
                            ' upper bound, so the last loaded material is selected.
                            trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                            trgMaterial.Refresh(0)
                            trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
                        End If
                    End If
                    ' Closes the entry recordset before snpMovimento is reused for the second
                    ' query.
                    snpMovimento.Close()

                    'MOVIMENTO COM A CHAVE DE SAIDA
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                    ' The second query selects every operation except 7 and matches on nrNota
                    ' rather than nrDocumento, which finds outgoing movements linked to the same
                    ' note.
                    glbSQL += " AND cdOperacao <> 7 "
                    glbSQL = glbSQL & " AND nrNota = " & Chr(34) & Replace(msknrNota.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                    glbSQL = glbSQL & " AND nrSerie = " & Chr(34) & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", Replace(txtnrSerie.Text, Chr(34), Chr(34) & Chr(34))) & Chr(34)
                    glbSQL = glbSQL & " AND cdFornecedor = " & Val(mskcdFornecedor.Text)
                    glbSQL += " ORDER BY cdMaterial "
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SomenteAberturaReadOnly, glbPlataforma, snpMovimento) Then
                        supVoltaCampo(txtnrSerie)
                        Exit Sub
                    Else
                        If Not snpMovimento.EOF Then
                            ' Finding such a movement marks immediate application and reveals the
                            ' requisition, receipt, local and project fields, filled from the
                            ' first matching row.
                            chkAplicacaoImediata.Value = 1
                            txtnrRequisicao.Enabled = True
                            txtnrRequisicao.Visible = True
                            txtnrRecibo.Enabled = True
                            txtnrRecibo.Visible = True
                            mskcdLocalReduzido.Enabled = True
                            mskcdLocalReduzido.Visible = True
                            lbldsLocal.Visible = True
                            mskcdProjeto.Enabled = True
                            mskcdProjeto.Visible = True
                            lbldsProjeto.Visible = True
                            txtnrRequisicao.Text = snpMovimento("nrDocumento").Value
                            mskcdLocalReduzido.Text = snpMovimento("cdOrgaoReduzido").Value
                            txtnrRecibo.Text = snpMovimento("nrRecibo").Value

                            glbSQL = "select cdProjeto from requisicao"
                            ' The requisition is located by the movement's document number and
                            ' organ code, within the current storeroom.
                            glbSQL = glbSQL & " where nrRequisicao = " & Chr(34) & snpMovimento("nrDocumento").Value & Chr(34)
                            glbSQL = glbSQL & " and cdAlmoxarifado = " & Val(mskcdAlmoxarifado.Text)
                            glbSQL = glbSQL & " and cdLocalReduzido = " & snpMovimento("cdOrgaoReduzido").Value
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.SomenteAberturaReadOnly, glbPlataforma, snptblRequisicao) Then
                                supVoltaCampo(txtnrSerie)
                                Exit Sub
                            Else
                                If Not snptblRequisicao.EOF Then
                                    ' The project field is filled only when a matching requisition
                                    ' exists; otherwise it keeps its previous text.
                                    mskcdProjeto.Text = snptblRequisicao("cdProjeto").Value
                                End If
                                snptblRequisicao.Close()
                            End If

                        End If
                    End If
                    snpMovimento.Close()

                    ' The checkbox is locked after an existing note is loaded, whether or not
                    ' outgoing movements were found.
                    chkAplicacaoImediata.Enabled = False
                End If
            Else
                ' For a new note the recordset is only closed, and the form stays editable for
                ' entry.
                snpVerificaNota.Close()
            End If

            ' While Estorna is enabled, which happens only for a loaded note, Grava is forced off.
            If sbbButtonBar.Buttons("Estorna").Enabled Then
                sbbButtonBar.Buttons("Grava").Enabled = False
            End If

        Catch ex As Exception
            ' Any exception is shown as a translated critical message, and the form is left in
            ' whatever state it had reached.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the quantity field holds a filled numeric value; any exception leaves
    ''' the result False.
    ''' </summary>
    Private Function ValidaQtdeMaterial() As Boolean
        ValidaQtdeMaterial = False
        Try
            'VERIFICA CAMPO OBRIGATORIO
            If Not supNumericoPreenchido(txtqtdeMaterial, False) Then
                Exit Function
            End If
            ValidaQtdeMaterial = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

    ''' <summary>
    ''' The material code must be filled before the quantity is checked; the quantity result only
    ''' decides whether to exit early.
    ''' </summary>
    Public Sub txtqtdeMaterial_Leave()
        Try
            If Not supValidaCampo(txtqtdeMaterial) Then
                Exit Sub
            End If
            If Not supNumericoPreenchido(mskcdMaterial, False) Then
                Exit Sub
            End If
            If Not ValidaQtdeMaterial() Then
                Exit Sub
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Sends the focus elsewhere: to the button bar while a loaded note can be reversed, otherwise
    ''' to the emission date.
    ''' </summary>
    Public Sub txtrecebefoco_Enter()
        Try
            If sbbButtonBar.Buttons("Estorna").Enabled Then
                supVoltaCampo(sbbButtonBar)
            Else
                supVoltaCampo(mskdtEmissao)
            End If
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the unit cost is filled and the item value, quantity times unit cost,
    ''' is not zero at four decimals.
    ''' </summary>
    Private Function ValidaVlCustoUnitario() As Boolean
        ValidaVlCustoUnitario = False
        Try
            'VERIFICA CAMPO OBRIGATORIO
            If Not supNumericoPreenchido(txtvlCustoUnitario, False) Then
                Exit Function
            End If
            ' The product is formatted to four decimals before it is compared with zero. For
            ' example, 3 × 0.00001 = 0.00003, which formats as 0.0000, so the item is rejected.
            If VB6Methods.Format6(TryParseDecimal(txtqtdeMaterial.Text, 0) * TryParseDecimal(txtvlCustoUnitario.Text, 0), "#,##0.0000", 0, 0) = 0 Then
                supSMsgBox("Não é permito efetuar a entrada de material com custo igual a zero. O resultado da multiplicação da quantidade versus o custo unitário é igual zero (coluna Valor do Item).", vbExclamation)
                ' The focus returns to the quantity field, since either factor can make the
                ' product zero.
                supVoltaCampo(txtqtdeMaterial)
                Exit Function
            End If
            ValidaVlCustoUnitario = True
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
        End Try
    End Function

#End Region


End Class
