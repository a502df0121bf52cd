' Part of CMComum, the product's shared code: the codes of the purchase notes (NF-e / NFS-e, the
' contracts of the purchasing system) and of the accounting of the movements.
Namespace Global.CM.Comum

    ''' <summary>Situação de associação ao sistema de compras (glbinIntegradoLC).</summary>
    Public Enum enumAssociado
        NaoAssociado = 0
    End Enum

    ''' <summary>Chave das consultas de NF-e (fugRetornaSQLConsultaNFE).</summary>
    Public Enum enumChaveConsultaNFE
        nfeCompraChaveNFE = 1
    End Enum

    ''' <summary>Situação da NFS-e.</summary>
    Public Enum enumStatusNFSe
        Normal = 1
    End Enum

    ''' <summary>Situação da NF-e/NFS-e na tabela NFE_NFSE_SITUACAO (gravada pelas notas de compra).</summary>
    Public Enum enuNFeNFSeSituacao
        Integrada = enumSituacaoArquivoNF.Integrado
    End Enum

    ''' <summary>Situação de processamento de uma crítica da NF-e (NFE_NFSE_CRITICA_PROCESSAMENTO).</summary>
    Public Enum enumCriticaProcessamentoNFe
        afdmComErro = 1
    End Enum

    ''' <summary>Código da crítica revisada pelo usuário (não impede mais a nota).</summary>
    Public Enum enumCriticaArquivoNF
        CodigoRevisado = 2
    End Enum

    ''' <summary>Resultado da validação da NF-e na SEFAZ (código de retorno do serviço).</summary>
    Public Enum enumValidacaoSefaz
        cdNFeValida101 = 100
    End Enum

    ''' <summary>Abas da nota de compra (clrNota).</summary>
    Public Enum enumInformacaoNota
        NFE = 4
    End Enum

    ''' <summary>Relatório da nota de compra: o tipo de material (1 consumo, 2 bens — o mapa, 3 obras).</summary>
    Public Enum enumRelatorioNotaCompra
        Mapa = 2
    End Enum

    ''' <summary>Notas impressas no relatório da nota de compra (1 a nota informada).</summary>
    Public Enum enumInsumoImpressaoNotaCompra
        Bens = 1
    End Enum

    ''' <summary>Item do instrumento contratual do sistema de compras.</summary>
    Public Enum enumItemAutorizacaoLc
        Empenho = 4
    End Enum

    ''' <summary>Tipo da autorização procurada na consulta de autorizações.</summary>
    Public Enum enumTipoModAutorizacao
        EmpenhoProdutoServico = 3
    End Enum

    ''' <summary>Data pedida do instrumento contratual.</summary>
    Public Enum enumTipoDadosInstrumentoContratual
        FimVigencia = 2
    End Enum

    ''' <summary>Tela de origem dos anexos da nota.</summary>
    Public Enum enumModalidadeOrigemAnexo
        ManutencaoNotaEntrada = 1
    End Enum

    ''' <summary>Endereço das consultas de NF-e: do fornecedor ou do almoxarifado.</summary>
    Public Enum enuTpEndereco
        Fornecedor = 1
        Almoxarifado = 2
    End Enum

    ''' <summary>Movimento do controle de materiais no sistema de frota (AF).</summary>
    Public Enum enuTipoMovtoCMAF
        Saida = 1
        Estorno = 2
    End Enum

    ''' <summary>
    ''' Grupo das contas do material (a da despesa ou a do estoque). A Requisição AF o passa como o
    ''' tipo do material de consumo que requisita (funProcuraDsProduto, funProcuraDaProduto): Despesa é 1.
    ''' </summary>
    Public Enum enuGrupoContasTipo
        Despesa = 1
    End Enum

    ''' <summary>Lançamentos contábeis das telas de movimento (clsEngrenagemCM.InsereLancamento).</summary>
    Public Enum enumCMLancamento
        enCMEntrega = 8
        enCMTransferencia = 5
        enCMTrocaLocal = 20
        enCMTrocaUG = 21
    End Enum

    ''' <summary>Lançamentos das transferências e das saídas pelo custo médio.</summary>
    Public Enum enumOperacoesLancamentos_DLL
        TransferenciaEntradaSaida_Saida = 5
        TransferenciaEntradaSaida_Entrada = 6
        TransferenciaSaidaEstorno_Saida = 22
        TransferenciaSaidaEstorno_Entrada = 23
        SAIDA_PRECO_MEDIO_COM_BASE = 24
        SAIDA_PRECO_MEDIO_SEM_BASE = 25
    End Enum

    ''' <summary>Exercício do lançamento: o do movimento ou o anterior (restos).</summary>
    Public Enum enumCtExtAno_DLL
        tbCtExtA_MovimentoAnoAnterior = 1
    End Enum

    ''' <summary>Lançamentos do acerto de inventário.</summary>
    Public Enum enum_tpLancamento
        Debito_Ajuste = 16
        Credito_Ajuste = 17
    End Enum

    ''' <summary>Tipo do instrumento contratual das notas (o mesmo código de enuTpInstrumentoContratual).</summary>
    Public Enum tagTipoInstrumento
        tagTpAutorizacao = enuTpInstrumentoContratual.AutorizacaoCompra
    End Enum

    ''' <summary>O nome do sistema de contabilidade nas mensagens.</summary>
    Public Module modCP
        Public Const callCPNO As String = "GARMETIX CP"
    End Module

    ''' <summary>Os valores dos indicadores das telas (caixas de marcação).</summary>
    Public Module modCMImplementacao
        Public Enum COMTRUEFALSE
            FALSO = 0
        End Enum
    End Module

    Partial Public Module modCMLIB

        ''' <summary>Formas de impressão do documento em que a tela pergunta se imprime (relatório variável, formulário).</summary>
        Public Const vbTipoExportacao_Avisa As TipoImpressaoMovimento = CType(1, TipoImpressaoMovimento)
        Public Const vbTipoExportacao_Imprime As TipoImpressaoMovimento = CType(2, TipoImpressaoMovimento)

        ''' <summary>Eventos contábeis da entrega pela frota (AF).</summary>
        Public Const enumCM_EventoContabilEntrada As Integer = 1
        Public Const enumCM_EventoContabilEstornoEntrada As Integer = 18
        Public Const enumCM_EventoContabilReversaoEntradaSaldoFuturo As Integer = 26
        Public Const enumCM_EventoContabilReversaoBaixaEstoqueSaldoFuturo As Integer = 27

        ''' <summary>Forma de execução dos lançamentos: um a um, aos pares (saída e entrada) ou em lista.</summary>
        Public Const TipoExecucao_POR_MOVIMENTO As enumTipoExecucao_DLL = enumTipoExecucao_DLL.Gravacao
        Public Const TipoExecucao_POR_PARES As enumTipoExecucao_DLL = enumTipoExecucao_DLL.ADICIONA
        Public Const TipoExecucao_EM_LISTA As enumTipoExecucao_DLL = enumTipoExecucao_DLL.todos

    End Module

End Namespace
