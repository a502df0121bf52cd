' Stands in for the enumerations of the maker's shared library AS.Comum that the programs name
' ([AS].Comum.enuUF, enuSistemas, enuBancoSuprimentos, enumContainerDBServico,
' Enum_TipoAcessoExclusivo, enuTipoMascara, enuTpMaterial, TipoMaterial, enTipoParametro2,
' enuTipoCampoSQL, modEnum.typTipoMaterial); members are the ones the callers use.
Namespace Global.AS.Comum

    ''' <summary>Federal states; the value is the IBGE state code kept in the parameter cdUF.</summary>
    Public Enum enuUF
        BA = 29
        MG = 31
        RJ = 33
    End Enum

    ''' <summary>The maker's systems that share these tables; this product is Almoxarifado.</summary>
    Public Enum enuSistemas
        Sistema = 0
        Almoxarifado = 1
        Patrimonio = 2
        Licitacoes = 3
        ContasMunicipais = 4
        Arquivo = 5
        Protocolo = 6
        Afol = 7
    End Enum

    ''' <summary>Which database a container reads and writes.</summary>
    Public Enum enuBancoSuprimentos
        BdCM = 0
    End Enum

    ''' <summary>What clsContainerDB.Executar does with the rows of its container.</summary>
    Public Enum enumContainerDBServico
        ccctUpdateWithInsert = 0
        ccctDelete = 1
    End Enum

    ''' <summary>Kind of exclusive access asked by funAcessoExclusivo.</summary>
    Public Enum Enum_TipoAcessoExclusivo
        TipoExclusivo_AF = 0
        Migracao = 1
    End Enum

    ''' <summary>
    ''' Kind of quantity mask asked of glbMascaraQtdeMaterial.Mascara: how a material quantity is
    ''' written on the screens, reports, grids and fields. Members are the names the callers use;
    ''' Inteiro, UmaCasaDecimal and DuasCasasDecimais fix the decimals, every other kind gives the
    ''' quantity mask with the quantity decimals (see clsMascaraQuantidade).
    ''' </summary>
    Public Enum enuTipoMascara
        Alinhada = 0
        Arredondamento = 1
        Calculo = 2
        CampoEntrada = 3
        Comercial = 4
        [Decimal] = 5
        DuasCasasDecimais = 6
        Edicao = 7
        Entrada = 8
        EntradaSaida = 9
        Exibicao = 10
        Formatacao = 11
        Formato = 12
        FormatoLocaFisico = 13
        FormatoQuantidadeMaterial = 14
        Grade = 15
        GradeBonus = 16
        Gravacao = 17
        Grid = 18
        Input = 19
        Inteiro = 20
        Invertida = 21
        MCR = 22
        Mascara = 23
        MascaraPadrao = 24
        MascaraQtdeDecimal = 25
        MascaraQtdeMaterial = 26
        MascaraSaldoMaterial = 27
        MaskQuantidadeMaterial = 28
        Material = 29
        Nenhum = 30
        Normal = 31
        Oculta = 32
        Padrao = 33
        PedidoQtde = 34
        Pincipal = 35
        PreencheComZeros = 36
        QTDE_PRODUTO = 37
        QtdNegativa = 38
        QtdPositiva = 39
        QtdeMaterial = 40
        Quant = 41
        Quantidade = 42
        Quantidade_Saldo_Estoque = 43
        Relatorio = 44
        Saida = 45
        SaldoEstoque = 46
        Som02 = 47
        Som04 = 48
        StrQuantidade = 49
        Tipo0 = 50
        TipoMascaraMillReadOnly = 51
        TipoMascaraQuatro = 52
        TipoMascaraSistema = 53
        TipoMascara_Saída = 54
        Total = 55
        TrgMask = 56
        UmaCasaDecimal = 57
        Variavel = 58
        Vencimento = 59
        Zero = 60
        emQtdeMaterial = 61
        emQtdeMaterialDecimal = 62
        emQtdeSaldoMaterial = 63
        enFormatacao = 64
        enuQuantidade = 65
        enuTipoMascaraLimiteDecimal = 66
        iQuantidadeMaterial = 67
        mascMaterial = 68
        mascaraEntrada = 69
        mascaraSaida = 70
        mascaraSaldo = 71
        mascaraValor = 72
        pr_QtdeMaterial = 73
        qtdeMaterialFormatado = 74
        tipo9 = 75
        tmDesconto = 76
        tmMaterial = 77
        tmQtdeConverter = 78
        tmQuantidade = 79
        tmQuantidadeMaterial = 80
        tmTotal = 81
        tpNumeroQuantidade = 82
        tp_mstQuantidade = 83
    End Enum

    ''' <summary>Which materials a material look-up accepts: any (0), consumption/stocked (1), goods (2), works (3).</summary>
    Public Enum enuTpMaterial
        Todos = 0
        Ambos = 0
        Tudo = 0
        todosMateriais = 0
        tmSemTipo = 0
        Consumo = 1
        ConsumoNormal = 1
        Estoque = 1
        estocavel = 1
        tmCons = 1
        Bens = 2
        Obras = 3
        tmComp = 4
    End Enum

    ''' <summary>Material types (Produto.tpMaterial).</summary>
    Public Enum TipoMaterial
        Consumo = 1
    End Enum

    ''' <summary>Yes/no values of a parameter as the parameter screens save them (-1/0).</summary>
    Public Enum enTipoParametro2
        Sim = -1
    End Enum

    ''' <summary>Field types of a SQL literal (fugAjustaCampoSQL), as SULibrary.enuContainerDataType numbers them.</summary>
    Public Enum enuTipoCampoSQL
        Caractere = 1
    End Enum

    ''' <summary>Enumerations of the shared library grouped in a module (material types as funProcuraDsProduto takes them).</summary>
    Public Module modEnum

        Public Enum typTipoMaterial
            eMaterialConsumo = 1
        End Enum

    End Module

End Namespace
