' Part of CMComum, the product's shared code: enumerations of the materials control system shared
' by its programs.
Namespace Global.CM.Comum

    ''' <summary>
    ''' Forma de impressão dos documentos do movimento (parâmetros inImprime*): 0 nenhuma, 1 relatório
    ''' variável (modRELATVAR.subImprimeVariavel), 2 formulário (modCMFD.funFDImprime*). Cada tela
    ''' chama as duas formas por nomes seus.
    ''' </summary>
    Public Enum TipoImpressaoMovimento
        Nenhum = 0
        Relatório = 1
        Variavel = 1
        enuRelatorio = 1
        Formulario = 1
        ClasseLocal = 1
        tipoTextualDeComprovantes = 1
        PedidoCompraMaterialConsumo_Nativo = 1
        SSRS = 1
        EMISSAO_GRAFICA = 1
        Grafica = 1
        Laser = 1
        Recibo = 1
        Imprime = 1
        PerguntaRespostaNao = 1
        Formulário = 2
        Fixo = 2
        enuFormulario = 2
        FormatadoCM = 2
        FD_Atend = 2
        tipoFormularioDeDuasVias = 2
        PedidoCompraMaterialConsumo_CrystalReport = 2
        FastReport = 2
        FORMULARIO_DATA_FLASH = 2
        FolhaDrto = 2
        Requisicao = 2
        Fomulario = 2
        Pergunta = 2
    End Enum

    ''' <summary>Função da tela de virada/cópia: virada mensal, cópia do órgão x ano, cópia do centro de custo.</summary>
    Public Enum enuTipoFuncao
        CNT_FINAL = 0
        ViradaMensal = 0
        CNT_ORGAO = 1
        CopiaOrgaoAno = 1
        CNT_ORGAO_CENTRO_CUSTO = 2
        CopiaCentroCusto = 2
    End Enum

End Namespace
