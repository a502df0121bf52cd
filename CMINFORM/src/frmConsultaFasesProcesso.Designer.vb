Imports SUControls

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmConsultaFasesProcesso
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrConsultaFasesProcesso)

    Public ReadOnly Property Controlador As clrConsultaFasesProcesso Implements SULibrary.ISUFormControlado(Of clrConsultaFasesProcesso).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Private glfControlador As clrConsultaFasesProcesso

    Private components As System.ComponentModel.IContainer
    Public trgPedido_L01 As SUControls.SUGridLayout
    Public trgPedido_L01C01 As SUControls.SUGridColumn
    Public trgPedido_L01C01V01 As SUControls.SUGridVListItem
    Public trgPedido_L01C01V02 As SUControls.SUGridVListItem
    Public trgPedido_L01C01V03 As SUControls.SUGridVListItem
    Public trgPedido_L01C02 As SUControls.SUGridColumn
    Public trgPedido_L01C03 As SUControls.SUGridColumn
    Public trgPedido_L01C04 As SUControls.SUGridColumn
    Public trgPedido_L01C05 As SUControls.SUGridColumn
    Public trgPedido_L01C06 As SUControls.SUGridColumn
    Public trgPedido_L01C07 As SUControls.SUGridColumn
    Public trgPedido_L01C08 As SUControls.SUGridColumn
    Public trgPedido_L01C09 As SUControls.SUGridColumn
    Public trgPedido_L01C09V01 As SUControls.SUGridVListItem
    Public trgPedido_L01C09V02 As SUControls.SUGridVListItem
    Public trgPedido_L01C09V03 As SUControls.SUGridVListItem
    Public trgPedido_L01C09V04 As SUControls.SUGridVListItem
    Public trgPedido_L01C09V05 As SUControls.SUGridVListItem
    Public trgPedido_L01C10 As SUControls.SUGridColumn
End Class
