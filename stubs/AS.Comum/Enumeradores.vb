' Stands in for the enumerations of the maker's shared library AS.Comum that the programs name
' ([AS].Comum.enuUF, enuSistemas, enuBancoSuprimentos, enumContainerDBServico,
' Enum_TipoAcessoExclusivo); members are the ones the callers use.
Namespace Global.AS.Comum

    ''' <summary>Federal states; the value is the IBGE state code kept in the parameter cdUF.</summary>
    Public Enum enuUF
        RO = 11
        AC = 12
        AM = 13
        RR = 14
        PA = 15
        AP = 16
        [TO] = 17
        MA = 21
        PI = 22
        CE = 23
        RN = 24
        PB = 25
        PE = 26
        AL = 27
        SE = 28
        BA = 29
        MG = 31
        ES = 32
        RJ = 33
        SP = 35
        PR = 41
        SC = 42
        RS = 43
        MS = 50
        MT = 51
        GO = 52
        DF = 53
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

End Namespace
