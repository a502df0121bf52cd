''' <summary>
''' Enumerations used as selectors: a visualization kind, two tab indexes, and operation codes fixed
''' at 2, 3 and 6.
''' </summary>
Public Enum enuTipoVisualizacaoNFe
    Nenhuma
    NFe
    NFeTemp
    NFSe
    NFSeTemp
End Enum

Public Enum EnuAba
    Aba_Item = 0
    Aba_Observacao = 1
End Enum

Public Enum Enum_cdTpOperacaoInventario
    AcertoAcrescentar = 2
    AcertoBaixar = 3
    AlterarSaldo = 6
End Enum
