' Stands in for AS.Comum.modXLIB (continued): constants of the shared library the programs use
' unqualified: the icons of the Windows message box (MB_*), as the message routines take them,
' the kinds of quantity mask named by constants, and the picture of the progress window of the
' audit checks.
Imports SULibrary

Namespace Global.AS.Comum

    Partial Public Module modXLIB

        Public Const MB_ICONSTOP As Integer = 16
        Public Const MB_ICONEXCLAMATION As Integer = 48
        Public Const MB_ICONINFORMATION As Integer = 64

        ''' <summary>Kinds of quantity mask the screens name by constants.</summary>
        Public Const enuTipoMascara_Quantidade As enuTipoMascara = enuTipoMascara.Quantidade
        Public Const enuTipoMascara_TotalReal As enuTipoMascara = enuTipoMascara.Total
        Public Const enuTipoMascara_Entrada As enuTipoMascara = enuTipoMascara.Entrada
        Public Const GridMask As enuTipoMascara = enuTipoMascara.Grid
        Public Const NumeroDecimalAcerto As enuTipoMascara = enuTipoMascara.Arredondamento

        ''' <summary>The date type of a SQL literal (fugAjustaCampoSQL), named bare by the screens.</summary>
        Public Const tpData As enuContainerDataType = enuContainerDataType.tpData

        ''' <summary>Picture of the progress window (SULibrary.clsProgresso.TipoImagem) for the audit checks.</summary>
        Public Const xlLIB_LogProgresso_Auditoria As Integer = 3

    End Module

End Namespace
