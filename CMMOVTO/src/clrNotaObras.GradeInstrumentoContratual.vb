' Names the tab indexes of clrNotaObras and sets the captions, alignment, visibility and widths of
' the trgPedido grid columns.
Imports SULibrary
Imports SUControls
Imports SUMensagens
Imports System
Imports System.Math
Imports DevExpress.XtraEditors
Imports Torravo.Comum
Imports [AS].Controles
Imports [AS].ValidadorSefaz
Imports [AS].CFOP

Partial Public Class clrNotaObras
    Inherits SUControlador


    ''' <summary>
    ''' Produto and Total follow Pedido, so they take the values 1 and 2.
    ''' </summary>
    Friend Enum Enum_Aba
        Pedido = 0
        Produto
        Total
    End Enum

    ''' <summary>
    ''' Columns are addressed by fixed position, so a change in column order breaks this layout.
    ''' </summary>
    Private Sub ConfiguraGridInstrumentoContratual()
        trgPedido.Column(1).Visible = False
        trgPedido.Column(2).Header = "Ano"
        trgPedido.Column(2).Alignment = SUGridAlignment.AlignCenter
        trgPedido.Column(3).Header = "Autorização"
        trgPedido.Column(3).Alignment = SUGridAlignment.AlignCenter
        trgPedido.Column(5).Header = "Qtde.Autorizada"
        trgPedido.Column(4).Width = 53
        trgPedido.Column(5).Width = 13
        trgPedido.Column(6).Width = 13
        trgPedido.Column(7).Width = 13
    End Sub

End Class
