' Declares the data sources, button bar buttons, tab pages and labels of a form that inherits
' SUForm and implements ISUFormControlado over clrConsultaFasesProcesso.
Imports SULibrary
Imports VBLibrary
Imports CM.Comum

Partial Friend Class frmConsultaFasesProcesso
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrConsultaFasesProcesso)

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Public WithEvents datFaseProcesso As SUControls.SUData
    Public WithEvents trgPedidodatPedido As SUControls.SUData
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents picPaginaPrincipal_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picPaginaPrincipal_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Label20 As SUControls.SULabel
    Public WithEvents Label18 As SUControls.SULabel
    Public WithEvents Label16 As SUControls.SULabel
    Public WithEvents Label14 As SUControls.SULabel
    Public WithEvents Label12 As SUControls.SULabel
    Public WithEvents Label10 As SUControls.SULabel
End Class
