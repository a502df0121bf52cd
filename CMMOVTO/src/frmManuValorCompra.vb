' Acts as a thin view that forwards each handled control event to a clrManuValorCompra controller
' and holds no logic of its own. The controller is built on the first read of Controlador,
' receives the form plus references to its controls, and is then reused. Each handler calls the
' controller method of the same name and passes grid arguments through unchanged, so behaviour
' changes belong in the controller.
Imports [AS].Comum
Imports CM.Comum
Imports SULibrary
Imports SUControls


Partial Class frmManuValorCompra
    Implements SULibrary.ISUFormControlado(Of clrManuValorCompra)

    ''' <summary>
    ''' Cached controller that stays Nothing until Controlador is first read; after that, every
    ''' handler uses this one instance.
    ''' </summary>
    Private glfControlador As clrManuValorCompra

    Public ReadOnly Property Controlador As clrManuValorCompra Implements SULibrary.ISUFormControlado(Of clrManuValorCompra).Controlador
        Get
            ' The first read creates and caches the controller, and later reads return the same
            ' object, so state kept in the controller persists across events.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrManuValorCompra Implements SULibrary.ISUFormControlado(Of clrManuValorCompra).CriaAssociaControlador
        ' The controller gets the form and then each control it works with, so a control not
        ' assigned here is out of its reach. These references are set only at creation, and
        ' replacing a control afterwards would not reach the controller.
        Dim lComponentes As New clrManuValorCompra(Me)
        lComponentes.cmdImporta = cmdImporta
        lComponentes.optDigManual = optDigManual
        lComponentes.mskCodigo = mskCodigo
        lComponentes.mskAte = mskAte
        lComponentes.mskClassificacao = mskClassificacao
        lComponentes.mskDescricao = mskDescricao
        lComponentes.trgMaterial = trgMaterial
        lComponentes.sbbButtonBar = sbbButtonBar
        lComponentes.optValorCompra = optValorCompra
        lComponentes.mskImportacao = mskImportacao
        lComponentes.tabManutencao = tabManutencao
        lComponentes.lblClassificacao = lblClassificacao
        Return lComponentes
    End Function

#Region "Eventos de menu"

    Private Sub cmdImporta_Click() Handles cmdImporta.Click
        Controlador.cmdImporta_Click()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub mskAte_ButtonClick() Handles mskAte.ButtonClick
        Controlador.mskAte_ButtonClick()
    End Sub

    Private Sub mskAte_Leave() Handles mskAte.Leave
        Controlador.mskAte_Leave()
    End Sub

    Private Sub mskClassificacao_ButtonClick() Handles mskClassificacao.ButtonClick
        Controlador.mskClassificacao_ButtonClick()
    End Sub

    Private Sub mskClassificacao_Leave() Handles mskClassificacao.Leave
        Controlador.mskClassificacao_Leave()
    End Sub

    Private Sub mskCodigo_ButtonClick() Handles mskCodigo.ButtonClick
        Controlador.mskCodigo_ButtonClick()
    End Sub

    Private Sub mskCodigo_Leave() Handles mskCodigo.Leave
        Controlador.mskCodigo_Leave()
    End Sub

    Private Sub mskImportacao_ButtonClick() Handles mskImportacao.ButtonClick
        Controlador.mskImportacao_ButtonClick()
    End Sub

    Private Sub optDigManual_Click() Handles optDigManual.Click
        Controlador.optDigManual_Click()
    End Sub

    Private Sub optValorCompra_Click() Handles optValorCompra.Click
        Controlador.optValorCompra_Click()
    End Sub

#End Region

#Region "Eventos de botões"

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

#End Region

#Region "Eventos de grid"

    ''' <summary>
    ''' The grid's row index goes to the controller unchanged.
    ''' </summary>
    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
        Controlador.trgMaterial_RowDelete(Row)
    End Sub

    ''' <summary>
    ''' Value is passed ByRef so that tooltip text set by the controller returns to the grid.
    ''' </summary>
    Private Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip
        Controlador.trgMaterial_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
