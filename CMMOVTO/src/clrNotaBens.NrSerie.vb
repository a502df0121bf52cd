Option Explicit On
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports CM.Comum
Imports [AS].Comum

Partial Public Class clrNotaBens
    Inherits SULibrary.SUControlador

#Region "Declaração de Variáveis Globais"
#End Region

#Region "Declaração de Controles"
    Public WithEvents chkCarregaItens As ISUCheckBox
    Public Property txtvlDesconto As ISUMask
    Public Property txtvlIPI As ISUMask
    Public Property txtvlFrete As ISUMask
    Public Property txtvlDespesa As ISUMask
    Public Property txtvlTotalNota As ISUMask
    Public Property txtvlBaseDesconto As ISUMask
    Public Property txtvlBaseIPI As ISUMask
#End Region

#Region "Situações Especiais dos Controles"

#End Region

#Region "Validação de Campos"

    Public Sub txtnrSerie_Leave()
        Dim rs As DAORecordset
        Dim rsMovimento As DAORecordset
        Dim chrRetornoMsg As Integer
        Dim itensLancadosNaNota As Boolean
        Dim nrNota As Long
        Dim cdFornecedor As Long

        Try
            'Valida exigência do campo
            If Not supValidaCampo(txtnrSerie) Then
                Exit Sub
            End If

            'Valida o preenchimento do nrNota
            If Not supCampoPreenchido(msknrNota) Then
                Exit Sub
            End If

            'Valida o preenchimento do cdFornecedor
            If Not supCampoPreenchido(mskcdFornecedor) Then
                Exit Sub
            End If

            'Valida o preenchimento da data de movimento
            If Not supCampoPreenchido(mskdtMovimento) Then
                Exit Sub
            End If

            'Valida novamente o preenchimento do nrNota
            If Not supCampoPreenchido(msknrNota) Then
                Exit Sub
            End If

            cdFornecedor = CLng(mskcdFornecedor.Text)

            txtnrSerie.Enabled = False
            sbbButtonBar.Buttons("Grava").Enabled = True

            Do While True

                'Retorna o recordset do relacionamento com os parâmetros selecionados
                If Not ValidaNrSerie(True, rs) Then
                    Exit Sub
                Else

                    If rs.EOF Then

                        nrNota = 0

                        'Verificação do Zero a Esquerda no Campo nrNota
                        Long.TryParse(msknrNota.Text, nrNota)

                        'Verificação de existência Zero a Esquerda no Campo nrNota
                        If nrNota.ToString = msknrNota.Text Then
                            Exit Do
                        Else
                            msknrNota.Text = nrNota.ToString
                        End If

                    Else
                        Exit Do
                    End If
                End If
            Loop

            If Not rs.EOF Then

                'Exibição da Unidade Gestora exclusivamente quando estiver zerada
                If rs("cdUG").Value = -1 Then
                    mskcdUnidadeGestora.Clear()
                    mskcdUnidadeGestora.Enabled = True
                End If

                'Carrega Unidade Gestora no Objeto
                If rs("cdUG").Value.ToString <> mskcdUnidadeGestora.Text Then
                    mskcdUnidadeGestora.Text = rs("cdUG").Value
                End If

                'Não exibir Questionamento caso o Usuário não esteja integrado com NFe
                If mskNrNFe.Text <> "" Then
                    'Verifica se a nota já foi informada em outro recebimento sem vínculo
                    If rs("FK_NFE").Value = 0 Then
                        If supFMsgBox("A Nota Fiscal número " & msknrNota.Text & " série " & txtnrSerie.Text & String.Format(" já se encontra cadastrada no {0}, porém a mesma não está vinculada com o Número da NF-e informado.", "GOVBR CM") & vbCrLf & vbCrLf & "Deseja Vincular?", vbYesNo + vbQuestion + vbDefaultButton2, 0) = vbYes Then
                            'Inicializa a transação no BD
                            supBeginTrans()

                            'Atualiza NOTAFISCAl com o Pk da NFE com base no nrNota e nrSerie
                            glbSQL = "UPDATE NOTAFISCAL SET FK_NFE = " & glfPkNFe
                            glbSQL = glbSQL & " WHERE "
                            glbSQL = glbSQL & " CDFORNECEDOR = " & cdFornecedor
                            glbSQL = glbSQL & " AND NRNOTA = '" & Replace(msknrNota.Text, "'", "''") & "'"
                            glbSQL = glbSQL & " AND NRSERIE = '" & Replace(txtnrSerie.Text, "'", "''") & "'"

                            If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.cttUpdate, glbPlataforma) Then
                                supRollBack()
                                Exit Sub
                            End If

                            'Atualiza NFe Critica
                            glbSQL = "UPDATE NFE SET FK_NFE_NFSE_SITUACAO = " & CStr(7)
                            glbSQL = glbSQL & ", CD_USUARIO_PROCESSAMENTO = " & CType(glbCdUsuario, String)
                            glbSQL = glbSQL & ", DT_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(10),GETDATE(),110)) "
                            glbSQL = glbSQL & ", HR_PROCESSAMENTO = (SELECT CONVERT(VARCHAR(8),GETDATE(),108)) "
                            glbSQL = glbSQL & " WHERE PKID = " & glfPkNFe

                            If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.cttUpdate, glbPlataforma) Then
                                supRollBack()
                                Exit Sub
                            End If

                            'Limpa as Críticas
                            glbSQL = "Delete from NFe_Critica Where NFe_Critica.FK_NFe = " & glfPkNFe
                            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.cttDelete, glbPlataforma) Then
                                supRollBack()
                                Exit Sub
                            End If

                            'Finaliza Modificações no banco de dados
                            supCommitTrans()

                        End If
                    End If

                    'Exibição do Número da NF-e
                ElseIf rs("FK_NFE").Value > 0 Then
                    mskNrNFe.Text = Global.CM.Comum.modNFeNFSE.fugRetornaNrNFE(rs("FK_NFE").Value)

                    glfPkNFe = rs("FK_NFE").Value
                End If

                'Habilita os botões
                sbbButtonBar.Buttons("Exclui").Enabled = True
                sbbButtonBar.Buttons("Anexos").Enabled = True

                'Valida a existência de registros para as movimentações da nota
                itensLancadosNaNota = False

                'Valida integração com o GOVBR PP(SIAG), não permitindo a alteração dos itens
                If glbInIntegradoPP <> 0 Then

                    glbSQL = "SELECT Count(cdItem) as qtdeItens FROM ItemCm "
                    glbSQL = glbSQL & "WHERE nrNotaFiscal = '" & Replace(msknrNota.Text, "'", "''") & "'"
                    glbSQL = glbSQL & " AND nrSerie = '" & Replace(txtnrSerie.Text, "'", "''") & "'"
                    glbSQL = glbSQL & " AND cdfornecedor = " & cdFornecedor
                    glbSQL = glbSQL & " AND cditem <> 0"

                    If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBCPP, TipoRecordset.cttSelect, glbPlataforma, rsMovimento) Then
                        supVoltaCampo(txtnrSerie)
                        Exit Sub
                    End If

                    itensLancadosNaNota = (rsMovimento("qtdeItens").Value > 0)

                    rsMovimento.Close()

                    'Valida retorno e desabilita os campos para não permitir a alteração
                    If itensLancadosNaNota Then
                        supSMsgBox(String.Format("Nota já cadastrada e existe lançamento patrimonial no sistema {0}. Alteração não permitida.", "GOVBR PP"), vbOKOnly + vbExclamation)
                        sbbButtonBar.Buttons("Grava").Enabled = False
                        sbbButtonBar.Buttons("Exclui").Enabled = False
                        sbbButtonBar.Buttons("Anexos").Enabled = False
                    End If
                End If

                'Controle de exibição de manipulação dos itens da nota
                If Not itensLancadosNaNota Then

                    chrRetornoMsg = supFMsgBox("Nota já digitada para este fornecedor. Deseja Alterar?", vbYesNo + vbQuestion, 0)

                    'Se não quiser alterar então desfaz tudo
                    If chrRetornoMsg <> vbYes Then
                        sbbButtonBar_Limpa()
                        Exit Sub
                    End If

                End If

                'Habilita menu imprime
                sbbButtonBar.Buttons("Imprime").Enabled = True

                'Habilita abas
                tabAbas.Enabled = True

                'Preenchimento dos objetos com o retorno do recordset
                mskdtMovimento.Text = rs("dtMovimento").Value
                mskdtEmissao.Text = rs("dtEmissao").Value
                txtvlTotalProduto.Text = rs("vlTotalProduto").Value
                txtvlDesconto.Text = rs("vlDesconto").Value
                txtvlIPI.Text = rs("vlIPI").Value
                txtvlFrete.Text = rs("vlFrete").Value
                txtvlDespesa.Text = rs("vlDespesa").Value
                txtvlTotalNota.Text = rs("vlTotalNota").Value
                txtvlBaseDesconto.Text = rs("vlBaseDesconto").Value
                txtvlBaseIPI.Text = rs("vlBaseIPI").Value
                mskcdCFOP.Text = rs("cdCFOP").Value
                If Val(mskcdCFOP.Text) = 0 Then mskcdCFOP.Clear()

                'Movimentação
                glbSQL = "SELECT * FROM Movimento WHERE cdAlmoxarifado = 0"
                'Em Compras somente vale a OPERAÇÃO 12 - COMPRAS POR ADESÃO && REGISTRO DE PREÇOS
                glbSQL = glbSQL & " AND cdOperacao = 12 "
                glbSQL = glbSQL & " AND nrDocumento = """ & Replace(msknrNota.Text, """", """""") & """"
                glbSQL = glbSQL & " AND nrSerie = """ & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", Replace(txtnrSerie.Text, """", """""")) & """"
                glbSQL = glbSQL & " AND cdFornecedor = " & cdFornecedor

                'Executa a cláusula SQL
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.cttSelect, glbPlataforma, snpMovimento) Then
                    supVoltaCampo(txtnrSerie)
                    Exit Sub
                Else
                    If Not snpMovimento.EOF Then
                        locnrLancamento = snpMovimento("nrLancamento").Value
                    End If
                End If

                'Carrega Matriz com os Empenhos
                subEmpCarregaMatriz(locEmpenhoMaterial, "0", mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text)

                'Itens
                glbSQL = "SELECT * FROM ItemNota WHERE cdAlmoxarifado = 0"
                glbSQL = glbSQL & " AND cdFornecedor = " & cdFornecedor
                glbSQL = glbSQL & " AND nrNota = '" & Replace(msknrNota.Text, "'", "''") & "'"
                glbSQL = glbSQL & " AND nrSerie = '" & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", Replace(txtnrSerie.Text, "'", "''")) & "'"

                'Executa a cláusula SQL
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.cttSelect, glbPlataforma, snpItemNota) Then
                    supVoltaCampo(txtnrSerie)
                    Exit Sub
                Else
                    'Se foi encontrado alguma movimentação para esta nota
                    If Not snpItemNota.EOF Then
                        locIndice = 0
                        Do While Not snpItemNota.EOF

                            'Incrementa o índice do vetor
                            locIndice += 1
                            'Redimensiona o vetor e preserva o conteúdo
                            VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)

                            locMaterial(locIndice).nrEmpenho = funEmpRetornaDescricaoEmpenho(snpItemNota("cdMaterial").Value, snpItemNota("qtdeMaterial").Value, locEmpenhoMaterial)
                            locMaterial(locIndice).cdMaterial = snpItemNota("cdMaterial").Value 'Material
                            locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpItemNota("cdMaterial").Value, 2)   'Nome do Produto
                            locMaterial(locIndice).NmUnidade = funProcuraSgUnidadeMedidaMaterial(snpItemNota("cdMaterial").Value) 'Unidade
                            locMaterial(locIndice).qtdeMaterial = snpItemNota("qtdeMaterial").Value 'qtdeMaterial Requisitada
                            locMaterial(locIndice).qtdeMaterialGravada = snpItemNota("qtdeMaterial").Value 'qtdeMaterial Gravada
                            locMaterial(locIndice).vlPrecoUnitario = snpItemNota("vlPrecoUnitario").Value 'Preço
                            locMaterial(locIndice).perIPI = If(IsNull(snpItemNota("perIPI")), "", snpItemNota("perIPI").Value) 'Percentual de IPI
                            locMaterial(locIndice).inDesconto.Value = If(snpItemNota("inIncideDesconto").Value = True, "S", "N")

                            snpItemNota.MoveNext()
                        Loop
                        'Carrega Combo com quantidade de itens
                        trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                        trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
                        'Atualiza o grid
                        trgMaterial.Refresh(0)
                        'Exibe o valor calculado + o do Frete na TextBox txtvlTotalProduto
                        subRecalculaTotalProduto()
                    Else
                        locIndice = 0
                        Do While Not snpMovimento.EOF
                            'Incrementa o índice do vetor
                            locIndice += 1
                            'Redimensiona o vetor e preserva o conteúdo
                            VB6ArrayMethods.RedimPreserve6(locMaterial, 0, VB6ArrayMethods.UBound6(locMaterial, 1) + 1)

                            locMaterial(locIndice).cdMaterial = snpMovimento("cdMaterial").Value 'Material
                            locMaterial(locIndice).nmMaterial = funProcuraDsProduto(snpMovimento("cdMaterial").Value, 2)   'Nome do Produto
                            locMaterial(locIndice).NmUnidade = funProcuraSgUnidadeMedidaMaterial(snpMovimento("cdMaterial").Value) 'Sigla Unidade de Fornecimento
                            locMaterial(locIndice).qtdeMaterial = snpMovimento("qtdeComprada").Value 'Quantidade Adquirida
                            locMaterial(locIndice).qtdeMaterialGravada = snpMovimento("qtdeComprada").Value 'Quantidade Adquirida
                            locMaterial(locIndice).vlPrecoUnitario = snpMovimento("vlPrecoUnitario").Value 'Valor Unitário
                            locMaterial(locIndice).perIPI = snpMovimento("perIPI").Value 'Percentual de IPI
                            locMaterial(locIndice).inDesconto.Value = If(snpMovimento("inIncideDesconto").Value = True, "S", "N") 'Incide Desconto

                            snpMovimento.MoveNext()
                        Loop
                        'Carrega Combo com quantidade de itens
                        trgMaterial.Rows = VB6ArrayMethods.UBound6(locMaterial, 1)
                        trgMaterial.RowIndex = VB6ArrayMethods.UBound6(locMaterial, 1)
                        'Atualiza o grid
                        trgMaterial.Refresh(0)
                        'Exibe o valor calculado + o do Frete na TextBox txtvlTotalProduto
                        subRecalculaTotalProduto()
                    End If
                End If

                'Carrega Matriz com os Pedidos já Lançados para essa Nota Fiscal
                locPedido = clsItemEntregueService.RetornaListaItensEntregues(0, mskcdFornecedor.Text, msknrNota.Text, txtnrSerie.Text, enuTpInstrumentoContratual.ComprasPorDispensa)

                If locPedido.Count > 0 Then

                    If locPedido(0).nrPedido = "" Then
                        ConfiguraGridInstrumentoContratual()

                        'Define a situação como None, quando não existe instrumento contratual e esta nota é referente a entrada
                        glfEntradaNota = True

                        'Não permite alterar o campo 
                        txtnrPedido.Enabled = False

                    End If

                    glfCodigoUnidadeGestora = locPedido(0).cdUnidadeGestora

                End If

                'Carrega Combo com quantidade de itens
                trgPedido.Rows = locPedido.Count
                trgPedido.RowIndex = locPedido.Count
                'Atualiza o grid
                trgPedido.Refresh(0)

                'Limpa valor para carregar material
                chkCarregaItens.Value = 0

                glfQuestionaMaterial = False

                'Se for integrado com o Lic_Bens, verificar se existe Pedido de Compra lançado para essa Nota Fiscal,
                'não permitindo a alteração caso exista

                If glbinIntegradoLC <> 0 AndAlso locPedido.Count > 0 AndAlso sbbButtonBar.Buttons("Exclui").Enabled Then

                    supSMsgBox(String.Format("A alteração de Nota Fiscal não é permitida quando existe Pedido de Compra e Integração com o {0}.", "GOVBR LC") & vbCrLf & vbCrLf & "Somente será permitida a sua exclusão.", vbOKOnly + vbExclamation)

                    'desabilita alteração
                    txtnrPedido.Enabled = False
                    mskNrAutorizacao.Enabled = False

                    sbbButtonBar.Buttons("Grava").Enabled = False

                    Exit Sub
                End If

                'Fechamento
                rs.Close()

            Else

                'Monta a SQL para o FORNECEDOR pesquisado para verificação se a nota fiscal já foi cadastrada para o fornecedor selecionado
                glbSQL = "SELECT * FROM ItemNota WHERE cdAlmoxarifado = 0"
                glbSQL = glbSQL & " AND cdFornecedor = " & cdFornecedor
                glbSQL = glbSQL & " AND nrNota = '" & Replace(msknrNota.Text, "'", "''") & "'"
                glbSQL = glbSQL & " AND nrSerie = '" & If(String.IsNullOrEmpty(txtnrSerie.Text), " ", Replace(txtnrSerie.Text, "'", "''")) & "'"

                'Executa a cláusula SQL
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.cttSelect, glbPlataforma, snpItemNota) Then
                    supVoltaCampo(txtnrSerie)
                    Exit Sub
                End If

            End If

            'Faz o controle de exibição do número da NFE
            mskNrNFe.Enabled = False

            'Exibição de Abas
            tabAbas.Enabled = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    Private Function ValidaPerIPI() As Boolean

        Try

            ValidaPerIPI = False
            'Preenche campo com valor default caso seja nulo na base
            If String.IsNullOrEmpty(txtPerIPI.Text) Then txtPerIPI.Text = 0
            'Verifica se o conteúdo do campo é válido
            If Not supNumericoPreenchido(txtPerIPI, True) Then Exit Function

            ValidaPerIPI = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Function 'ValidaPerIPI

    Public Sub txtperIPI_Leave()

        Try
            'Não entra na rotina se não estiver habilitado
            If Not txtPerIPI.Enabled Then Exit Sub
            'Valida a exigência
            If Not supValidaCampo(txtPerIPI) Then Exit Sub

            ValidaPerIPI()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try

    End Sub

    Private Function ValidaQtdeMaterial() As Boolean

        Try
            ValidaQtdeMaterial = False
            'Verifica se o conteúdo do campo é válido
            If Not supNumericoPreenchido(txtqtdeMaterial, False) Then Exit Function

            If Not clsNotaCompraService.QuantidadeMaterialEhValido(glfCodigoUnidadeGestora, 0, enuTpInstrumentoContratual.ComprasPorDispensa, mskcdMaterial.Text, mskcdMaterial.Description, TryParseDecimal(txtqtdeMaterial.Text, New Nullable(Of Decimal)(Decimal.Zero)), clsNotaCompraService.RetornaTipoEntradaNotaCompra(glfEntradaNota), locPedido) Then

                supVoltaCampo(txtqtdeMaterial)
                Exit Function

            End If

            ValidaQtdeMaterial = True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try

    End Function

    Public Sub txtqtdeMaterial_Leave()

        Try
            'Verifica se o conteúdo do campo é válido
            If String.IsNullOrEmpty(mskcdMaterial.Text) Then Exit Sub

            If Not supValidaCampo(txtqtdeMaterial) Then
                Exit Sub
            End If

            ValidaQtdeMaterial()

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

    Public Sub txtvlBaseDesconto_Leave()

        Try

            If Not supValidaCampo(txtvlBaseDesconto) Then Exit Sub
            'Preenche campo com valor default caso seja nulo na base
            If String.IsNullOrEmpty(txtvlBaseDesconto.Text) Then txtvlBaseDesconto.Text = Val(txtvlBaseDesconto.Text)
            'Verifica se o conteúdo do campo é válido
            If Not supNumericoPreenchido(txtvlBaseDesconto, True) Then Exit Sub
            'Calcula a diferença entre o valor da base do desconto e o informado
            locDiferenca = 0

            For locIndice = 1 To VB6ArrayMethods.UBound6(locMaterial, 1)
                If locMaterial(locIndice).inDesconto.Value = "S" Then
                    locDiferenca = locDiferenca + (CDec(locMaterial(locIndice).vlPrecoUnitario) * CDec(locMaterial(locIndice).qtdeMaterial))
                End If
            Next
            If CDbl(VB6Methods.Format6(locDiferenca, "0.00", 0, 0)) <> CDbl(CDec(txtvlBaseDesconto.Text)) Then
                supSMsgBox("Valor da base do desconto não confere com o calculado.", vbExclamation)
                supVoltaCampo(txtvlBaseDesconto)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err, True), vbOKOnly + vbCritical)
        End Try
    End Sub

#End Region

End Class
