Option Strict Off
Option Explicit On


Imports SULibrary
Imports CM.Comum
Imports SUControls
Imports [AS].Comum

Imports VBLibrary.ADODB
Imports VBLibrary.VB6
Imports VBLibrary.VBRUN
Imports VBLibrary.DAO

Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6ArrayMethods

Partial Public Class clrEntregaMaterial
	Inherits SUControlador

    ''' <summary>
    ''' Runs when the receipt field is left. It loads a receipt that already exists for this
    ''' warehouse, or treats the number as a new receipt and can fill the grid with the
    ''' requisition's pending items. It fills locMaterial, locMaterialLocalFisico and
    ''' locMaterialVencimento, which the grid handlers and ValidaCdMaterial read from index 1 up. It
    ''' also decides which buttons and fields stay enabled.
    ''' </summary>
    Public Sub txtnrRecibo_Leave()

        ' Declared outside the Try so the Catch block can close it if the pending-items query has
        ' already opened it.
        Dim resMovimento As VBLibrary.DAORecordset
        Try
            ' indiceCampos counts physical-place rows and indiceCampos1 counts expiry-lot rows.
            ' Both start at zero, so each lands on the slot just added only while its array
            ' started with an upper bound of 0.
            Dim indiceCampos, indiceCampos1 As Short

            '  Efetua consistência do campo.
            If Not supValidaCampo(txtnrRecibo) Then Exit Sub
            ' Without a warehouse and a requisition the handler returns before anything on the
            ' form is changed.
            If Not supCampoPreenchido(mskcdAlmoxarifado) Then Exit Sub
            If Not supCampoPreenchido(txtnrRequisicao) Then Exit Sub

            '  Habilita campo de qtde do material na coleção de rastreio para
            '  a sessão corrente.
            picResto.Enabled = True

            '  Desabilita a quantidade a entregar para aceitar sempre o preenchimento
            '  com saldo a entregar.
            txtqtdeEntregar.Enabled = False
            ' These stay disabled so the quantity to deliver is always proposed from the balance
            ' rather than typed.
            txtvlCustoMedio.Enabled = False
            txtsldQuantidade.Enabled = False

            '  Marca que o recibo não se destina a aplicação imediata.
            locAplicacao = 0

            ' Unless the general receipt option is on, a plain number gets the four-digit year of
            ' the movement date. For example, "15" becomes "15/" followed by that year. Text that
            ' already has a slash, or whose Val is 0, is left unchanged.
            If Not glbinReciboGeral Then
                '  Complementa o número do recibo com o ano atual.
                If Val(txtnrRecibo.Text) > 0 AndAlso InStr(txtnrRecibo.Text, "/") = 0 Then
                    txtnrRecibo.Text = txtnrRecibo.Text & "/" & Format6(mskdtMovimento.FormattedText, "yyyy")
                End If
            End If

            '  Verifica se a requisicao ja foi totalmente entregue.
            glbSQL = "Select * FROM Recibo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
            ' Single quotes are doubled inside the SQL literal, so "12'A" is sent as '12''A'.
            glbSQL = glbSQL & " And nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
            ' If the query cannot be opened, focus goes back to the receipt field and nothing else
            ' is done.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpRecibo) Then
                supVoltaCampo(txtnrRecibo)
                Exit Sub
            End If
            ' A receipt found here sets locReqEntregue to False. When none is found, the flag
            ' keeps whatever value it already had.
            If Not snpRecibo.EOF Then
                locReqEntregue = False
            End If

            '  Caso o recibo imediato não seja todo entregue, permite o acerto
            '  da quantidade restante a entregar.
            snpRecibo.Close()
            ' When locReqEntregue is True, the whole load is skipped, leaving only the cursor
            ' reset and the emission-date default at the end.
            If Not locReqEntregue Then
                '  Caso o recibo existe, carrega os materiais
                '  para o tabMaterial.
                glbSQL = "SELECT * FROM Recibo WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
                ' The same query is opened again because the first recordset was closed just
                ' above.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpRecibo) Then
                    supVoltaCampo(txtnrRecibo)
                    Exit Sub
                End If

                ' A receipt found means an existing delivery is loaded for viewing or reversal.
                ' Otherwise the Else branch treats the number as a new receipt.
                If Not snpRecibo.EOF Then
                    '  Verifica se o recibo digitado está para a requisição
                    '  corrente.
                    If snpRecibo("nrRequisicao").Value <> txtnrRequisicao.Text Then
                        ' A receipt that belongs to another requisition is rejected with that
                        ' requisition's number, and the whole form is cleared.
                        supSMsgBox("O Recibo de Entrega não é desta requisição. " & vbCr & "O Recibo refere-se à requisição " & snpRecibo("nrRequisicao").Value, vbExclamation)
                        supLimpaForm(Form)
                        Exit Sub
                    End If

                    '  Verifica se o recibo é de aplicação imediata, cujos itens
                    '  ficaram pendentes.
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    ' Operation 2 rows for this requisition and receipt mark it as immediate
                    ' application. Here nrDocumento is compared with a double-quoted literal whose
                    ' inner double quotes are doubled.
                    glbSQL = glbSQL & " AND cdOperacao = 2 "
                    glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & Replace(txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                    glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimento) Then
                        supVoltaCampo(txtnrRecibo)
                        Exit Sub
                    End If
                    If Not snpMovimento.EOF Then
                        supSMsgBox("O Recibo de Entrega se destina a Aplicação Imediata." & vbCr & "A alteração ou exclusão não são permitidas.", vbExclamation)
                        ' True is stored as -1 in the Short. In ValidaCdMaterial, Not -1 is 0, so
                        ' the requisition balance query there is skipped for this receipt.
                        locAplicacao = True
                    End If
                    snpMovimento.Close()
                    '  Verifica se há devolução cadastrada com esse recibo.
                    '  Caso haja devolução o recibo não pode ser alterado.
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    ' Operation 3 rows are returns. Any return recorded with this receipt clears
                    ' the form and stops the load.
                    glbSQL = glbSQL & " AND cdOperacao = 3"
                    glbSQL = glbSQL & " AND nrRequisicao = " & Chr(34) & Replace(txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                    glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpxRef) Then
                        supVoltaCampo(txtnrRecibo)
                        Exit Sub
                    End If
                    If Not snpxRef.EOF Then
                        supSMsgBox("Existe devolução para este Recibo de Entrega. Alteração não permitida.", vbExclamation)
                        snpxRef.Close()
                        supLimpaForm(Form)
                        Exit Sub
                    End If
                    snpxRef.Close()

                    '  Se estiver tratando requisição pendente, não habilita
                    '  o botão de gravação e altera como somente leitura o
                    '  cabeçalho do recibo (data de movimento e emissão)
                    '  para não permitir alteração.
                    If locAplicacao = 0 Then
                        ' Only a regular receipt enables saving and reversal, locks the entry
                        ' fields and sends focus to the button bar. An immediate-application
                        ' receipt leaves these controls as they were.
                        sbbButtonBar.Buttons("Grava").Enabled = True
                        sbbButtonBar.Buttons("Estorna").Enabled = True
                        mskdtEmissao.Enabled = False
                        mskcdMaterial.Enabled = False
                        lblDsUnidade.Enabled = False
                        Label11.Enabled = False
                        txtqtdeFornecida.Enabled = False
                        txtqtdeEntregar.Enabled = False
                        txtvlCustoMedio.Enabled = False
                        supVoltaCampo(sbbButtonBar)
                    End If

                    '  Habilita a impressão do recibo
                    sbbButtonBar.Buttons("Imprime").Enabled = True

                    ' The stored movement date replaces whatever was typed, so the checks below
                    ' use the receipt's own date.
                    mskdtMovimento.Text = snpRecibo("dtMovimento").Value
                    '  Verifica data permitida para movimentação.
                    If Not glbDtAnterior Then
                        ' With past dates not allowed, a receipt whose date is no longer open for
                        ' movement clears the form.
                        If Not funVerificaDtMovimento(mskcdAlmoxarifado.Text, CDate6(snpRecibo("dtMovimento").Value)) Then
                            supLimpaForm(Form)
                            Exit Sub
                        End If
                    End If
                    mskdtMovimento.Enabled = False
                    mskdtEmissao.Text = snpRecibo("dtRecibo").Value


                    ' The delivery rows of the receipt are read next. Each row becomes a grid item
                    ' and also brings its physical places and expiry lots.
                    glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                    '  Caso a requisição não se destine a aplicação imediata, restringe
                    '  para carregar o recibo da entrega e não da devolução, conforme registros
                    '  gravados na tabela movimento.
                    If locAplicacao Then
                        glbSQL = glbSQL & " AND cdOperacao = 2 "
                    Else
                        glbSQL = glbSQL & " AND cdOperacao = 1 "
                    End If
                    glbSQL = glbSQL & " AND nrDocumento = " & Chr(34) & Replace(txtnrRequisicao.Text, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                    glbSQL = glbSQL & " AND nrRecibo = '" & Replace(txtnrRecibo.Text, "'", "''") & "'"
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimento) Then
                        ' Focus is returned only if the receipt field is still enabled.
                        If txtnrRecibo.Enabled Then
                            supVoltaCampo(txtnrRecibo)
                        End If
                        Exit Sub
                    End If
                    locIndice = 0
                    indiceCampos = 0
                    indiceCampos1 = 0 'para carga do tabela de vencimento
                    ' The lot and place data goes into locLoteLocal once, using only the first
                    ' row's posting number. If that fails, the handler exits without a message.
                    If Not snpMovimento.EOF Then

                        '  Para cada movimentação que corresponda ao recibo e à requisição.
                        If Not funCarregaMovimentoLoteLocal(mskcdAlmoxarifado.Text, snpMovimento("nrLancamento").Value, locLoteLocal) Then
                            Exit Sub
                        End If
                    End If

                    Do While Not snpMovimento.EOF

                        '  Verifica se a quantidade fornecida foi maior que zero, visando
                        '  carregar a tela somente para as entregas com material
                        '  fornecido.
                        If snpMovimento("qtdeFornecida").Value > 0 Then
                            ' locIndice is the grid row: trgMaterial_Fetch reads locMaterial(Row)
                            ' directly, so item n must sit in slot n.
                            locIndice = locIndice + 1
                            RedimPreserve6(locMaterial, 0, UBound6(locMaterial) + 1)
                            locMaterial(locIndice).cdMaterial = snpMovimento("cdMaterial").Value
                            locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpMovimento("cdMaterial").Value, 1)
                            locMaterial(locIndice).NmUnidade = funProcuradsUnidadeMaterial(snpMovimento("cdMaterial").Value)
                            locMaterial(locIndice).qtdePedida = Format6(funProcuraQtdePedidaRequisicao(mskcdAlmoxarifado.Text, snpMovimento("cdMaterial").Value, txtnrRequisicao.Text), glbMascaraQtdeMaterial.Mascara)
                            ' qtdeFornecida holds the masked text shown in the grid, while
                            ' qtdeMaterialGravada keeps the raw saved quantity.
                            locMaterial(locIndice).qtdeFornecida = Format6(snpMovimento("qtdeFornecida").Value, glbMascaraQtdeMaterial.Mascara)
                            locMaterial(locIndice).qtdeMaterialGravada = snpMovimento("qtdeFornecida").Value
                            locMaterial(locIndice).inControleLocalFisico = funProcurainLocalFisico(snpMovimento("cdMaterial").Value)
                            locMaterial(locIndice).inControleVencimento = funProcurainVencimento(snpMovimento("cdMaterial").Value)
                            locMaterial(UBound6(locMaterial)).qtdeCancelada = 0

                            Dim objMovimento As New clsMovimento
                            ' A new clsMovimento is created for each item to fetch its requested
                            ' quantity. The warehouse text and the material code are converted to
                            ' Integer for that call.
                            locMaterial(UBound6(locMaterial)).qtdeRequisitada = objMovimento.RetornaQuantidadeRequisitadaMaterialPorRequisicao(CType(mskcdAlmoxarifado.Text, Integer), CType(locMaterial(locIndice).cdMaterial, Integer), txtnrRequisicao.Text)
                            objMovimento = Nothing

                        End If
                        '   Consultando lançamentos da movimentação.
                        If Not glbinRequisicaoPendente Then
                            glbSQL = "SELECT * FROM MovimentoLocalFisico WHERE cdALmoxarifado = " & mskcdAlmoxarifado.Text
                            glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento("cdMaterial").Value
                            glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimentoLocalFisico) Then
                                If txtnrRecibo.Enabled Then
                                    supVoltaCampo(txtnrRecibo)
                                End If
                                Exit Sub
                            End If
                            Do While Not snpMovimentoLocalFisico.EOF
                                indiceCampos = indiceCampos + 1
                                ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico) + 1)
                                locMaterialLocalFisico(indiceCampos).cdAlmoxarifado = mskcdAlmoxarifado.Text
                                locMaterialLocalFisico(indiceCampos).cdMaterial = snpMovimentoLocalFisico("cdMaterial").Value
                                locMaterialLocalFisico(indiceCampos).cdLocalFisicoReduzido = snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value
                                locMaterialLocalFisico(indiceCampos).dsLocalFisico = funProcuraDsLocalFisico(snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value)
                                ' The entered quantity and its previous value both start at the
                                ' saved outgoing quantity. ValidaCdMaterial, by contrast, starts
                                ' new entries at zero for both.
                                locMaterialLocalFisico(indiceCampos).qtdeMaterial = snpMovimentoLocalFisico("qtdeSaida").Value
                                ' The balance shown is the current physical-place balance, looked
                                ' up by warehouse, material and place.
                                locMaterialLocalFisico(indiceCampos).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(snpMovimentoLocalFisico("cdAlmoxarifado").Value, snpMovimentoLocalFisico("cdMaterial").Value, snpMovimentoLocalFisico("cdLocalFisicoReduzido").Value), glbMascaraQtdeMaterial.Mascara)
                                locMaterialLocalFisico(indiceCampos).qtdeMaterialAnterior = snpMovimentoLocalFisico("qtdeSaida").Value
                                snpMovimentoLocalFisico.MoveNext()
                            Loop
                            snpMovimentoLocalFisico.Close()
                        End If

                        '   Consultando lançamentos da movimentação.
                        glbSQL = "SELECT * FROM MovimentoVencimento WHERE cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        ' Expiry lots of each movement row are always loaded, whatever the
                        ' pending-requisition option says.
                        glbSQL = glbSQL & " AND cdMaterial = " & snpMovimento("cdMaterial").Value
                        glbSQL = glbSQL & " AND nrLancamento = " & snpMovimento("nrLancamento").Value
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, snpMovimentoVencimento) Then
                            If txtnrRecibo.Enabled Then
                                supVoltaCampo(txtnrRecibo)
                            End If
                            Exit Sub
                        End If
                        Do While Not snpMovimentoVencimento.EOF
                            indiceCampos1 = indiceCampos1 + 1
                            ReDim Preserve locMaterialVencimento(UBound6(locMaterialVencimento) + 1)
                            locMaterialVencimento(indiceCampos1).lote = snpMovimentoVencimento("nrLote").Value
                            locMaterialVencimento(indiceCampos1).dtValidade = snpMovimentoVencimento("dtValidade").Value
                            locMaterialVencimento(indiceCampos1).qtdeMaterial = snpMovimentoVencimento("qtdeMovimentada").Value
                            locMaterialVencimento(indiceCampos1).cdMaterial = snpMovimentoVencimento("cdMaterial").Value
                            locMaterialVencimento(indiceCampos1).cdAlmoxarifado = snpMovimentoVencimento("cdAlmoxarifado").Value
                            locMaterialVencimento(indiceCampos1).sldMaterial = snpMovimentoVencimento("sldQuantidade").Value
                            snpMovimentoVencimento.MoveNext()
                        Loop
                        snpMovimentoVencimento.Close()
                        snpMovimento.MoveNext()
                    Loop
                    snpMovimento.Close()
                    ' The grid gets one row per item with a supplied quantity, and the last one is
                    ' selected. With no such items, the row count is 0.
                    trgMaterial.Rows = UBound6(locMaterial)
                    trgMaterial.Refresh(0)
                    trgMaterial.RowIndex = UBound6(locMaterial)

                Else

                    ' Column 6 shows the cancelled quantity, and it is visible only to users
                    ' allowed to cancel a pending balance.
                    trgMaterial.Column(6).Visible = glfPossuiPermissaoCancelarSaldoPendente

                    '  Limpa o número do Recibo que foi inserido e não 
                    'information da em recibo.
                    txtnrRecibo.Clear()

                    '  Verifica se houve marcação da opção de carga de itens pendentes.
                    If chkCarregaItens.Value = vbChecked Then

                        '   Consulta os itens pendentes de entrega, para carga na grid.
                        glbSQL = "SELECT cdMaterial, qtdeRequisitada - (SELECT IIF(SUM(qtdeFornecida) IS NULL, 0 ,SUM(qtdeFornecida)) FROM Movimento M"
                        ' The subquery totals the operation 1 supplies for the same warehouse,
                        ' material and requisition. IIF turns an empty sum into 0, so a material
                        ' with nothing supplied keeps its full requested quantity.
                        glbSQL = glbSQL & " Where M.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                        glbSQL = glbSQL & " AND M.cdMaterial = Movimento.cdMaterial"
                        glbSQL = glbSQL & " AND M.nrRequisicao = Movimento.nrDocumento"
                        glbSQL = glbSQL & " and M.cdOperacao = 1"
                        glbSQL = glbSQL & " ) as qtdeRestante FROM Movimento"
                        glbSQL = glbSQL & " Where cdAlmoxarifado = " & mskcdAlmoxarifado.Text
                        ' The same difference is repeated as a filter, so only materials with
                        ' something left to deliver are returned.
                        glbSQL = glbSQL & " AND qtdeRequisitada - (SELECT IIF(SUM(qtdeFornecida) IS NULL, 0 ,SUM(qtdeFornecida)) FROM Movimento M"
                        glbSQL = glbSQL & " Where M.cdAlmoxarifado = Movimento.cdAlmoxarifado"
                        glbSQL = glbSQL & " AND M.cdMaterial = Movimento.cdMaterial"
                        glbSQL = glbSQL & " AND M.nrRequisicao = Movimento.nrDocumento"
                        glbSQL = glbSQL & " and M.cdOperacao = 1"
                        glbSQL = glbSQL & " ) > 0"
                        glbSQL = glbSQL & " AND Movimento.nrDocumento = '" & Replace(txtnrRequisicao.Text, "'", "''") & "'"
                        glbSQL = glbSQL & " and Movimento.cdOperacao = 1"

                        ' Requested 10 with supplies of 4 and 3 gives a qtdeRestante of 3, and 3
                        ' is the quantity proposed to deliver.
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, resMovimento) Then
                            supVoltaCampo(txtnrRecibo)
                            Exit Sub
                        End If
                        Do While Not resMovimento.EOF
                            ' One slot is added per pending row, so the grid rows still match the
                            ' array indices from 1 up.
                            RedimPreserve6(locMaterial, 0, UBound6(locMaterial) + 1)
                            locMaterial(UBound6(locMaterial)).cdMaterial = resMovimento("cdMaterial").Value
                            locMaterial(UBound6(locMaterial)).nmMaterial = funProcuraDsProduto(resMovimento("cdMaterial").Value, 1)
                            locMaterial(UBound6(locMaterial)).NmUnidade = funProcuradsUnidadeMaterial(resMovimento("cdMaterial").Value)
                            locMaterial(UBound6(locMaterial)).qtdePedida = Str6(funProcuraQtdePedidaRequisicao(mskcdAlmoxarifado.Text, resMovimento("cdMaterial").Value, txtnrRequisicao.Text))
                            locMaterial(UBound6(locMaterial)).qtdeFornecida = Format6(resMovimento("qtdeRestante").Value, glbMascaraQtdeMaterial.Mascara)
                            ' For a pending item, the remaining quantity serves as both the
                            ' proposed quantity and the stored value.
                            locMaterial(UBound6(locMaterial)).qtdeMaterialGravada = resMovimento("qtdeRestante").Value
                            locMaterial(UBound6(locMaterial)).inControleLocalFisico = funProcurainLocalFisico(resMovimento("cdMaterial").Value)
                            locMaterial(UBound6(locMaterial)).inControleVencimento = funProcurainVencimento(resMovimento("cdMaterial").Value)
                            locMaterial(UBound6(locMaterial)).qtdeCancelada = 0

                            Dim objMovimento As New clsMovimento
                            locMaterial(UBound6(locMaterial)).qtdeRequisitada = objMovimento.RetornaQuantidadeRequisitadaMaterialPorRequisicao(CType(mskcdAlmoxarifado.Text, Integer), CType(locMaterial(UBound6(locMaterial)).cdMaterial, Integer), txtnrRequisicao.Text)
                            objMovimento = Nothing

                            '   Carrega a entrada automática do local físico caso o material não
                            'exigir inControleLocalFisico.
                            If Not locMaterial(UBound6(locMaterial)).inControleLocalFisico Then
                                ReDim Preserve locMaterialLocalFisico(UBound6(locMaterialLocalFisico) + 1)
                                locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).cdAlmoxarifado = mskcdAlmoxarifado.Text
                                locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).cdMaterial = resMovimento("cdMaterial").Value
                                ' The place code is stored as trimmed text, and that text is what
                                ' the description and balance lookups below use.
                                locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).cdLocalFisicoReduzido = Trim(Str6(funProcuracdLocalFisicoReduzido(resMovimento("cdMaterial").Value)))
                                locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).dsLocalFisico = funProcuraDsLocalFisico(locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).cdLocalFisicoReduzido)
                                locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).qtdeMaterial = resMovimento("qtdeRestante").Value
                                locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).sldQuantidade = Format6(funProcuraQtdeSaldoLocalFisico(mskcdAlmoxarifado.Text, resMovimento("cdMaterial").Value, locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).cdLocalFisicoReduzido), glbMascaraQtdeMaterial.Mascara)
                                locMaterialLocalFisico(UBound6(locMaterialLocalFisico)).qtdeMaterialAnterior = resMovimento("qtdeRestante").Value
                            End If


                            resMovimento.MoveNext()
                        Loop
                        resMovimento.Close()
                        ' Clearing the reference keeps the Catch block from closing this recordset
                        ' a second time.
                        resMovimento = Nothing
                        trgMaterial.Rows = UBound6(locMaterial)
                        trgMaterial.Refresh(0)
                        ' Saving is enabled so the loaded pending items can be delivered under a
                        ' new receipt.
                        sbbButtonBar.Buttons("Grava").Enabled = True
                    End If

                End If
                '  Bloqueia de mudanças no recibo.

                txtnrRecibo.Enabled = False
                ' Once a receipt has been processed, neither its number nor the pending-items
                ' option can be changed.
                chkCarregaItens.Enabled = False

                '  Verifica se o núcleo de controle financeiro está integrado.
                glfIntegradoCP = glfEngrenagemCM.funNBCaspAtivo(Year(CType(mskdtMovimento.Text, Date)))

                ' If the movement date falls in a blocked period, locBloqueado is set, saving and
                ' reversal are disabled, and the grid is redrawn.
                If Not funVerificaDtBloqueio(mskcdAlmoxarifado.Text, CDate6(mskdtMovimento.FormattedText), True) Then
                    locBloqueado = True
                    sbbButtonBar.Buttons("Grava").Enabled = False
                    sbbButtonBar.Buttons("Estorna").Enabled = False
                    trgMaterial.Refresh(0)
                End If
                ' Saving and reversal are not left on together. For an unblocked regular receipt,
                ' the step above enables both, and this step then leaves only reversal available.
                If sbbButtonBar.Buttons("Estorna").Enabled = True Then
                    sbbButtonBar.Buttons("Grava").Enabled = False
                End If
            End If
            '  Comuta mouse ampulheta para padrão.
            VisualBasic6_Support.Screen6.MousePointer = MousePointerConstants.vbDefault

            ' Outside the desktop environment, the emission-date default is applied here directly:
            ' an empty emission date takes the movement date.
            If Not supAmbienteDesktop() Then
                mskdtEmissao_Enter()
            End If
        Catch ex As Exception
            ' The message is built from Err, and resMovimento is closed only when the
            ' pending-items query had opened it.
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
            If resMovimento IsNot Nothing Then resMovimento.Close()
        End Try

    End Sub

End Class
