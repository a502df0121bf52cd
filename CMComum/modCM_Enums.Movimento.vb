' Part of CMComum, the product's shared code: enumerations of the Movimentações module (notes,
' electronic invoices, accounting of the movements).
Namespace Global.CM.Comum

    ''' <summary>Tipo do instrumento contratual de origem de uma nota de compra.</summary>
    Public Enum enuTpInstrumentoContratual
        Nenhum = 0
        Pedido = 1
        tpInstrumentoPedido = 1
        AutorizacaoCompra = 2
        AutorizacaoFornecimento = 3
        Empenho = 4
        Compra = 5
        Material = 6
        Nota_Fiscal = 7
        ComprasPorDispensa = 8
    End Enum

    ''' <summary>Tipo do documento fiscal eletrônico.</summary>
    Public Enum enumTipoDocumento
        NFe = 1
        tpNFe = 1
        NFSe = 2
    End Enum

    ''' <summary>Tipo da nota de compra.</summary>
    Public Enum enumTipoNotaCompra
        Livre = 0
        InstrumentoContratual = 1
        Compra = 2
        Devolucao = 3
        MaterialAcabado = 4
        ObraServico = 5
        PrimeiraFaseFatura = 6
        CONSUMOPORUG = 7
        ncmpConsumo = 8
        ncmpInsumos = 9
    End Enum

    ''' <summary>Forma de entrada da nota de compra.</summary>
    Public Enum enumTipoEntradaNotaCompra
        ncmpDiretoFornecedor = 0
        ComPedido = 1
        ncmpPedido = 1
        InstrumentoContratual = 2
        Integracao = 3
        MaterialAcabado = 4
    End Enum

    ''' <summary>Finalidade da NF-e.</summary>
    Public Enum enumTipoNFe
        Complementar = 2
        Ajuste = 3
        Cancelamento = 4
        CartaCorrecao = 5
    End Enum

    ''' <summary>Tipo da NFS-e.</summary>
    Public Enum enumTipoNFSe
        NFSe = 1
        Inicial = 1
        RPS = 2
        Substituicao = 3
        Cancelamento = 4
    End Enum

    ''' <summary>Situação de um arquivo de NF-e/NFS-e no gerenciamento (importação, críticas, envio ao SEFAZ).</summary>
    Public Enum enumSituacaoArquivoNF
        NOTAS_NAO_ANEXADAS = 0
        paraImportacao = 1
        NFAguardandoImp = 1
        recebido = 2
        NFImportada = 3
        importado = 3
        cdImportado = 3
        importadas = 3
        NFAguardandoProcessamento = 4
        validadas = 5
        NFProcessada = 6
        processado = 6
        Sucesso = 6
        Integrado = 7
        IntegradoSemPeso = 8
        Confirmado = 9
        aceito = 9
        criticas = 10
        ComCriticas = 10
        Critica = 10
        NFInconsistente = 10
        CriticadoVinculado = 11
        Descartado = 12
        Descartada = 12
        descartadas = 12
        NFDescartada = 12
        EnviadoSefaz = 13
        exportado = 13
        NFRegImp = 14
        NFReprRet = 15
    End Enum

    ''' <summary>Crítica da importação de um arquivo de NF-e/NFS-e (os valores são os das críticas cadastradas).</summary>
    Public Enum enumCritica
        Impeditiva = 1
        Situacao = 2
        ARQUIVO_NAO_ABRE = 3
        XML_INCOMPLETO = 4
        CNPJ_TOMADOR_INVALIDO = 5
        CPF_TOMADOR_INVALIDO = 6
        CPF_CNPJ_TOMADOR_INFORMACAO_DIVERGENTE = 7
        ERRO_PROGRAMA = 8
        INFRAESTRUTURA_BANCO_DADOS = 9
        ITEM_NFE_COM_MAIS_50_DETALHES = 10
        PLANO_CONTAS_INEXISTENTE = 11
        PRODUTO_COM_CODIGO_NCM = 12
        divergenciaRazaoSocialEntreRazaoSocialDaNFEERazaoSocialNoProduto = 13
        erroSefaz227_NFEeNaoEncontradonaBaseDoSefaz = 14
        erroSefaz236_ChavedeAcessoComDigitosVerificadoresdaChaveIncorretos = 15
    End Enum

    ''' <summary>
    ''' Operação do movimento (Movimento.cdOperacao, como as telas a marcam nos chk*.Tag: 0 implantação,
    ''' 1 requisição, 2 aplicação imediata, 3 devolução de requisição, 4 devolução de nota, 5 e 6
    ''' transferência de saída e de entrada, 7 nota de compra, 8 e 9 acerto de inventário de entrada e
    ''' de saída, 15 baixa de inservível) e da contabilização (clsEngrenagemCM).
    ''' </summary>
    Public Enum Enum_TipoOperacao
        NotaFiscal = 7
        Requisicao = 1
        RequisicaoImediato = 2
        DevolucaoRequisicao = 3
        DevolucaoNota = 4
        TransferenciaSaida = 5
        TransfSaida = 5
        TransferenciaEntrada = 6
        Implantacao = 0
        EntradaInventario = 8
        InventarioEntrada = 8
        InventarioSaida = 9
        EntradaInvAjuste = 11
        SaidaInvAjuste = 12
        Acertos = 13
        Acertos_estorno = 14
        BaixaInservivel = 15
        BaixaMaterial = 16
        EstornoEntrega = 17
    End Enum

    ''' <summary>Forma de execução da contabilização (clsEngrenagemCM).</summary>
    Public Enum enumTipoExecucao_DLL
        Normal = 0
        tpexec_Nenhum = 0
        todos = 1
        Gravacao = 2
        GRAVA = 2
        ADICIONA = 3
        Validacao = 4
        tpValidaContabiliza = 4
        Acerto = 5
        eAcerto = 5
        AcertoInventario = 6
        Estorno = 7
        eEstorno = 7
        enEstorno = 7
        tpEstorno = 7
        EstornoDeMovimentacao = 8
        EstorDeRequisicao = 9
        Debito = 10
        LancamentoContabil = 11
        AlmoxarifadoContabil = 12
        enPrimeiraContabilizacao = 13
        enProcessamentoLote = 14
        enumExecucao_SemMensagem = 15
        TipoExecucao_DLL_Off_SQLServer_On = 16
        TipoExecucao_DLL_On_SQLServer_Off = 17
    End Enum

    ''' <summary>Origem do lançamento contábil do movimento (clsEngrenagemCM).</summary>
    Public Enum enumTipoOrigem_DLL
        Entrada_Movimentacao = 1
        Baixa_material_requisicao = 2
        Invalida_nota_fiscal_entrada = 3
        Invalida_requisicao_baixa = 4
        Pagamento_reserva_material_geral = 5
        Desfazimento_Material_Reserva = 6
    End Enum

End Namespace
