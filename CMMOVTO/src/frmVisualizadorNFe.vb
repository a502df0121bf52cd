Imports CM.Comum

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmVisualizadorNFe
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrVisualizadorNFe)

    ''' <summary>
    ''' Controlador do formulário
    ''' </summary>
    Private glfControlador As clrVisualizadorNFe

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The grid layout and column fields are plain Public fields, not WithEvents. Their events
    ''' cannot be bound with Handles, and code outside the form can reach them directly.
    ''' </summary>
    Public trgItens_L01 As SUControls.SUGridLayout
    Public trgItens_L01C01 As SUControls.SUGridColumn
    Public trgItens_L01C02 As SUControls.SUGridColumn
    Public trgItens_L01C03 As SUControls.SUGridColumn
    Public trgItens_L01C04 As SUControls.SUGridColumn
    Public trgItens_L01C05 As SUControls.SUGridColumn
    Public trgOcorrencias_L01 As SUControls.SUGridLayout
    Public trgOcorrencias_L01C01 As SUControls.SUGridColumn
    Public trgCriticas_L01 As SUControls.SUGridLayout
    Public trgCriticas_L01C01 As SUControls.SUGridColumn

    ''' <summary>
    ''' Form side of ISUFormControlado. The form keeps no query state of its own. Every value a
    ''' caller sets is stored on this controller, so the form and the controller never hold two
    ''' copies that could disagree.
    ''' </summary>
    Public ReadOnly Property Controlador As clrVisualizadorNFe Implements SULibrary.ISUFormControlado(Of clrVisualizadorNFe).Controlador
        Get
            ' The controller is built on first access and then reused for the life of the form.
            ' Every setter below reads this property, so the first assignment a caller makes is
            ' what creates the controller, even before the form is shown.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            ' After the first call this returns the same instance each time, because nothing in
            ' this file clears the field.
            Return glfControlador
        End Get
    End Property

    ''' <summary>Seta o tipo de Visualização</summary>
    Public WriteOnly Property TipoVisualizacaoNFe As enuTipoVisualizacaoNFe
        Set(value As enuTipoVisualizacaoNFe)
            ' This is a write-only pass-through. The form has no getter, so the current choice can
            ' be read back only through Controlador.
            Me.Controlador.TipoVisualizacaoNFe = value
        End Set
    End Property

    ''' <summary>Seta o NrNFe
    ''' a ser consultado</summary>
    Public WriteOnly Property NrNFe() As String
        Set(ByVal sNrNFe As String)
            ' Goods invoices are selected by this number together with TpNFe and the three
            ' NmTabelaNFe* table names. Each value is forwarded on its own, so nothing here checks
            ' that all of them were set or that they belong together.
            Me.Controlador.NrNFe = sNrNFe
        End Set
    End Property

    ''' <summary>Seta o tipo da nota fiscal e o que 
    ''' será consultado</summary>
    Public WriteOnly Property TpNFe() As enumTipoNFe
        Set(ByVal value As enumTipoNFe)
            Me.Controlador.TpNFe = value
        End Set
    End Property

    ''' <summary>Seta o NmTabelaNFe
    ''' a ser consultado</summary>
    Public WriteOnly Property NmTabelaNFe() As String
        Set(ByVal sNmTabelaNFe As String)
            ' The table name is handed on unchanged. An empty or wrong name is not caught at this
            ' point.
            Me.Controlador.NmTabelaNFe = sNmTabelaNFe
        End Set
    End Property

    ''' <summary>Seta o NmTabelaNFeItens
    ''' a ser consultado</summary>
    Public WriteOnly Property NmTabelaNFeItens() As String
        Set(ByVal sNmTabelaNFeItens As String)
            Me.Controlador.NmTabelaNFeItens = sNmTabelaNFeItens
        End Set
    End Property

    ''' <summary>Seta o NmTabelaNFeCriticas
    ''' a ser consultado</summary>
    Public WriteOnly Property NmTabelaNFeCriticas() As String
        Set(ByVal sNmTabelaNFeCriticas As String)
            Me.Controlador.NmTabelaNFeCriticas = sNmTabelaNFeCriticas
        End Set
    End Property

    ''' <summary>Seta o NrNFSe
    ''' a ser consultado</summary>
    Public WriteOnly Property NrNFSe() As String
        Set(ByVal sNrNFSe As String)
            ' Service invoices use their own set of selectors: this number, NrCpfCnpjPrestador,
            ' TpNFSe and the two NmTabelaNFSe* names. Setting the goods-invoice properties does
            ' not fill these in.
            Me.Controlador.NrNFSe = sNrNFSe
        End Set
    End Property

    ''' <summary>Seta o NrCpfCnpjPrestador
    ''' a ser consultado</summary>
    Public WriteOnly Property NrCpfCnpjPrestador() As String
        Set(ByVal sNrCpfCnpjPrestador As String)
            ' The string is passed on exactly as given. Any formatting or removal of punctuation
            ' in the document number is left to the caller or the controller.
            Me.Controlador.NrCpfCnpjPrestador = sNrCpfCnpjPrestador
        End Set
    End Property

    ''' <summary>Seta o tipo da nota fiscal de serviço 
    ''' e o que será consultado</summary>
    Public WriteOnly Property TpNFSe() As enumTipoNFSe
        Set(ByVal value As enumTipoNFSe)
            Me.Controlador.TpNFSe = value
        End Set
    End Property

    ''' <summary>Seta o NmTabelaNFSe
    ''' a ser consultado</summary>
    Public WriteOnly Property NmTabelaNFSe() As String
        Set(ByVal sNmTabelaNFSe As String)
            Me.Controlador.NmTabelaNFSe = sNmTabelaNFSe
        End Set
    End Property

    ''' <summary>Seta o NmTabelaNFSeCriticas
    ''' a ser consultado</summary>
    Public WriteOnly Property NmTabelaNFSeCriticas() As String
        Set(ByVal sNmTabelaNFSeCriticas As String)
            Me.Controlador.NmTabelaNFSeCriticas = sNmTabelaNFSeCriticas
        End Set
    End Property

End Class
