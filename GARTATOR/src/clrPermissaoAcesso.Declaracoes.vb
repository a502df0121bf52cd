' Holds state shared by the clrPermissaoAcesso handlers. locContador is the loop counter used by
' the container scans. locAlmoxarife keeps the last "Sim"/"Não" text chosen. The WithEvents
' controls are the user and warehouse entry masks, the flag check box, the grid, the button bar
' and the caption label.
Partial Public Class clrPermissaoAcesso
    Inherits SULibrary.SUControlador
#Region " Variáveis "

    Private locContador As Short
    Private locAlmoxarife As String = ""
#End Region

    Public WithEvents mskcdUsuario As SUControls.ISUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents chkUsuarioAlmoxarife As SUControls.ISUCheckBox
    Public WithEvents trgAlmoxarife As SUControls.ISUGrid
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents lblnmUnidadeGestora As SUControls.ISULabel

End Class
