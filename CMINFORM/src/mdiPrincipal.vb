' Designer-generated half of the main MDI form, which inherits SUControls.SUMdiForm, binds to
' clrMdiInformacao through ISUFormControlado, and declares its status bar panels.
Imports Torravo.Comum
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class mdiPrincipal
    Inherits SUControls.SUMdiForm
    Implements SULibrary.ISUFormControlado(Of clrMdiInformacao)

#Region "Declaraçao de Objetos Privados"
    ''' <summary>
    ''' Stores the clrMdiInformacao object, the same type the form passes to ISUFormControlado.
    ''' </summary>
    Private glfControlador As clrMdiInformacao
    Private FNum As Short

#End Region

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are public, so code outside the form can reach each of the eight panels directly.
    ''' </summary>
    Public stbMDI_P01 As SUControls.SUStatusBarPanel
    Public stbMDI_P02 As SUControls.SUStatusBarPanel
    Public stbMDI_P03 As SUControls.SUStatusBarPanel
    Public stbMDI_P04 As SUControls.SUStatusBarPanel
    Public stbMDI_P05 As SUControls.SUStatusBarPanel
    Public stbMDI_P06 As SUControls.SUStatusBarPanel
    Public stbMDI_P07 As SUControls.SUStatusBarPanel
    Public stbMDI_P08 As SUControls.SUStatusBarPanel

End Class
