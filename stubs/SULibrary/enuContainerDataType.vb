' Stands in for SULibrary.enuContainerDataType: the type of a field of a clsContainer, under the
' many names the programs use: 1 text, 2 whole number, 3 decimal number, 4 date, 6 yes/no (5, as clrDoacao passes it for a note's number and series, is text).
Namespace Global.SULibrary

    Public Enum enuContainerDataType
        ADT_STRING = 1
        AlfaNumerico = 1
        Caractere = 1
        CDT_DECIMAL = 3
        cdtCURRENCY = 3
        cdtSTRING = 1
        [Char] = 1
        ConstInteger = 2
        cpINT = 2
        ctdNumerica = 3
        ctdTexto = 1
        ctdtTypeNumeric = 3
        ctnCurrency = 3
        ctnDataTypeINT = 2
        ctnDataTypeString = 1
        CTNDTTIPOData = 4
        CTNDTTIPONumerico = 3
        CTNDTTIPOTexto = 1
        ctnNumber = 3
        ctnString = 1
        ctvtBoolean = 6
        ctvtString = 1
        Currency = 3
        cWord = 1
        Data = 4
        DataHora = 4
        DateTime = 4
        [Decimal] = 3
        dtBoolean = 6
        dtDate = 4
        dtDC_TEXTO = 1
        dtFlat = 1
        dtInteger = 2
        dtString = 1
        enuContainerDataType_DateTime = 4
        enuContainerDataType_Numeric = 3
        fugAjustaStr = 1
        ibcDataTime = 4
        [Integer] = 2
        Inteiro = 2
        Literal = 1
        ntCaracter = 1
        Numerico = 3
        Numero = 3
        sgcTexto = 1
        [String] = 1
        supCurrency = 3
        supDate = 4
        supInteger = 2
        supString = 1
        tdString = 1
        Texto = 1
        tpData = 4
        tpNUMBER = 3
        tpString = 1
        tpTextoNaoObrigatorio = 1
        tpTextoObrigatorio = 1
        TYP_STR = 1
        TYPE_DATE = 4
        TYPE_STRING = 1
    End Enum

End Namespace
