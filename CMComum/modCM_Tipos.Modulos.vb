' Part of CMComum, the product's shared code: record types (VB6 user-defined types) of the screens
' of the Informações and Movimentações modules. Their values are kept as the grids show them
' (text); the flags are Boolean.
Namespace Global.CM.Comum

    ''' <summary>Uma classificação com o saldo dos seus materiais, como a grade de saldos mostra.</summary>
    Public Structure typClasseMaterial
        Public Classificacao As String
        Public cdMaterial As String
        Public dsUnidadeMedida As String
        Public sldQuantidade As String
        Public sldValor As String
    End Structure

    ''' <summary>O saldo de um material, como a grade de saldos mostra.</summary>
    Public Structure typSaldoMaterial
        Public cdMaterial As String
        Public daMaterial As String
        Public dsUnidadeMedida As String
        Public sldQuantidade As String
        Public sldValor As String
        Public vlCustoMedio As String
    End Structure

    ''' <summary>O consumo de um material por requisitante, como a grade de consumo mostra.</summary>
    Public Structure typConsumoMaterial
        Public cdMaterial As String
        Public daMaterial As String
        Public dsUnidadeMedida As String
        Public Requisitante As String
        Public qtdeRequisitada As String
        Public qtdeEntregue As String
        Public qtdeDevolvida As String
        Public Valor As String
    End Structure

    ''' <summary>O consumo de uma classificação por requisitante, como a grade de consumo mostra.</summary>
    Public Structure typConsumoClasse
        Public Classificacao As String
        Public dsUnidadeMedida As String
        Public Requisitante As String
        Public qtdeRequisitada As String
        Public qtdeEntregue As String
        Public qtdeDevolvida As String
        Public Valor As String
    End Structure

    ''' <summary>O saldo do material num local físico, como a grade mostra.</summary>
    Public Structure typLocalFisicoMaterial
        Public LocalFisico As String
        Public sldQuantidade As String
        Public sldValor As String
    End Structure

    ''' <summary>Um material (código e nome) — também usado com a chave do mês no código.</summary>
    Public Structure typMaterial
        Public cdMaterial As String
        Public nmMaterial As String
    End Structure

    ''' <summary>Os limites de estoque do material num almoxarifado, como a grade mostra.</summary>
    Public Structure typAlmoxarifadoMaterialConsumo
        Public cdAlmoxarifado As String
        Public QtdeEstoqueMinimo As String
        Public QtdeEstoqueMedio As String
        Public QtdeEstoqueMaximo As String
        Public PerReposicao As String
    End Structure

    ''' <summary>O saldo virtual (estoque mais compras em andamento) de um material, como a grade mostra.</summary>
    Public Structure typSaldoVirtual
        Public tpMaterial As String
        Public cdMaterial As String
        Public daMaterial As String
        Public dsUnidadeMedida As String
        Public sldQuantidade As String
        Public sldCompras As String
    End Structure

    ''' <summary>Uma linha de texto de relatório (Texto), com título e número quando é cabeçalho de grupo.</summary>
    Public Structure typString
        Public Texto As String
        Public Titulo As String
        Public Numero As Integer
    End Structure

    ''' <summary>A quantidade de um material num local físico do almoxarifado, no movimento em digitação.</summary>
    Public Structure typMaterialLocalFisico
        Public cdAlmoxarifado As String
        Public cdMaterial As String
        Public cdLocalFisicoReduzido As String
        Public dsLocalFisico As String
        Public sldQuantidade As String
        Public qtdeMaterial As String
        Public qtdeMaterialAnterior As String
        Public qtdeDevolvida As String
    End Structure

    ''' <summary>A transferência de um material (e lote) entre locais físicos/almoxarifados.</summary>
    Public Structure typTranMaterialLocalFisico
        Public cdAlmoxarifadoOrigem As String
        Public cdAlmoxarifadoDestino As String
        Public cdMaterial As String
        Public cdLocalFisicoOrigem As String
        Public cdLocalFisicoDestino As String
        Public dsLocalFisicoOrigem As String
        Public dsLocalFisicoDestino As String
        Public lote As String
        Public dtValidade As String
        Public qtdeMaterial As String
    End Structure

    ''' <summary>Uma linha da transferência entre locais físicos (origem, destino, lote, quantidade).</summary>
    Public Structure typTranLocalFisico
        Public cdLocalFisicoOrigem As String
        Public dsLocalFisicoOrigem As String
        Public cdLocalFisicoDestino As String
        Public dsLocalFisicoDestino As String
        Public lote As String
        Public dtValidade As String
        Public qtdeMaterial As String
    End Structure

    ''' <summary>O saldo de um lote do material num local físico, e a quantidade movimentada nele.</summary>
    Public Structure typSaldoLocalFisico
        Public cdLocalFisicoReduzido As String
        Public dsLocalFisico As String
        Public lote As String
        Public dtValidade As String
        Public dtFabricacao As String
        Public sldQuantidade As String
        Public qtdeMaterial As String
        Public qtdeMaterialAnterior As String
    End Structure

    ''' <summary>Uma aplicação imediata da nota (requisição/recibo do órgão e projeto que recebem o material).</summary>
    Public Structure typAplicacaoImediata
        Public cdLocalReduzido As String
        Public dsLocal As String
        Public cdProjeto As String
        Public dsProjeto As String
        Public nrRequisicao As String
        Public dtRequisicao As String
        Public nrRecibo As String
        Public dtRecibo As String
        Public nrPedido As String
        Public inRequisicaoInformada As Boolean
    End Structure

    ''' <summary>Um lote/local físico no acerto de validade e saldo (operação: Novo/Antigo - Acrescentar/Baixar).</summary>
    Public Structure glbAcertoSaldo
        Public cdLocalFisico As String
        Public lote As String
        Public dtValidade As String
        Public dtFabricacao As String
        Public sldAtual As String
        Public qtdeDigitada As String
        Public qtdeMovimentada As String
        Public tpOperacao As String
    End Structure

    ''' <summary>Um item (material) de requisição, entrega, nota, pedido ou transferência em digitação.</summary>
    Public Structure typMaterialRequisicao
        Public cdMaterial As String
        Public nmMaterial As String
        Public NmUnidade As String
        Public cdClassificacao As String
        Public cdLocalReduzido As String
        Public cdFornecedorOrgao As String
        Public cdTanqueCombustivel As String
        Public nrDocumento As String
        Public nrSerie As String
        Public dtNota As String
        Public nrEmpenho As String
        Public nrItem As String
        Public nrLancamento As String
        Public perIPI As String
        Public qtdeMaterial As String
        Public qtdeMaterialGravada As String
        Public qtdePedida As String
        Public qtdeFornecida As String
        Public qtdeDevolvida As String
        Public qtdePendente As String
        Public qtdeReceber As String
        Public qtdeTransferida As String
        Public qtdeRequisitada As String
        Public qtdeCancelada As String
        Public vlCustoItem As String
        Public vlCustoMedio As String
        Public vlCustoMedioContabilizado As String
        Public vlPrecoUnitario As String
        Public cdFabricante As String
        Public nmFabricante As String
        Public inAplicacao As Boolean
        Public inControleLocalFisico As Boolean
        Public inControleVencimento As Boolean
        ''' <summary>Incide desconto no item: "S" ou "N" (campo de um caractere, como no VB6).</summary>
        Public inDesconto As typIndicador
        Public Refazer As Boolean

        ''' <summary>Uma cópia do item (para mover os itens na grade).</summary>
        Public Function Clone() As typMaterialRequisicao
            Return Me
        End Function
    End Structure

    ''' <summary>Os dados de uma requisição para o controle de cotas de consumo (funControleCotas).</summary>
    Public Structure typParametrosCota
        Public pAno As Integer
        Public pMes As Integer
        Public pcdLocalReduzido As Integer
        Public pcdMaterial As Integer
        Public pqtdePedida As Decimal
        Public pcdAlmoxarifado As Integer
        Public pdtMovimento As String
        Public tpOperacao As String
    End Structure

    ''' <summary>
    ''' Um indicador de um caractere (String * 1 do VB6): Value devolve sempre um caractere (espaço
    ''' quando vazio) e guarda só o primeiro do texto atribuído. É estrutura, então não precisa ser criado.
    ''' </summary>
    Public Structure typIndicador
        Private mValor As String
        Public Property Value As String
            Get
                Return If(String.IsNullOrEmpty(mValor), " ", mValor)
            End Get
            Set(value As String)
                mValor = If(String.IsNullOrEmpty(value), " ", value.Substring(0, 1))
            End Set
        End Property
        Public Overrides Function ToString() As String
            Return Value
        End Function
    End Structure

    ''' <summary>Uma crítica da importação de um arquivo de NF-e/NFS-e.</summary>
    Public Structure typCriticaNF
        Public dsCritica As String
        Public tpCritica As enumCritica
    End Structure

End Namespace
