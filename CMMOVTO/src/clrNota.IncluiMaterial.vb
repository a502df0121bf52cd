Option Strict Off
Option Explicit On

Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods
Imports VBLibrary.VB6Methods
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum
Imports Torravo.Financeiro

Partial Public Class clrNota
    Inherits SUControlador

#Region "Eventos Content"

    ''' <summary>
    ''' Commits the item typed in the material fields when focus leaves the discount box. Lots are
    ''' gathered for materials with expiry, then physical locations for materials with location
    ''' control, each checked against later balances. The item row in locMaterial is then updated or
    ''' appended, totals and commitments follow, and the order deliveries and process rows are
    ''' updated. Finally the item fields are cleared for the next material.
    ''' </summary>
    Public Sub chkinDesconto_Leave()
        Dim snpMovimentoLocalFisico As DAORecordset
        Dim inLocalFisico As Short
        Dim inVencimento As Short
        ' Filled by subNotaRegistraProdutoSimples. When non-empty it is shown at the end, the
        ' order grid is loaded, and the process rows are left unchanged.
        Dim mensagem As String = ""

        Try
            '==========================================================
            'Leave             : frmNota - holdframe1.chkinDesconto
            'Matriz de Entrada : locPedido(), locEmpenho(), locMaterial()
            'Matriz de Saida   : locMaterial()
            '------------------------------------------------------------------------------
            'valida campo - inicio
            '==========================================================

            If Form.ActiveControl6 Is mskcdMaterial Then Exit Sub
            ' Moving back to the material code or into the grid is not a commit.
            If Form.ActiveControl6 Is trgMaterial Then Exit Sub

            ' The checkbox is validated before the whole item.
            If Not supValidaCampo(chkinDesconto) Then Exit Sub

            If Not ValidaCamposMaterial() Then Exit Sub
            ' Focus still inside the item fields (quantity, price, IPI) means the item is still
            ' being typed, so nothing is committed.
            If Form.ActiveControl6 Is txtqtdeMaterial Then Exit Sub
            If Form.ActiveControl6 Is txtvlPrecoUnitario Then Exit Sub
            If Form.ActiveControl6 Is txtPerIPI Then Exit Sub

            'verifica se o material controla local físico e vencimento
            inLocalFisico = funProcurainLocalFisico(mskcdMaterial.Text)
            ' Both results are Shorts tested as Booleans; any non-zero value turns on that part.
            inVencimento = funProcurainVencimento(mskcdMaterial.Text)

            If inVencimento Then

                ' Called with 1 before this material's lots are taken out of
                ' locMaterialVencimento, and with 0 after they are rebuilt.
                If Not funOperacaoMatrizLoteLocal(1, mskcdMaterial.Text, locLoteLocal) Then Exit Sub

                ' Slot 0 stays empty, so the lots fill glbLoteMaterial from index 1.
                ReDim glbLoteMaterial(0)
                ' Copy taken before the rows are blanked. A cancelled lot window puts the lots
                ' back from it.
                Dim locVencimentoAnterior() As glbTabMaterial = VB6Support.CloneArray6(locMaterialVencimento)
                For locIndice = 1 To UBound6(locMaterialVencimento, 1)
                    If locMaterialVencimento(locIndice).cdMaterial = mskcdMaterial.Text Then

                        ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)

                        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).lote = locMaterialVencimento(locIndice).lote
                        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).dtValidade = locMaterialVencimento(locIndice).dtValidade
                        glbLoteMaterial(UBound6(glbLoteMaterial, 1)).qtdeMaterial = locMaterialVencimento(locIndice).qtdeMaterial

                        ' Rows are blanked rather than removed, so the array keeps its length.
                        ' Material code 0 matches no item, so sbbButtonBar_Grava's lot loop passes
                        ' over these rows.
                        locMaterialVencimento(locIndice).cdMaterial = 0
                        locMaterialVencimento(locIndice).lote = ""
                        locMaterialVencimento(locIndice).dtValidade = ""
                        locMaterialVencimento(locIndice).qtdeMaterial = ""

                    End If
                Next

                'MONTA A MATRIZ COM OS LOTES DO MATERIAL NA DATA DO MOVIMENTO
                If sbbButtonBar.Buttons("Estorna").Enabled And UBound6(glbLoteMaterial, 1) = 0 Then

                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdOperacao = 7 "
                    glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
                    glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                    ' Blank series becomes a single space, matching the stored rows.
                    glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                    glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text

                    ' A failed query returns focus to the checkbox and commits nothing.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenStaticRead, glbPlataforma, snpMovimento) Then
                        supVoltaCampo(chkinDesconto)
                        Exit Sub
                    End If

                    If Not snpMovimento.EOF Then

                        ' Only the first matching entry is used.
                        locnrLancamento = snpMovimento("nrLancamento").Value
                        glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                        glbSQL = glbSQL & " AND nrLancamento = " & CStr(locnrLancamento)

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenStaticRead, glbPlataforma, snpMovimentoVencimento) Then
                            supVoltaCampo(chkinDesconto)
                            Exit Sub
                        End If

                        If Not snpMovimentoVencimento.EOF Then

                            ' Restarts the array before filling it from the saved lots.
                            ReDim glbLoteMaterial(0)

                            locIndice = 0
                            Do While Not snpMovimentoVencimento.EOF

                                locIndice = locIndice + 1

                                ReDim Preserve glbLoteMaterial(UBound6(glbLoteMaterial, 1) + 1)

                                glbLoteMaterial(locIndice).lote = snpMovimentoVencimento("nrLote").Value
                                glbLoteMaterial(locIndice).dtValidade = snpMovimentoVencimento("dtValidade").Value
                                ' The saved moved quantity becomes the lot quantity offered in the
                                ' window.
                                glbLoteMaterial(locIndice).qtdeMaterial = snpMovimentoVencimento("qtdeMovimentada").Value
                                snpMovimentoVencimento.MoveNext()

                            Loop

                        End If
                        snpMovimentoVencimento.Close()

                    End If

                    snpMovimento.Close()

                    'MONTA A MATRIZ COM OS LOTES E LOCAIS FÍSICOS DO MATERIAL NA DATA DO MOVIMENTO
                    If Not funOperacaoMatrizLoteLocal(0, mskcdMaterial.Text, locLoteLocal) Then Exit Sub
                End If

                'entrada do estorno com dados da nota

                glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"
                ' Both globals are reset before the lot window is opened.
                glbInControleVenc = 0

                glbdtMovimento = Nothing

                ' Entry-mode lot window for the typed quantity on the movement date. On cancel the
                ' earlier lots are restored and the item is not committed.
                If Not funChamaJanelaVencimento("", "ENTRADA", mskdtMovimento.FormattedText, txtqtdeMaterial.Text, inLocalFisico, False) Then
                    locMaterialVencimento = locVencimentoAnterior
                    Exit Sub
                End If

                'MONTA A MATRIZ COM OS LOTES E LOCAIS FÍSICOS DO MATERIAL NA DATA DO MOVIMENTO
                If Not funOperacaoMatrizLoteLocal(0, mskcdMaterial.Text, locLoteLocal) Then Exit Sub

                ' Each lot the window returns is appended after the blanked rows. Example: two old
                ' lots and three new ones grow the array by three, and the two blanked rows
                ' remain.
                For locIndice = 1 To UBound6(glbLoteMaterial, 1)

                    ReDim Preserve locMaterialVencimento(UBound6(locMaterialVencimento, 1) + 1)
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).cdMaterial = mskcdMaterial.Text
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).lote = glbLoteMaterial(locIndice).lote
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).dtValidade = glbLoteMaterial(locIndice).dtValidade
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).dtFabricacao = glbLoteMaterial(locIndice).dtFabricacao
                    locMaterialVencimento(UBound6(locMaterialVencimento, 1)).qtdeMaterial = glbLoteMaterial(locIndice).qtdeMaterial

                Next

            End If

            ' ======================================================= 
            ' VALIDA CAMPO - FIM
            ' =======================================================

            If inLocalFisico Then

                '==========================================================
                'Matriz de Entrada : locMaterial()
                'Matriz de Saida   : locMaterial()
                '==========================================================

                ReDim glbLocalFisico(0)
                ' Same take-out pattern as for lots. This material's locations move into
                ' glbLocalFisico and their rows are blanked in place.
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
                        locMaterialLocalFisico(locIndice).sldQuantidade = ""
                        locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = ""

                    End If
                Next

                ' With both controls, the locations come from glbLoteLocal and no location window
                ' is opened.
                If inLocalFisico And inVencimento Then

                    If Not funMontaMatrizLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, glbLoteLocal, glbLocalFisico) Then Exit Sub

                Else

                    '---------------------------------------------------------------
                    'Local Físico do produto
                    '---------------------------------------------------------------

                    glbParametro = mskcdAlmoxarifado.Text & "@" & mskcdMaterial.Text & "@0@0@0@0@0"

                    Dim lclrDigitacaoLocalFisico As clrDigitacaoLocalFisico

                    ' The location-entry window is opened modally further down, after its type and
                    ' quantity are set.
                    lclrDigitacaoLocalFisico = supInicializaFormModal(Of frmDigitacaoLocalFisico, clrDigitacaoLocalFisico)()

                    ' ALTERAMATERIAL is used on a loaded note, ENTRADA on a new one.
                    If sbbButtonBar.Buttons("Estorna").Enabled Then
                        lclrDigitacaoLocalFisico.txtTipo.Text = "ALTERAMATERIAL"
                    Else
                        lclrDigitacaoLocalFisico.txtTipo.Text = "ENTRADA"
                    End If

                    lclrDigitacaoLocalFisico.QtdeMaterial = txtqtdeMaterial.Text

                    'MONTA A MATRIZ COM OS LOCAIS FÍSICOS DO MATERIAL NA DATA DO MOVIMENTO
                    If sbbButtonBar.Buttons("Estorna").Enabled And UBound6(glbLocalFisico, 1) = 0 Then

                        glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        glbSQL = glbSQL & " AND cdOperacao = 7 "
                        glbSQL = glbSQL & " AND cdFornecedor = " & mskcdFornecedor.Text
                        glbSQL = glbSQL & " AND nrDocumento = """ & supDuplicaAspas(msknrNota.Text) & """"
                        glbSQL = glbSQL & " AND nrSerie = """ & supDuplicaAspas(If(String.IsNullOrEmpty(txtnrSerie.Text), " ", txtnrSerie.Text)) & """"
                        glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text

                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenStaticRead, glbPlataforma, snpMovimento) Then
                            supVoltaCampo(chkinDesconto)
                            Exit Sub
                        End If

                        If Not snpMovimento.EOF Then

                            locnrLancamento = snpMovimento("nrLancamento").Value
                            glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                            glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                            glbSQL = glbSQL & " AND nrLancamento = " & CStr(locnrLancamento)

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenStaticRead, glbPlataforma, snpMovimentoLocalFisico) Then
                                supVoltaCampo(chkinDesconto)
                                Exit Sub
                            End If

                            If Not snpMovimentoLocalFisico.EOF Then

                                ReDim glbLocalFisico(0)

                                locIndice = 0
                                Do While Not snpMovimentoLocalFisico.EOF

                                    locIndice = locIndice + 1

                                    ReDim Preserve glbLocalFisico(UBound6(glbLocalFisico, 1) + 1)

                                    glbLocalFisico(locIndice).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                    glbLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                                    ' Quantity and previous quantity are both the saved entry, so
                                    ' an unchanged location adds no difference to the balance
                                    ' check below.
                                    glbLocalFisico(locIndice).qtdeMaterial = snpMovimentoLocalFisico("qtdeEntrada").Value
                                    glbLocalFisico(locIndice).sldQuantidade = snpMovimentoLocalFisico("sldQuantidade").Value
                                    glbLocalFisico(locIndice).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeEntrada").Value

                                    snpMovimentoLocalFisico.MoveNext()

                                Loop

                            End If
                            snpMovimentoLocalFisico.Close()

                        End If
                        snpMovimento.Close()
                    End If

                    ' Runs modally. glbParametro is cleared once it returns.
                    Call supAbreFormModal(lclrDigitacaoLocalFisico, "", True)

                    glbParametro = ""

                End If

                'VERIFICA SE O SALDO DOS LOCAIS FÍSICOS FICARIA NEGATIVO

                For locIndice = 1 To UBound6(glbLocalFisico, 1)

                    ' Looks for any movement at this location on or after the movement date whose
                    ' balance would drop below zero. The amount removed is previous minus new
                    ' quantity. Example: previous 10, new 4 gives 6; a later balance of 5 becomes
                    ' −1 and is refused.
                    glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    glbSQL = glbSQL & " AND cdMaterial = " & mskcdMaterial.Text
                    glbSQL = glbSQL & " AND cdLocalFisicoReduzido = " & glbLocalFisico(locIndice).cdLocalFisicoReduzido
                    ' The date is written as a #mm/dd/yyyy# literal.
                    glbSQL = glbSQL & " AND dtMovimento >=#" & Format6(mskdtMovimento.FormattedText, "mm/dd/yyyy", 0, 0) & "#"
                    glbSQL = glbSQL & " AND (qtdeEntrada > 0 OR qtdeSaida > 0)"
                    ' Empty quantities count as 0. The difference is written through
                    ' funConvNumAmericano into the SQL text.
                    glbSQL = glbSQL & " AND (sldQuantidade - (" & funConvNumAmericano(TryParseDecimal(If(glbLocalFisico(locIndice).qtdeMaterialAnterior = "", 0, glbLocalFisico(locIndice).qtdeMaterialAnterior)) - TryParseDecimal(If(glbLocalFisico(locIndice).qtdeMaterial = "", 0, glbLocalFisico(locIndice).qtdeMaterial))) & ")) < 0"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.snpOpenStaticRead, glbPlataforma, snpxRef) Then
                        supVoltaCampo(chkinDesconto)
                        Exit Sub
                    End If

                    ' A balance that would go negative is refused, naming the first movement found
                    ' with its location and date.
                    If Not snpxRef.EOF Then

                        Call supSMsgBox("Não é possível a gravação, pois o saldo do Material " & vbCr & _
                            mskcdMaterial.Text & " - " & funProcuraDaProduto(mskcdMaterial.Text, 1, 0) & vbCr & "no local físico " & snpxRef("cdLocalFisicoReduzido").Value & " - " & _
                            funProcuraDsLocalFisico(snpxRef("cdLocalFisicoReduzido").Value) & vbCr & "ficaria negativo em " & _
                            Format6(snpxRef("dtMovimento").Value, "dd/mm/yyyy", 0, 0), vbExclamation)

                        snpxRef.Close()
                        ' The refused location and every one after it go back into
                        ' locMaterialLocalFisico. Those before it were appended in earlier passes,
                        ' so none is lost. Focus goes to the quantity.
                        For locIndiceRestante As Integer = locIndice To UBound6(glbLocalFisico, 1)
                            ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)
                            locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                            locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
                            locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = glbLocalFisico(locIndiceRestante).cdLocalFisicoReduzido
                            locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = glbLocalFisico(locIndiceRestante).dsLocalFisico
                            locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = glbLocalFisico(locIndiceRestante).qtdeMaterial
                            locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = glbLocalFisico(locIndiceRestante).sldQuantidade
                            locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = glbLocalFisico(locIndiceRestante).qtdeMaterialAnterior
                        Next
                        supVoltaCampo(txtqtdeMaterial)
                        Exit Sub

                    End If

                    snpxRef.Close()

                    'ATUALIZA LOCAL FÍSICO NA MATERIAL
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


                'atualiza local físico na material
                For locIndice = 1 To UBound6(locMaterialLocalFisico, 1)
                    ' Without location control the material keeps a single row with its default
                    ' location, the current balance formatted "0.00", and the typed quantity as
                    ' both new and previous. An existing row is rewritten in place.
                    If locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text Then

                        locMaterialLocalFisico(locIndice).cdAlmoxarifado = mskcdAlmoxarifado.Text
                        locMaterialLocalFisico(locIndice).cdMaterial = mskcdMaterial.Text
                        locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
                        locMaterialLocalFisico(locIndice).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido)
                        locMaterialLocalFisico(locIndice).qtdeMaterial = txtqtdeMaterial.Text
                        locMaterialLocalFisico(locIndice).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(locIndice).cdLocalFisicoReduzido), "0.00", 0, 0)
                        locMaterialLocalFisico(locIndice).qtdeMaterialAnterior = txtqtdeMaterial.Text

                        ' Jumps to the item update, past the append below and the first
                        ' subNotaRegistraProdutoSimples call.
                        GoTo L1
                    End If
                Next

                ' No row for this material yet, so one is appended with the same values.
                ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1) + 1)

                locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdMaterial = mskcdMaterial.Text
                locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(mskcdMaterial.Text)))
                locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido)
                locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterial = txtqtdeMaterial.Text
                locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, mskcdMaterial.Text, locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).cdLocalFisicoReduzido), "0.00", 0, 0)
                locMaterialLocalFisico(UBound6(locMaterialLocalFisico, 1)).qtdeMaterialAnterior = txtqtdeMaterial.Text

            End If

            ' Cleared before subNotaRegistraProdutoSimples, which may fill it.
            mensagem = String.Empty

            subNotaRegistraProdutoSimples(locPedido, mskcdMaterial.Text, txtqtdeMaterial.Text, mensagem)

            ' ======================================================= 
            ' GRAVA MATERIAL - FIM
            ' ======================================================= 

            '==========================================================
            'Processamento : Guarda todos os produtos da requisicao na
            '                matriz locMaterial()
            'Entrada       : mskcdMaterial
            '                txtdsMaterial
            '' ======================================================= 

L1:
            ' An item already in locMaterial is updated in place. Otherwise the loop ends without
            ' a match and a new row is appended after it.
            For locIndice = 1 To UBound6(locMaterial, 1)
                If locMaterial(locIndice).cdMaterial = mskcdMaterial.Text Then


                    'VERIFICA SE FOI ALTERADA A QTDE DO MATERIAL - INICIO
                    '=======================================================

                    If sbbButtonBar.Buttons("Estorna").Enabled Then
                        ' On a loaded note, a changed quantity marks the item with Refazer.
                        If TryParseDecimal(txtqtdeMaterial.Text, 0) <> TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0) Then

                            locMaterial(locIndice).Refazer = True

                        End If
                    End If

                    '=======================================================
                    'VERIFICA SE FOI ALTERADA A QTDE DO MATERIAL - FIM

                    If Not String.IsNullOrEmpty(txtnrEmpenho.Text) OrElse Not locEmpenhoMaterial.Exists(Function(x) x.cdMaterial = mskcdMaterial.Text) Then
                        ' The commitment is written when typed, or when the material has no
                        ' commitment row. A blank field therefore does not erase a commitment
                        ' already linked.
                        locMaterial(locIndice).nrEmpenho = txtnrEmpenho.Text
                    End If

                    locMaterial(locIndice).nmMaterial = lbldaMaterial.Caption
                    locMaterial(locIndice).NmUnidade = txtsgUnidade.Caption
                    locMaterial(locIndice).cdfabricante = mskcdFabricante.Text
                    locMaterial(locIndice).nmFabricante = mskcdFabricante.Description
                    locMaterial(locIndice).qtdeMaterial = txtqtdeMaterial.Text
                    ' qtdeMaterialGravada keeps the first quantity ever given for the item; later
                    ' edits do not change it.
                    If locMaterial(locIndice).qtdeMaterialGravada = "" Then
                        locMaterial(locIndice).qtdeMaterialGravada = txtqtdeMaterial.Text
                    End If
                    locMaterial(locIndice).vlPrecoUnitario = txtvlPrecoUnitario.Text
                    locMaterial(locIndice).perIPI = txtPerIPI.Text
                    ' Stored as "S"/"N", the values sbbButtonBar_Grava tests for the discount
                    ' share.
                    locMaterial(locIndice).inDesconto.Value = If(chkinDesconto.Value = 1, "S", "N")
                    locMaterial(locIndice).cdClassificacao = funProcuracdClasseReduzida(mskcdMaterial.Text)

                    subNotaRegistraProdutoSimples(locPedido, mskcdMaterial.Text, txtqtdeMaterial.Text, mensagem)

                    ' The grid is moved to the edited row and redrawn. The jump then skips the
                    ' append.
                    trgMaterial.RowIndex = locIndice
                    trgMaterial.Refresh(locIndice)

                    supVoltaCampo(mskcdMaterial)
                    GoTo L2
                End If
            Next

            ' A For loop that ends without a match leaves its counter one past the last index.
            ' Example: 3 items leave locIndice at 4, and the array grows to 4, so locIndice
            ' addresses the new row. With no items the counter stays at 1.
            RedimPreserve6(locMaterial, 0, UBound6(locMaterial, 1) + 1)

            If sbbButtonBar.Buttons("Estorna").Enabled Then
                ' A new item with a positive quantity on a loaded note is marked with Refazer.
                If TryParseDecimal(txtqtdeMaterial.Text, 0) > 0 Then
                    locMaterial(locIndice).Refazer = True
                End If
            End If

            If Not String.IsNullOrEmpty(txtnrEmpenho.Text) OrElse Not locEmpenhoMaterial.Exists(Function(x) x.cdMaterial = mskcdMaterial.Text) Then
                locMaterial(locIndice).nrEmpenho = txtnrEmpenho.Text
            End If

            locMaterial(locIndice).cdMaterial = mskcdMaterial.Text
            locMaterial(locIndice).nmMaterial = lbldaMaterial.Caption
            locMaterial(locIndice).NmUnidade = txtsgUnidade.Caption
            locMaterial(locIndice).cdfabricante = mskcdFabricante.Text
            locMaterial(locIndice).nmFabricante = mskcdFabricante.Description
            locMaterial(locIndice).qtdeMaterial = txtqtdeMaterial.Text
            If locMaterial(locIndice).qtdeMaterialGravada = "" Then
                locMaterial(locIndice).qtdeMaterialGravada = txtqtdeMaterial.Text
            End If
            locMaterial(locIndice).vlPrecoUnitario = txtvlPrecoUnitario.Text
            locMaterial(locIndice).perIPI = txtPerIPI.Text
            locMaterial(locIndice).inDesconto.Value = If(chkinDesconto.Value = 1, "S", "N")
            locMaterial(locIndice).cdClassificacao = funProcuracdClasseReduzida(mskcdMaterial.Text)

            ' The grid row count follows the array's upper bound.
            trgMaterial.Rows = UBound6(locMaterial, 1)
            trgMaterial.Refresh(0)


L2:
            ' Product totals are recalculated on both paths, whether the item was edited or
            ' appended.
            subRecalculaTotalProduto()

            ' ======================================================= 
            ' TRATA EMPENHO - INICIO
            ' ======================================================= 

            If txtnrEmpenho.Text <> "" Then
                ' With a commitment typed, that commitment is adjusted. Every order line of this
                ' material then takes the typed quantity as delivered.
                subEmpTrataAlteracao(mskcdMaterial.Text, lbldaMaterial.Caption, txtqtdeMaterial.Text, txtnrEmpenho.Text, locEmpenhoMaterial)

                For Each objx As clsPedido In locPedido
                    If TryParseInteger(mskcdMaterial.Text, 0) = objx.cdMaterial Then
                        objx.qtdeEntregue = txtqtdeMaterial.Text
                    End If
                Next
            Else
                For Each objx As clsPedido In locPedido
                    If TryParseInteger(mskcdMaterial.Text, 0) = objx.cdMaterial Then
                        ' Without one, each order line of the material adjusts its own nrEmpenhoCP
                        ' commitment and takes the typed quantity as delivered.
                        Call subEmpTrataAlteracao(mskcdMaterial.Text, lbldaMaterial.Caption, txtqtdeMaterial.Text, objx.nrEmpenhoCP, locEmpenhoMaterial)
                        objx.qtdeEntregue = txtqtdeMaterial.Text
                    End If
                Next
            End If

            ' ======================================================= 
            ' TRATA EMPENHO - FIM
            ' ======================================================= 

            If Not glbinIntegradoLC Then

                ' Process rows are kept only when glbinIntegradoLC is off, glfUsaProcesso is on,
                ' and no message came back.
                If glfUsaProcesso Then

                    If String.IsNullOrEmpty(mensagem) Then

                        Dim inProcesso As clsProcesso

                        ' locIndice points to the edited row or the new one, depending on the path
                        ' taken.
                        inProcesso = locProcesso.Find(Function(x) x.cdMaterial = locMaterial(locIndice).cdMaterial)

                        If inProcesso Is Nothing Then

                            Dim outProcesso As New clsProcesso

                            outProcesso.nrPedido = ""
                            outProcesso.nrAutorizacao = ""
                            outProcesso.dsModalidade = ""
                            outProcesso.dtAnoProcesso = 0
                            outProcesso.nrProcesso = 0
                            outProcesso.nrModalidade = 0
                            ' New rows carry only the material, padded to 7 digits and joined to
                            ' its description, with its quantity. Example: material 123 shows as
                            ' "0000123-" plus the description.
                            outProcesso.nmMaterial = Format6(locMaterial(locIndice).cdMaterial, "0000000", 0, 0) & "-" & lbldaMaterial.Caption
                            outProcesso.qtdeMaterial = TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0)

                            locProcesso.Add(outProcesso)

                        Else

                            ' An existing process row of the material only has its quantity
                            ' updated.
                            inProcesso.qtdeMaterial = TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0)

                        End If

                        trgProcesso.Rows = locProcesso.Count
                        trgProcesso.Refresh(0)

                    End If

                End If

            End If

            ' The item fields are cleared so the next material starts empty.
            mskcdMaterial.Clear()
            lbldaMaterial.Caption = ""
            txtsgUnidade.Caption = ""

            mskcdFabricante.Clear()
            mskcdFabricante.Description = ""

            txtqtdeMaterial.Clear()
            txtvlPrecoUnitario.Clear()

            txtPerIPI.Clear()
            chkinDesconto.Value = 0

            'valor que define o momento em que a digitação está acontecendo na nota
            If Not locAplicacao = -1 Then
                ' Unless locAplicacao is −1, a loaded note has Grava turned off once an item is
                ' committed.
                If sbbButtonBar.Buttons("Estorna").Enabled Then
                    'evita que este controle interfira na gravação
                    sbbButtonBar.Buttons("Grava").Enabled = False

                End If
            End If

            If Not String.IsNullOrEmpty(mensagem) Then
                ' After the message, the order and requisition grid is loaded for the item's
                ' material and quantity.
                Call supSMsgBox(mensagem, vbInformation)
                Call subCarregaGridPedidoRequisicao(TryParseInteger(locMaterial(locIndice).cdMaterial, 0), TryParseDecimal(locMaterial(locIndice).qtdeMaterial, 0))
            End If

            ' Focus returns to the material code for the next item.
            supVoltaCampo(mskcdMaterial)

        Catch ex As Exception
            ' An unexpected error shows the translated Err text. The item may then be only partly
            ' committed.
            Call supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
        End Try

    End Sub

#End Region

End Class
