' Adds nested types to the partial clrNota class: a structure grouping a material code, lot,
' quantity and date text, and a Short enum.
Imports SULibrary

Partial Public Class clrNota
    Inherits SUControlador

    Friend Structure typVencimentoEntrega
        Public cdMaterial As Integer
        Public nrLote As String
        Public qtdeMovimento As Decimal
        Public dtValidade As String
    End Structure

    ''' <summary>
    ''' Members run consecutively from 0 to 4, so each can serve as a zero-based position.
    ''' </summary>
    Friend Enum enuTabs As Short
        Guia_Pedido = 0
        Guia_Material = 1
        Guia_Processos = 2
        Guia_Totais = 3
        Guia_Aplicacao_Imediata = 4
    End Enum

End Class
