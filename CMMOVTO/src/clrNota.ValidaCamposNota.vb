' Checks the purchase note form before it is saved and returns True only when every check passes.
' Checks run in a fixed order. First come the dates and header numbers, stockable items and value
' limits. Next come the sums of price × quantity against the product, discount, IPI and note
' totals and their bases. Then come immediate-application order data, per-material
' physical-location and lot quantities, blocked materials, commitment quantities and
' clsNotaCompraService.ValidarGravacao. In reversal mode, stock balances in Movimento are also
' queried. Most failures show a message, load or focus the offending field, reset the mouse
' pointer and exit with False. A within-tolerance note total difference is written to
' txtVlArredondamentoNota as a side effect.
Imports CM.Comum
Imports [AS].Comum
Imports VBLibrary
Imports SULibrary
Imports VBLibrary.VB6
Imports SULibrary.modSULIB
Imports VisualBasic6_Support

Partial Public Class clrNota
    Inherits SUControlador

#Region "funValidaCamposNota"
    Private Function funValidaCamposNota() As Boolean
        Dim objMaterial As clsMaterial
        Dim objPedido As clsPedido
        Dim locRetorno As String

        ' Starts as False so that every Exit Function below reports failure; only the last step of
        ' the Try sets True.
        funValidaCamposNota = False
        'Valida datas
        If Not supValidaData(mskdtEmissao, VB6SpecialMethods.ByVal6(VB6VariantMethods.Null6)) Then Exit Function
        ' These four checks sit outside the Try, so an exception raised inside them is not handled
        ' by the Catch below.
        If Not supValidaData(mskdtMovimento, VB6SpecialMethods.ByVal6(VB6VariantMethods.Null6)) Then Exit Function
        ' Supplier code and note number must be numeric and filled before any value or item checks
        ' run.
        If Not supNumericoPreenchido(mskcdFornecedor, False) Then Exit Function
        If Not supNumericoPreenchido(msknrNota, False) Then Exit Function

        Try
            'Valida Produto estocável
            If chkAplicacaoImediata.Value = VB6.vbUnchecked Then
                ' When the entry goes to stock rather than immediate application, every material
                ' in glfMateriais must be stockable. The first non-stockable one is loaded into
                ' the material fields, with the manufacturer cleared, so the user lands on it.
                For Each objMaterial In glfMateriais
                    If objMaterial.inEstocavel = VB6.vbUnchecked Then
                        supSMsgBox("O Produto " & objMaterial.cdMaterial & "-" & objMaterial.daMaterial & " não é estocável, não sendo possível a operação!", vbExclamation)
                        mskcdMaterial.Text = objMaterial.cdMaterial
                        lbldaMaterial.Caption = objMaterial.daMaterial
                        mskcdFabricante.Clear()
                        supVoltaCampoComSSTab(SSTabNota, mskcdMaterial)
                        Screen6.MousePointer = vbDefault
                        Exit Function
                    End If
                Next
            End If
            'Verifica se o valor é 0
            If TryParseDecimal(txtvlTotalProduto.Text) = 0 Then
                ' A product total that parses to zero is treated as an empty mandatory field.
                supSMsgBox("Campo com conteúdo Obrigatório!", vbExclamation)
                supVoltaCampoComSSTab(SSTabNota, txtvlTotalProduto, 3)
                Screen6.MousePointer = vbDefault
                Exit Function
            End If
            'Verifica se o valor é 0
            If TryParseDecimal(txtvlTotalNota.Text) = 0 Then
                supSMsgBox("Campo com conteúdo Obrigatório!", vbExclamation)
                supVoltaCampoComSSTab(SSTabNota, txtvlTotalNota, 3)
                Screen6.MousePointer = vbDefault
                Exit Function
            End If
            'Não pode ser maior que 1.000.000.000,00
            If TryParseDecimal(txtvlTotalNota.Text) >= 1000000000 Then
                ' The limit is inclusive, so a total of exactly 1000000000 is rejected. Unlike the
                ' checks above, focus is not moved to any field here.
                supSMsgBox("O valor total da operação não pode ser superior a 1.000.000.000,00!", vbExclamation)
                Screen6.MousePointer = vbDefault
                Exit Function
            End If
            ' locDiferenca is a scratch value reused by every check that follows, each block
            ' resetting it before use. In some blocks it holds a sum, in others a flag.
            locDiferenca = 0#
            'Verifica valor total do material em relação ao preço unitário e quantidade
            For locIndice = 1 To UBound6(locMaterial)
                ' Price × quantity is added per item and the running sum is rounded to two places
                ' after each item, not only at the end. Example: 2 × 10.50 = 21.00, plus 3 × 0.333
                ' = 0.999, gives 21.999, which becomes 22.00.
                locDiferenca += TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial)
                locDiferenca = Format6(locDiferenca, "0.00")
            Next
            ' An exact mismatch is only an error when its size exceeds glbvlArredondamentoNota.
            ' Example: with a tolerance of 0.05, a typed 22.03 against 22.00 passes, while 22.10
            ' fails.
            If Format6(locDiferenca, "0.00") <> TryParseDecimal(txtvlTotalProduto.Text) Then
                If Abs6(TryParseDecimal(txtvlTotalProduto.Text) - Format6(locDiferenca, "0.00")) > glbvlArredondamentoNota Then
                    supSMsgBox("Preço total do Material não confere com o calculado!", vbExclamation)
                    supVoltaCampoComSSTab(SSTabNota, txtvlTotalProduto, 3)
                    Screen6.MousePointer = vbDefault
                    Exit Function
                End If
            End If
            'Verifica os desconto
            locDiferenca = 1
            ' locDiferenca works as a flag here: it starts at 1 and drops to 0 at the first item
            ' marked "S" for discount. With a positive discount, at least one such item must
            ' exist. With a zero or negative discount, no item may be marked.
            If TryParseDecimal(txtvlDesconto.Text) > 0 Then
                For locIndice = 1 To UBound6(locMaterial)
                    If locMaterial(locIndice).inDesconto.Value = "S" Then
                        locDiferenca = 0
                        Exit For
                    End If
                Next
                If locDiferenca > 0 Then
                    supSMsgBox("Não existe Produto com desconto!", vbExclamation)
                    supVoltaCampoComSSTab(SSTabNota, txtvlDesconto, 3)
                    Screen6.MousePointer = vbDefault
                    Exit Function
                End If
                locDiferenca = 0
                For locIndice = 1 To UBound6(locMaterial)
                    If locMaterial(locIndice).inDesconto.Value = "S" Then
                        ' This sum of discounted items is not rounded per item, unlike the product
                        ' total above.
                        locDiferenca += TryParseDecimal(locMaterial(locIndice).qtdeMaterial) * TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario)
                    End If
                Next
                ' The discount may not exceed the value of the discounted items. Example: items
                ' totalling 50.00 allow up to 50.00, and 50.01 is rejected.
                If TryParseDecimal(locDiferenca) < TryParseDecimal(txtvlDesconto.Text) Then
                    supSMsgBox("O desconto não pode ser maior que o total de Materiais com desconto.", vbExclamation)
                    supVoltaCampoComSSTab(SSTabNota, txtvlDesconto, 3)
                    Screen6.MousePointer = vbDefault
                    Exit Function
                End If
            Else
                For locIndice = 1 To UBound6(locMaterial)
                    If locMaterial(locIndice).inDesconto.Value = "S" Then
                        locDiferenca = 0
                        Exit For
                    End If
                Next
                ' Reaching here with 0 means some item is marked for discount while the discount
                ' field is zero or negative.
                If locDiferenca = 0 Then
                    supSMsgBox("Valor do desconto deve ser maior que zero!", vbExclamation)
                    supVoltaCampoComSSTab(SSTabNota, txtvlDesconto, 3)
                    Screen6.MousePointer = vbDefault
                    Exit Function
                End If
            End If
            'Verifica o valor do IPI
            locDiferenca = 0
            For locIndice = 1 To UBound6(locMaterial)
                ' IPI per item is price × quantity × perIPI / 100, summed without intermediate
                ' rounding.
                locDiferenca += (((TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial)) * TryParseDecimal(locMaterial(locIndice).perIPI)) / 100)
            Next
            ' The sum is formatted to three places and then to two, and must equal the typed IPI
            ' exactly; no rounding tolerance applies. Example: 100.00 at 7.5% plus 33.33 at 10%
            ' gives 7.5 + 3.333 = 10.833, then 10.83.
            If Format6(Format6(locDiferenca, "0.000"), "0.00") <> TryParseDecimal(txtvlIPI.Text) Then
                supSMsgBox("Valor do IPI não confere com os percentuais!", vbExclamation)
                supVoltaCampoComSSTab(SSTabNota, txtvlIPI, 3)
                Screen6.MousePointer = vbDefault
                Exit Function
            End If

            ' For immediate application there are two paths. When locTemPedidoComRequisicao is
            ' set, each order is matched against the rows of locAplicacaoImediata. Otherwise the
            ' requisitioning-body and project fields on the form itself are required.
            If chkAplicacaoImediata.Value = VB6.vbChecked Then
                If locTemPedidoComRequisicao Then
                    'Valida Pedido
                    For Each objPedido In locPedido
                        For locContador = 1 To UBound6(locAplicacaoImediata)
                            ' For each order the inner loop stops at the first grid row with the
                            ' same order number. That row is checked for body code and project
                            ' only when the order's own requisition number is blank.
                            If objPedido.nrPedido = locAplicacaoImediata(locContador).nrPedido Then
                                If Trim(objPedido.nrRequisicao) <> "" Then
                                    If objPedido.nrRequisicao = locAplicacaoImediata(locContador).nrRequisicao Then
                                        Exit For
                                    Else
                                        Exit For
                                    End If
                                ElseIf Trim(locAplicacaoImediata(locContador).cdLocalReduzido) = "" Then
                                    supSMsgBox("Orgão para o pedido " & objPedido.nrPedido & " não informado!", vbExclamation)
                                    supVoltaCampoComSSTab(SSTabNota, txtnrPedidoAplicacao, 4)
                                    Screen6.MousePointer = vbDefault
                                    Exit Function
                                ElseIf Trim(locAplicacaoImediata(locContador).cdProjeto) = "" Then
                                    supSMsgBox("Requisição para o pedido " & objPedido.nrPedido & " não informado!", vbExclamation)
                                    supVoltaCampoComSSTab(SSTabNota, txtnrPedidoAplicacao, 4)
                                    Screen6.MousePointer = vbDefault
                                    Exit Function
                                Else
                                    Exit For
                                End If
                            End If
                        Next
                        '--------------------------
                        'Pedido não tem requisição
                        '--------------------------
                        If locContador > UBound6(locAplicacaoImediata) Then
                            ' If the inner loop ran to completion, locContador ends one past
                            ' UBound6, meaning no grid row matched this order. Example: with 3
                            ' rows and no match, locContador ends at 4 and the order is rejected;
                            ' with no rows at all it is 1 > 0 and is rejected too.
                            supSMsgBox("Requisição para o pedido " & objPedido.nrPedido & " não informada!", vbExclamation)
                            supVoltaCampoComSSTab(SSTabNota, txtnrPedidoAplicacao, 4)
                            Screen6.MousePointer = vbDefault
                            Exit Function
                        End If
                    Next
                    ' After the per-order pass, every grid row must have both a body code and a
                    ' project. RowIndex is set to the failing row before focus moves to the grid.
                    For locIndice = 1 To UBound6(locAplicacaoImediata)
                        'Valida orgao requisitante e projeto
                        If Trim(locAplicacaoImediata(locIndice).cdLocalReduzido) = "" Then
                            supSMsgBox("Órgão requisitante não informado!", vbExclamation)
                            trgAplicacaoImediata.RowIndex = locIndice
                            Screen6.MousePointer = vbDefault
                            supVoltaCampoComSSTab(SSTabNota, trgAplicacaoImediata, 4)
                            Exit Function
                        ElseIf Trim(locAplicacaoImediata(locIndice).cdProjeto) = "" Then
                            supSMsgBox("Projeto não informado!", vbExclamation)
                            trgAplicacaoImediata.RowIndex = locIndice
                            Screen6.MousePointer = vbDefault
                            supVoltaCampoComSSTab(SSTabNota, trgAplicacaoImediata, 4)
                            Exit Function
                        End If
                    Next
                Else
                    ' Without requisitions on the orders, the form-level body code and project are
                    ' the ones required.
                    If Trim(mskcdLocalReduzido.Text) = "" Then
                        supSMsgBox("Órgão requisitante não informado!", vbExclamation)
                        trgAplicacaoImediata.RowIndex = locIndice
                        Screen6.MousePointer = vbDefault
                        supVoltaCampoComSSTab(SSTabNota, mskcdLocalReduzido, 4)
                        Screen6.MousePointer = vbDefault
                        Exit Function
                    ElseIf Trim(mskcdProjeto.Text) = "" Then
                        supSMsgBox("Projeto não informado!", vbExclamation)
                        Screen6.MousePointer = vbDefault
                        supVoltaCampoComSSTab(SSTabNota, mskcdProjeto, 4)
                        Exit Function
                    End If
                End If
            End If

            'VALIDAÇÃO DO ARREDONDAMENTO
            locDiferenca = 0

            'VALOR TOTAL DOS PRODUTOS - DESCONTO + IPI + FRETE + DESPESAS
            locDiferenca = TryParseDecimal(txtvlTotalProduto.Text) - TryParseDecimal(txtvlDesconto.Text) + TryParseDecimal(txtvlIPI.Text) + TryParseDecimal(txtvlFrete.Text) + TryParseDecimal(txtvlDespesa.Text)

            ' The expected note total is products − discount + IPI + freight + expenses, with
            ' two-place rounding. An exact match leaves txtVlArredondamentoNota untouched. A
            ' larger difference than glbvlArredondamentoNota is an error.
            If Format6(locDiferenca, "0.00") <> TryParseDecimal(txtvlTotalNota.Text) Then
                If Abs6(TryParseDecimal(txtvlTotalNota.Text) - Format6(locDiferenca, "0.00")) > glbvlArredondamentoNota Then
                    supSMsgBox("Valor total da nota não confere!", vbExclamation)
                    Screen6.MousePointer = vbDefault
                    supVoltaCampoComSSTab(SSTabNota, txtvlTotalNota, 3)
                    Exit Function
                Else
                    ' Within tolerance, the difference is stored as the note's rounding amount.
                    ' Example: typed 1000.02 against a computed 1000.00 stores 0.02.
                    txtVlArredondamentoNota.Text = Format6((TryParseDecimal(txtvlTotalNota.Text) - Format6(locDiferenca, "0.00")), "0.00")
                End If
            End If

            locDiferenca = 0
            ' The discount base must equal exactly the per-item-rounded sum of price × quantity
            ' over items marked "S", with no tolerance.
            For locIndice = 1 To UBound6(locMaterial)
                If locMaterial(locIndice).inDesconto.Value = "S" Then
                    locDiferenca += TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial)
                    locDiferenca = Format6(locDiferenca, "0.00")
                End If
            Next

            If Format6(locDiferenca, "0.00") <> TryParseDecimal(txtvlBaseDesconto.Text) Then
                supSMsgBox("Valor da base do desconto não confere com o calculado!", vbExclamation)
                Screen6.MousePointer = vbDefault
                supVoltaCampoComSSTab(SSTabNota, txtvlBaseDesconto, 3)
                Exit Function
            End If

            locDiferenca = 0
            For locIndice = 1 To UBound6(locMaterial)
                ' The parsed perIPI is used as a Boolean, so any non-zero percentage counts the
                ' item towards the IPI base. Items at zero IPI are left out.
                If TryParseDecimal(locMaterial(locIndice).perIPI) Then
                    locDiferenca += TryParseDecimal(locMaterial(locIndice).vlPrecoUnitario) * TryParseDecimal(locMaterial(locIndice).qtdeMaterial)
                End If
            Next
            ' This base is rounded once after the loop, not per item as the discount base is, and
            ' must match exactly.
            locDiferenca = Format6(locDiferenca, "0.00")
            If TryParseDecimal(locDiferenca) <> TryParseDecimal(txtvlBaseIPI.Text) Then
                supSMsgBox("Valor da base do IPI não confere com o calculado!", vbExclamation)
                Screen6.MousePointer = vbDefault
                supVoltaCampoComSSTab(SSTabNota, txtvlBaseIPI, 3)
                Exit Function
            End If

            'Verifica se requisição tem itens sem local físico
            Dim tmplocTemLocalFisico As Boolean = False
            For locIndice = 1 To UBound6(locMaterial)
                ' The check applies only to materials whose entry from BuscaMaterialLista has
                ' inControleLocalFisico = -1. For those, physical-location rows must exist for the
                ' code and their quantities must add up to the item quantity. Example: item
                ' quantity 10 with locations of 6 and 4 passes; 6 and 3 fails.
                If BuscaMaterialLista(CInt(locMaterial(locIndice).cdMaterial)).inControleLocalFisico = -1 Then
                    Dim tmpQtde As Decimal = 0
                    ' The flag is reset for each controlled material so that one material's
                    ' locations cannot satisfy another.
                    tmplocTemLocalFisico = False
                    For locContador = 1 To UBound6(locMaterialLocalFisico)
                        If CInt(locMaterial(locIndice).cdMaterial) = locMaterialLocalFisico(locContador).cdMaterial Then
                            tmplocTemLocalFisico = True
                            tmpQtde += TryParseDecimal(locMaterialLocalFisico(locContador).qtdeMaterial)
                        End If
                    Next
                    If tmplocTemLocalFisico = False Then
                        supSMsgBox("Local Físico do Material não foi digitado!", vbExclamation)
                        ' On failure the item's values are copied back into the entry controls, so
                        ' the user sees and can edit the offending material.
                        mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                        lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                        txtsgUnidade.Caption = locMaterial(locIndice).NmUnidade
                        mskcdFabricante.Text = locMaterial(locIndice).cdfabricante
                        mskcdFabricante.Description = locMaterial(locIndice).nmFabricante
                        txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                        txtvlPrecoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                        txtPerIPI.Text = locMaterial(locIndice).perIPI
                        chkinDesconto.Value = If(locMaterial(locIndice).inDesconto.Value = "S", VB6.vbChecked, VB6.vbUnchecked)
                        Screen6.MousePointer = vbDefault
                        supVoltaCampoComSSTab(SSTabNota, mskcdMaterial)
                        Exit Function
                    Else
                        If tmpQtde <> TryParseDecimal(locMaterial(locIndice).qtdeMaterial) Then
                            supSMsgBox("Quantidade informada no local físico do Material é" & vbCr & "diferente do total do Material!", vbExclamation)
                            mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                            lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                            txtsgUnidade.Caption = locMaterial(locIndice).NmUnidade
                            mskcdFabricante.Text = locMaterial(locIndice).cdfabricante
                            mskcdFabricante.Description = locMaterial(locIndice).nmFabricante
                            txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                            txtvlPrecoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                            txtPerIPI.Text = locMaterial(locIndice).perIPI
                            chkinDesconto.Value = If(locMaterial(locIndice).inDesconto.Value = "S", VB6.vbChecked, VB6.vbUnchecked)
                            Screen6.MousePointer = vbDefault
                            supVoltaCampoComSSTab(SSTabNota, mskcdMaterial)
                            Exit Function
                        End If
                    End If
                End If
            Next
            'Verifica se o material esta bloqueado
            tmplocTemLocalFisico = False
            Dim objmaterialAS As clsMaterial
            For Each objmaterialAS In glfMateriais
                ' locRetorno is passed to MaterialBloqueado and then shown as the message, so the
                ' text shown comes from that call.
                If objmaterialAS.MaterialBloqueado(locRetorno) Then
                    supSMsgBox(locRetorno, vbExclamation)
                    Screen6.MousePointer = vbDefault
                    supVoltaCampoComSSTab(SSTabNota, mskcdMaterial)
                    Exit Function
                End If
            Next
            'Verifica se tem vencimento
            Dim locTemVencimento As Boolean = False
            For locIndice = 1 To UBound6(locMaterial)
                ' This check applies to materials with inControleVencimento = -1. A lot counts as
                ' already recorded if the database has an operation 1, 2, 4, 5 or 9 for this
                ' material and warehouse whose lot also appears on an operation 7 for this same
                ' note number, series and supplier.
                If BuscaMaterialLista(CInt(locMaterial(locIndice).cdMaterial)).inControleVencimento = -1 Then
                    glbSQL = "SELECT MovimentoVencimento.cdMaterial FROM MovimentoVencimento, Movimento"
                    glbSQL &= " WHERE MovimentoVencimento.nrLancamento = Movimento.nrLancamento"
                    glbSQL &= " AND MovimentoVencimento.cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL &= " AND MovimentoVencimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL &= " AND Movimento.cdOperacao IN (1, 2, 4, 5, 9)"
                    glbSQL &= " AND MovimentoVencimento.nrLote IN (SELECT nrLote"
                    glbSQL &= " FROM MovimentoVencimento, Movimento"
                    glbSQL &= " WHERE Movimento.nrLancamento = MovimentoVencimento.nrLancamento"
                    glbSQL &= " AND Movimento.cdOperacao = 7"
                    glbSQL &= " AND Movimento.cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL &= " AND Movimento.cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                    glbSQL &= " AND Movimento.nrDocumento = '" & supDuplicaAspas(msknrNota.Text) & "'"
                    ' A blank series is searched as a single space, in both this query and the
                    ' reversal query below.
                    glbSQL &= " AND Movimento.nrSerie = '" & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & "'"
                    glbSQL &= " AND Movimento.cdFornecedor = " & mskcdFornecedor.Text & ")"
                    'Executa instrução SQL
                    If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, rddbOpenDynamic, glbPlataforma, snpMovimentoVencimento) Then
                        Exit Function
                    End If
                    ' Existing database lots or typed rows in locMaterialVencimento both set
                    ' locTemVencimento.
                    If Not snpMovimentoVencimento.EOF Then
                        locTemVencimento = True
                    End If
                    snpMovimentoVencimento.Close()
                    ' tmpQtde sums only the typed lot rows for this material, and that sum is what
                    ' must equal the item quantity.
                    Dim tmpQtde As Decimal = 0
                    For locContador = 1 To UBound6(locMaterialVencimento)
                        If CInt(locMaterial(locIndice).cdMaterial) = locMaterialVencimento(locContador).cdMaterial Then
                            locTemVencimento = True
                            tmpQtde += TryParseDecimal(locMaterialVencimento(locContador).qtdeMaterial)
                        End If
                    Next
                    If locTemVencimento = False Then
                        supSMsgBox("Vencimento do Material não foi digitado!", vbExclamation)
                        mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                        lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                        txtsgUnidade.Caption = locMaterial(locIndice).NmUnidade
                        txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                        txtvlPrecoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                        txtPerIPI.Text = locMaterial(locIndice).perIPI
                        chkinDesconto.Value = If(locMaterial(locIndice).inDesconto.Value = "S", VB6.vbChecked, VB6.vbUnchecked)
                        Screen6.MousePointer = vbDefault
                        supVoltaCampoComSSTab(SSTabNota, mskcdMaterial)
                        Exit Function
                    Else
                        If tmpQtde <> TryParseDecimal(locMaterial(locIndice).qtdeMaterial) Then
                            supSMsgBox("Quantidade informada nos lotes do Material é" & vbCr & "diferente do total do Material!", vbExclamation)
                            mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                            lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                            txtsgUnidade.Caption = locMaterial(locIndice).NmUnidade
                            txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                            txtvlPrecoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                            txtPerIPI.Text = locMaterial(locIndice).perIPI
                            chkinDesconto.Value = If(locMaterial(locIndice).inDesconto.Value = "S", VB6.vbChecked, VB6.vbUnchecked)
                            Screen6.MousePointer = vbDefault
                            supVoltaCampoComSSTab(SSTabNota, mskcdMaterial)
                            Exit Function
                        End If
                    End If
                End If
            Next
            '------------------------------------------------------------------------------------------------
            'Verifica se existe empenho material que a quantidade total é menor que a quantidade definida na
            '   requisição no grid
            'Esta rotina serve para quem tem ou não empenho
            '------------------------------------------------------------------------------------------------
            For locIndice = 1 To UBound6(locMaterial)
                ' The value funEmpRetornaQtdeMaterial returns for the material from
                ' locEmpenhoMaterial must not exceed the item quantity. On failure the grid row is
                ' selected and its ButtonClick handler is invoked directly.
                If funEmpRetornaQtdeMaterial(locMaterial(locIndice).cdMaterial, locEmpenhoMaterial) > TryParseDecimal(locMaterial(locIndice).qtdeMaterial) Then
                    supSMsgBox("Quantidade informada nos empenhos do Material " & locMaterial(locIndice).nmMaterial & vbCr & " é maior que do Total do Material!", vbExclamation)
                    trgMaterial.RowIndex = locIndice
                    trgMaterial_ButtonClick()
                    Screen6.MousePointer = vbDefault
                    Exit Function
                End If
            Next
            ' The service receives the note key, orders, entry type, items, whether Estorna is
            ' enabled, and locIndice. On failure, the item loaded into the form is whichever index
            ' locIndice holds after the call.
            If Not clsNotaCompraService.ValidarGravacao(
                mskcdAlmoxarifado.Text, glfCDUG, mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text, enuTpInstrumentoContratual.Empenho,
                locPedido, clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota), locMaterial, sbbButtonBar.Buttons("Estorna").Enabled, locIndice) Then

                mskcdMaterial.Text = locMaterial(locIndice).cdMaterial
                lbldaMaterial.Caption = locMaterial(locIndice).nmMaterial
                txtsgUnidade.Caption = locMaterial(locIndice).NmUnidade
                txtqtdeMaterial.Text = locMaterial(locIndice).qtdeMaterial
                txtvlPrecoUnitario.Text = locMaterial(locIndice).vlPrecoUnitario
                txtPerIPI.Text = locMaterial(locIndice).perIPI
                chkinDesconto.Value = If(locMaterial(locIndice).inDesconto.Value = "S", VB6.vbChecked, VB6.vbUnchecked)
                Screen6.MousePointer = vbDefault
                supVoltaCampo(mskcdMaterial)
                Exit Function
            End If

            ' A blank rounding field is set to "0" before saving, since it is written only when
            ' the note total differs within tolerance.
            If Trim(txtVlArredondamentoNota.Text) = "" Then
                txtVlArredondamentoNota.Text = "0"
            End If

            'Se está em estornar nota de compra.
            If sbbButtonBar.Buttons("Estorna").Enabled = True Then
                ' Reversal mode: loads the existing operation 7 entry for this note. Text values
                ' here are delimited with double quotes, unlike the single quotes in the lot
                ' query.
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL &= " AND cdOperacao = 7 "
                glbSQL &= " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                glbSQL &= " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                glbSQL &= " AND cdFornecedor = " & mskcdFornecedor.Text
                'Executa instrução SQL
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rddbOpenDynamic, glbPlataforma, snpMovimento) Then
                    supVoltaCampo(txtnrSerie)
                    Exit Function
                End If
                If Not snpMovimento.EOF Then
                    ' This runs only when the stored entry was not immediate application but the
                    ' form now marks it as such. Each material's movements are then checked so
                    ' that taking its quantity out would not leave a negative balance.
                    If snpMovimento("inAplicacaoImediata").Value = False And chkAplicacaoImediata.Value = VB6.vbChecked Then
                        'Só entra quando é reversão de Aplicação imediata
                        For locIndice = 1 To UBound6(locMaterial)
                            glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                            glbSQL &= " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                            ' Dates are built as #mm/dd/yyyy# literals from the formatted movement
                            ' date.
                            glbSQL &= " AND dtMovimento > #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
                            glbSQL &= " AND (qtdeEntrada > 0 OR qtdeSaida > 0)"
                            ' funConvNumAmericano turns the quantity into a number literal for the
                            ' SQL. Any later movement whose balance minus this quantity is below
                            ' zero blocks the save. Example: a later balance of 5 with an item
                            ' quantity of 8 gives −3 and fails.
                            glbSQL &= " AND (sldQuantidade  - " & funConvNumAmericano(locMaterial(locIndice).qtdeMaterial) & ") < 0"
                            'Executa instrução SQL
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rddbOpenDynamic, glbPlataforma, snpxRef) Then
                                ' Both recordsets opened so far are closed on every exit path in
                                ' this loop.
                                snpMovimento.Close()
                                Exit Function
                            End If
                            If Not snpxRef.EOF Then
                                supSMsgBox("Não é possível a gravação, pois o saldo do Material " & vbCr & CInt(locMaterial(locIndice).cdMaterial) & " - " & funProcuraDaProduto(locMaterial(locIndice).cdMaterial) & vbCr & "ficaria negativo em " & Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy"), vbExclamation)
                                snpxRef.Close()
                                snpMovimento.Close()
                                Screen6.MousePointer = vbDefault
                                Exit Function
                            End If
                            snpxRef.Close()
                            'Verifica se a data da alteração é a última
                            glbSQL = "SELECT TOP 1 * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                            glbSQL &= " AND cdMaterial = " & CInt(locMaterial(locIndice).cdMaterial)
                            glbSQL &= " AND dtMovimento = #" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy") & "#"
                            glbSQL &= " ORDER BY nrLancamento DESC "
                            'Executa instrução SQL
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, rddbOpenDynamic, glbPlataforma, snpxRef) Then
                                snpMovimento.Close()
                                Exit Function
                            End If
                            If Not snpxRef.EOF Then
                                ' Example: a balance of 4 on that date with an item quantity of 6
                                ' is rejected.
                                If snpxRef("sldQuantidade").Value < TryParseDecimal(locMaterial(locIndice).qtdeMaterial) Then
                                    supSMsgBox("Não é possível a gravação, pois o saldo do Material " & vbCr & CInt(locMaterial(locIndice).cdMaterial) & " - " & funProcuraDaProduto(locMaterial(locIndice).cdMaterial) & vbCr & "ficaria negativo em " & Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy"), vbExclamation)
                                    snpxRef.Close()
                                    snpMovimento.Close()
                                    Screen6.MousePointer = vbDefault
                                    Exit Function
                                End If
                            End If
                            snpxRef.Close()
                        Next
                    End If
                End If
                ' The note recordset is closed whether or not a row was found.
                snpMovimento.Close()
            End If
            '------------------------------------------------------------------------------------------------
            'Verifica se foi digitado o pedido no grid
            '------------------------------------------------------------------------------------------------
            If locPedido.Count > 0 Then
                ' The first order matched by funPedNmMaterial triggers the request to enter
                ' quantities for that material in the item grid.
                objPedido = locPedido.Find(AddressOf funPedNmMaterial)
                If Not objPedido Is Nothing Then
                    supSMsgBox("Devem ser digitadas as quantidades na grade de Itens da Nota para o material " & objPedido.nmMaterial & ".", vbExclamation)
                    supVoltaCampoComSSTab(SSTabNota, mskcdMaterial)
                    Screen6.MousePointer = vbDefault
                    Exit Function
                End If
            End If
            ' Reached only after every check above has passed.
            funValidaCamposNota = True
            Exit Function
        Catch objException As Exception
            ' Any runtime error inside the Try is translated and shown as critical. The function
            ' returns False, since the result was never set to True.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical + vbOKOnly)
            Exit Function
        End Try
    End Function
#End Region

End Class
