' The form's half of the dialog creates its clrDadosEstorno controller and hands it the date,
' justification and button-bar controls it works on.
#Region " imports "

Imports Infragistics.Win.UltraWinGrid
Imports SULibrary.modSULIB
Imports CM.Comum.modCMLIB
Imports System.Math
#End Region

Partial Public Class frmDadosEstorno

    Private WithEvents objControle As New clrDadosEstorno(Me)

    'Inicialização
    Private Sub AtualizaListaPropriedades()
        objControle.mskdtEstorno = mskdtEstorno
        objControle.mskJustificativa = mskJustificativa
        objControle.sbbButtonBar = sbbButtonBar
    End Sub

End Class
