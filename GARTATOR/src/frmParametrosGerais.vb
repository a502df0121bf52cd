<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmParametrosGerais
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrParametrosGerais)

    ''' <summary>
    ''' Holds the clrParametrosGerais instance, the same type given to the ISUFormControlado
    ''' interface this form implements.
    ''' </summary>
    Private glfControlador As clrParametrosGerais
    ''' <summary>
    ''' Public, like the three columns below, so code outside this form can reach the layout
    ''' directly.
    ''' </summary>
    Public trgNotaRecebimento_L01 As SUControls.SUGridLayout
    Public trgNotaRecebimento_L01C01 As SUControls.SUGridColumn
    Public trgNotaRecebimento_L01C02 As SUControls.SUGridColumn
    Public trgNotaRecebimento_L01C03 As SUControls.SUGridColumn

End Class
