' Part of CMComum, the product's shared code: CM.Comum.modCMFD, the documents printed on the fixed
' forms (formulários) of the materials control system, and the internal fields the document
' formatter asks the product for.
Imports SULibrary
Imports SULibrary.modSULIB
Imports SULibrary.modSUSQL
Imports VBLibrary

Namespace Global.CM.Comum

    Public Module modCMFD

        ''' <summary>
        ''' Valor de um campo interno do documento (não vem da consulta do documento): nome da entidade,
        ''' usuário, data e hora da emissão. Devolve 0 com o valor em parRetornoCampo, ou -1 quando o
        ''' campo não é interno.
        ''' </summary>
        Public Function funFDCamposInternos(ByVal parNrIndice As Short, ByVal parNrQuery As Short, ByVal parNmCampo As String, ByRef parRetornoCampo As Object) As Short
            Select Case UCase(Trim(If(parNmCampo, "")))
                Case "NOMECLIENTE", "ENTIDADE"
                    parRetornoCampo = Torravo.CM.modRotinas.glbGenericas.NomeCliente
                Case "USUARIO", "NMUSUARIO"
                    parRetornoCampo = modCMLIB.glbnmUsuario
                Case "CDUSUARIO"
                    parRetornoCampo = glbCdUsuario
                Case "DATAATUAL", "DTATUAL", "DTEMISSAODOCUMENTO"
                    parRetornoCampo = Format(Today, "dd/MM/yyyy")
                Case "HORAATUAL", "HRATUAL"
                    parRetornoCampo = Format(Now, "HH:mm:ss")
                Case Else
                    Return -1
            End Select
            Return 0
        End Function


#Region "Documentos formatados"

        ' Os documentos (códigos dos modelos de formatação):
        Private Const DOC_REQUISICAO_BENS As Integer = 9
        Private Const DOC_REQUISICAO_OBRAS As Integer = 10
        Private Const DOC_RECIBO_IMEDIATO As Integer = 11
        Private Const DOC_RECIBO As Integer = 12
        Private Const DOC_PEDIDO As Integer = 13
        Private Const DOC_DEVOLUCAO_ENTREGA As Integer = 16
        Private Const DOC_DEVOLUCAO_NOTA As Integer = 17
        Private Const DOC_TRANSFERENCIA As Integer = 18
        Private Const DOC_ACERTO_ENTRADA As Integer = 19
        Private Const DOC_ACERTO_SAIDA As Integer = 20
        Private Const DOC_REQUISICAO_IMEDIATA As Integer = 22
        Private Const DOC_REQUISICAO As Integer = 23
        Private Const DOC_REQUISICAO_AF As Integer = 24
        Private Const DOC_RECIBO_AF As Integer = 25
        Private Const DOC_RECEBIMENTO_TRANSFERENCIA As Integer = 26
        Private Const DOC_NOTA_RECEBIMENTO As Integer = 27
        Private Const DOC_SOLICITACAO_TRANSFERENCIA As Integer = 28

        ''' <summary>As colunas dos itens de movimento nos documentos (material, unidade, quantidades, valores).</summary>
        Friend Const SQL_ITENS_MOVIMENTO As String =
            "SELECT m.nrLancamento, m.cdAlmoxarifado, a.dsAlmoxarifado, m.nrDocumento, m.nrRecibo, m.dtMovimento, m.cdOperacao, m.cdMaterial," &
            " p.dsMaterial, p.cdClasseReduzido, u.sgUnidadeMedida, u.dsUnidadeMedida, m.qtdeRequisitada, m.qtdeFornecida, m.qtdeEntrada, m.qtdeSaida," &
            " m.vlCustoMedio, m.vlCustoItem, m.cdFornecedor, m.nrNota, m.cdOrgaoReduzido, m.cdAlmoxarifadoOrigem, m.cdAlmoxarifadoDestino" &
            " FROM Movimento m LEFT JOIN Produto p ON p.cdMaterial = m.cdMaterial LEFT JOIN UnidadeMedida u ON u.cdUnidadeMedida = p.cdUnidadeMedida" &
            " LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = m.cdAlmoxarifado"

        ''' <summary>Os itens do pedido de compra do almoxarifado @p0 e número @p1.</summary>
        Friend Const SQL_ITENS_PEDIDO As String =
            "SELECT i.*, p.dsMaterial, u.sgUnidadeMedida FROM ItemPedido i LEFT JOIN Produto p ON p.cdMaterial = i.cdMaterial" &
            " LEFT JOIN UnidadeMedida u ON u.cdUnidadeMedida = p.cdUnidadeMedida" &
            " WHERE i.cdAlmoxarifado = @p0 AND i.nrPedido = @p1 ORDER BY p.dsMaterial"

        ''' <summary>
        ''' Monta o documento: abre o modelo (na impressão avulsa; na reimpressão em lote quem chama
        ''' abre e fecha), carrega as fontes de dados (1 cabeçalho, 2 itens), ambas com os valores
        ''' parValores (@p0, @p1 ...), e processa. False quando o documento não tem dados ou a impressão falha.
        ''' </summary>
        Private Function ImprimeDocumento(ByVal parDocumento As Integer, ByVal parReimpressao As Boolean, ByVal parSQLCabecalho As String, ByVal parSQLItens As String, ParamArray parValores() As Object) As Boolean
            Try
                If Not parReimpressao Then
                    If Not supInicializaImpressaoFormatacao(parDocumento, 1, 0, "", 0, True) Then Return False
                End If
                Dim vlCabecalho As Integer = -1
                Dim vlItens As Integer = -1
                If parSQLCabecalho <> "" AndAlso supUtilizaQuery(1) Then
                    If Not supCreateRecordsetMatrizSnapshot(parSQLCabecalho, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, vlCabecalho, parValores) Then Return Termina(parReimpressao, False)
                End If
                If parSQLItens <> "" AndAlso supUtilizaQuery(2) Then
                    If Not supCreateRecordsetMatrizSnapshot(parSQLItens, 0, glbDataBase, glbDataBaseODBC, TipoRecordset.Snapshot, glbPlataforma, vlItens, parValores) Then Return Termina(parReimpressao, False)
                End If
                If vlItens < 0 AndAlso vlCabecalho < 0 Then
                    If Not parReimpressao Then supSMsgBox("Documento sem dados para impressão.", MsgBoxStyle.Exclamation)
                    Return Termina(parReimpressao, False)
                End If
                supProcessaImpressaoFormatacao()
                Return Termina(parReimpressao, True)
            Catch ex As Exception
                supSMsgBox("Erro na impressão do documento:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return Termina(parReimpressao, False)
            End Try
        End Function

        Private Function Termina(ByVal parReimpressao As Boolean, ByVal parRetorno As Boolean) As Boolean
            If Not parReimpressao Then supFinalizaImpressaoFormatacao(True)
            Return parRetorno
        End Function

        ''' <summary>A requisição do almoxarifado @p0 e número @p1.</summary>
        Private Const SQL_CABECALHO_REQUISICAO As String =
            "SELECT r.*, a.dsAlmoxarifado, l.dsLocalizacao FROM Requisicao r LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = r.cdAlmoxarifado" &
            " LEFT JOIN Localizacao l ON l.cdLocalReduzido = r.cdLocalReduzido AND (l.dtAno = 0 OR l.dtAno = EXTRACT(YEAR FROM r.dtRequisicao))" &
            " WHERE r.cdAlmoxarifado = @p0 AND r.nrRequisicao = @p1"

        ''' <summary>Os itens de movimento das operações parOperacoes do almoxarifado @p0 cuja coluna parColuna é @p1.</summary>
        Friend Function SQLItensDocumento(ByVal parOperacoes As String, ByVal parColuna As String) As String
            Return SQL_ITENS_MOVIMENTO & " WHERE m.cdAlmoxarifado = @p0 AND m.cdOperacao IN (" & parOperacoes & ") AND m." & parColuna & " = @p1" &
                   If(modCMLIB.glbImprimeOrdenado OrElse modCMLIB.glbPorCodigo <> 0, " ORDER BY m.cdMaterial", " ORDER BY p.dsMaterial, m.nrLancamento")
        End Function

        ''' <summary>Documento da requisição de material de consumo.</summary>
        Public Function funFDImprimeRequisicaoMaterial(ByVal parnrRequisicao As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_REQUISICAO, parReimpressao, SQL_CABECALHO_REQUISICAO, SQLItensDocumento("1", "nrDocumento"),
                                    funInteiro(parcdAlmoxarifado), funTexto(parnrRequisicao))
        End Function

        ''' <summary>Documento da requisição com aplicação imediata (entregue com a nota).</summary>
        Public Function funFDImprimeRequisicaoMaterialImediata(ByVal parnrRequisicao As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_REQUISICAO_IMEDIATA, parReimpressao, SQL_CABECALHO_REQUISICAO, SQLItensDocumento("1, 2", "nrDocumento"),
                                    funInteiro(parcdAlmoxarifado), funTexto(parnrRequisicao))
        End Function

        ''' <summary>Documento da requisição para o sistema de frota (AF).</summary>
        Public Function funFDImprimeRequisicaoMaterialAF(ByVal parnrRequisicao As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_REQUISICAO_AF, parReimpressao, SQL_CABECALHO_REQUISICAO, SQLItensDocumento("1", "nrDocumento"),
                                    funInteiro(parcdAlmoxarifado), funTexto(parnrRequisicao))
        End Function

        ''' <summary>Documento da requisição de bens patrimoniais ou de obras (sem almoxarifado).</summary>
        Public Function funFDImprimeRequisicaoBensObras(ByVal parnrRequisicao As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Dim vlTipo As Object = modCMConsulta.funValor("SELECT MAX(tpMaterial) FROM Produto WHERE cdMaterial IN (SELECT cdMaterial FROM Movimento WHERE cdAlmoxarifado = 0 AND nrDocumento = @p0)", funTexto(parnrRequisicao))
            Return ImprimeDocumento(If(vlTipo IsNot Nothing AndAlso CInt(vlTipo) = 3, DOC_REQUISICAO_OBRAS, DOC_REQUISICAO_BENS), parReimpressao,
                                    SQL_CABECALHO_REQUISICAO, SQLItensDocumento("1, 2", "nrDocumento"),
                                    0, funTexto(parnrRequisicao))
        End Function

        ''' <summary>Documento do recibo de entrega.</summary>
        Public Function funFDImprimeRecibo(ByVal parnrRecibo As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_RECIBO, parReimpressao, "", SQLItensDocumento("1", "nrRecibo"), funInteiro(parcdAlmoxarifado), funTexto(parnrRecibo))
        End Function

        ''' <summary>Documento do recibo da entrega imediata.</summary>
        Public Function funFDImprimeReciboImediato(ByVal parnrRecibo As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_RECIBO_IMEDIATO, parReimpressao, "", SQLItensDocumento("1, 2", "nrRecibo"), funInteiro(parcdAlmoxarifado), funTexto(parnrRecibo))
        End Function

        ''' <summary>Documento do recibo de entrega do sistema de frota (AF).</summary>
        Public Function funFDImprimeReciboAF(ByVal parnrRecibo As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_RECIBO_AF, parReimpressao, "", SQLItensDocumento("1", "nrRecibo"), funInteiro(parcdAlmoxarifado), funTexto(parnrRecibo))
        End Function

        ''' <summary>Documento da devolução de requisição (entrega devolvida ao almoxarifado).</summary>
        Public Function funFDImprimeDevolucaoEntrega(ByVal parnrDocumento As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_DEVOLUCAO_ENTREGA, parReimpressao, "", SQLItensDocumento("3", "nrDocumento"), funInteiro(parcdAlmoxarifado), funTexto(parnrDocumento))
        End Function

        ''' <summary>Documento da devolução de nota (material devolvido ao fornecedor).</summary>
        Public Function funFDImprimeDevolucaoNota(ByVal parnrDocumento As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_DEVOLUCAO_NOTA, parReimpressao, "", SQLItensDocumento("4", "nrDocumento"), funInteiro(parcdAlmoxarifado), funTexto(parnrDocumento))
        End Function

        ''' <summary>Documento da transferência (saída do almoxarifado de origem).</summary>
        Public Function funFDImprimeTransferencia(ByVal parnrDocumento As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_TRANSFERENCIA, parReimpressao, "", SQLItensDocumento("5", "nrDocumento"), funInteiro(parcdAlmoxarifado), funTexto(parnrDocumento))
        End Function

        ''' <summary>Documento do recebimento da transferência (entrada no almoxarifado de destino).</summary>
        Public Function funFDImprimeRecebimentoTransferencia(ByVal parcdAlmoxarifado As Object, ByVal parnrDocumento As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_RECEBIMENTO_TRANSFERENCIA, parReimpressao, "", SQLItensDocumento("6", "nrDocumento"), funInteiro(parcdAlmoxarifado), funTexto(parnrDocumento))
        End Function

        ''' <summary>Documento da solicitação de transferência do almoxarifado solicitante.</summary>
        Public Function funFDImprimeSolicitacaoTransferencia(ByVal parcdAlmoxarifado As Object, ByVal parnrSolicitacao As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_SOLICITACAO_TRANSFERENCIA, parReimpressao,
                                    "SELECT s.*, a.dsAlmoxarifado FROM SolicitacaoTransferencia s LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = s.cdAlmoxarifadoSolicitante" &
                                    " WHERE s.cdAlmoxarifadoSolicitante = @p0 AND s.nrSolicitacao = @p1",
                                    SQLItensDocumento("14", "nrDocumento"), funInteiro(parcdAlmoxarifado), funTexto(parnrSolicitacao))
        End Function

        ''' <summary>Documento do pedido de compra (almoxarifado 0: bens e obras).</summary>
        Public Function funFDImprimePedidoCompra(ByVal parnrPedido As Object, ByVal parcdAlmoxarifado As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_PEDIDO, parReimpressao,
                                    "SELECT pd.*, a.dsAlmoxarifado FROM Pedido pd LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = pd.cdAlmoxarifado" &
                                    " WHERE pd.cdAlmoxarifado = @p0 AND pd.nrPedido = @p1",
                                    SQL_ITENS_PEDIDO, funInteiro(parcdAlmoxarifado), funTexto(parnrPedido))
        End Function

        ''' <summary>Documento do acerto de inventário (entrada, operação 8, ou saída, 9).</summary>
        Public Function funFDImprimeAcertoInventario(ByVal parnrDocumento As Object, ByVal parcdAlmoxarifado As Object, ByVal parEntrada As Boolean, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(If(parEntrada, DOC_ACERTO_ENTRADA, DOC_ACERTO_SAIDA), parReimpressao, "",
                                    SQLItensDocumento(If(parEntrada, "8", "9"), "nrDocumento"), funInteiro(parcdAlmoxarifado), funTexto(parnrDocumento))
        End Function

        ''' <summary>As notas fiscais do almoxarifado @p0 (o cabeçalho da nota de recebimento).</summary>
        Friend Const SQL_CABECALHO_NOTA_RECEBIMENTO As String =
            "SELECT n.*, a.dsAlmoxarifado FROM NotaFiscal n LEFT JOIN Almoxarifado a ON a.cdAlmoxarifado = n.cdAlmoxarifado WHERE n.cdAlmoxarifado = @p0"

        ''' <summary>Os itens (operação 7) da nota de recebimento do almoxarifado @p0 com a ordem de entrada @p1 no ano @p2.</summary>
        Friend Const SQL_ITENS_NOTA_RECEBIMENTO As String =
            SQL_ITENS_MOVIMENTO & " INNER JOIN NotaFiscal n ON n.cdAlmoxarifado = m.cdAlmoxarifado AND n.cdFornecedor = m.cdFornecedor AND n.nrNota = m.nrNota" &
            " WHERE m.cdAlmoxarifado = @p0 AND m.cdOperacao = 7 AND n.nrOrdemNota = @p1 AND EXTRACT(YEAR FROM n.dtMovimento) = @p2 ORDER BY p.dsMaterial"

        ''' <summary>Documento da nota de recebimento (a ordem de entrada da nota no ano).</summary>
        Public Function funFDImprimeNotaRecebimento(ByVal parcdAlmoxarifado As Object, ByVal parnrOrdemNota As Object, ByVal parAno As Object, Optional ByVal parReimpressao As Boolean = False) As Boolean
            Return ImprimeDocumento(DOC_NOTA_RECEBIMENTO, parReimpressao,
                                    SQL_CABECALHO_NOTA_RECEBIMENTO & " AND n.nrOrdemNota = @p1 AND EXTRACT(YEAR FROM n.dtMovimento) = @p2", SQL_ITENS_NOTA_RECEBIMENTO,
                                    funInteiro(parcdAlmoxarifado), funInteiro(parnrOrdemNota), funInteiro(parAno))
        End Function

        ''' <summary>
        ''' Conclui o documento cujas fontes de dados a tela já carregou (cancelamento de
        ''' transferência): processa e, fora do lote, fecha e mostra.
        ''' </summary>
        Public Function funFDGeraDocumento(Optional ByVal parReimpressao As Boolean = False) As Boolean
            Try
                supProcessaImpressaoFormatacao()
                If Not parReimpressao Then supFinalizaImpressaoFormatacao(True)
                Return True
            Catch ex As Exception
                supSMsgBox("Erro na geração do documento:" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                Return False
            End Try
        End Function

#End Region

    End Module

End Namespace
