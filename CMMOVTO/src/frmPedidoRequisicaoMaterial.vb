' Routes every event of this material-request form to a clrPedidoRequisicaoMaterial controller,
' created lazily on the first read of Controlador. The controller is given the form plus its
' button bar, the material-quantity label and the material grid. Grava, Limpa, Load, Paint and the
' grid's Enter and FetchToolTip events are each forwarded to the controller method with the
' matching name.
Partial Public Class frmPedidoRequisicaoMaterial
    Implements SULibrary.ISUFormControlado(Of clrPedidoRequisicaoMaterial)

#Region "Controlador"
    Private glfControlador As clrPedidoRequisicaoMaterial
    Public ReadOnly Property Controlador() As clrPedidoRequisicaoMaterial Implements SULibrary.ISUFormControlado(Of clrPedidoRequisicaoMaterial).Controlador
        Get
            ' The controller is created once here, so any control state it keeps lasts across
            ' events.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrPedidoRequisicaoMaterial Implements SULibrary.ISUFormControlado(Of clrPedidoRequisicaoMaterial).CriaAssociaControlador
        Dim lclControlador As New clrPedidoRequisicaoMaterial(Me)
        With lclControlador
            .sbbButtonBar = Me.sbbButtonBar
            .lblMaterialQuantidade = Me.lblMaterialQuantidade
            .trgMaterialPedidoRequisicao = Me.trgMaterialPedidoRequisicao
        End With
        Return lclControlador
    End Function
#End Region

#Region "Eventos"

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub frmPedidoRequisicaoMaterial_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' Paint can fire on every repaint, so Form_Paint runs many times during the form's lifetime.
    ''' </summary>
    Private Sub frmPedidoRequisicaoMaterial_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Value is passed ByRef, so whatever the controller assigns becomes the grid's tooltip text
    ''' for that cell.
    ''' </summary>
    Private Sub trgMaterialPedidoRequisicao_FetchToolTip(ByVal Row As System.Int32, ByVal Col As System.Int16, ByVal ColumnText As System.String, ByRef Value As System.String) Handles trgMaterialPedidoRequisicao.FetchToolTip
        Controlador.trgMaterialPedidoRequisicao_FetchToolTip(Row, Col, ColumnText, Value)
    End Sub


    Private Sub trgMaterialPedidoRequisicao_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles trgMaterialPedidoRequisicao.Enter
        Controlador.trgMaterialPedidoRequisicao_Enter()
    End Sub

#End Region


End Class
