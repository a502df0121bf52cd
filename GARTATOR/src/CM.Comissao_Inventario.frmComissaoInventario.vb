' A form that does no work in its own event handlers: each handler forwards to the matching method
' of a clrComissaoInventario controller. That controller holds references to the form and to its
' button bar, grid and masked fields. It is built on the first read of Controlador, normally
' during Load, and the same instance then serves every later event.
Partial Public Class frmComissaoInventario
    Implements SULibrary.ISUFormControlado(Of clrComissaoInventario)

    ''' <summary>
    ''' Backing field for Controlador; stays Nothing until that property is first read.
    ''' </summary>
    Private glfControlador As clrComissaoInventario
    Public ReadOnly Property Controlador() As clrComissaoInventario Implements SULibrary.ISUFormControlado(Of clrComissaoInventario).Controlador
        Get
            ' Built once, on first read; later reads return the same instance, so any state the
            ' controller keeps lasts across events.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrComissaoInventario Implements SULibrary.ISUFormControlado(Of clrComissaoInventario).CriaAssociaControlador
        ' Each call builds a new controller and does not store it; only the Controlador getter
        ' caches one. The object initializer sets the control references after the constructor has
        ' run with Me.
        Return New clrComissaoInventario(Me) With {.sbbButtonBar = sbbButtonBar, .tgrIntegranteComissao = tgrIntegranteComissao, .mskNrPortaria = mskNrPortaria, .mskDtPublicacao = mskDtPublicacao, .mskdtInicio = mskdtInicio, .mskdtFinal = mskdtFinal, .mskNomeComissao = mskNomeComissao}
    End Function

    ''' <summary>
    ''' Load is usually the first event to read Controlador, so the controller is normally created
    ''' here.
    ''' </summary>
    Private Sub frmComissaoInventario_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub
    Private Sub mskNrPortaria_ButtonClick() Handles mskNrPortaria.ButtonClick
        Controlador.mskNrPortaria_ButtonClick()
    End Sub
    ''' <summary>
    ''' The sender and e parameters only match the Leave signature; the controller method takes no
    ''' arguments and reaches the field through its stored reference.
    ''' </summary>
    Private Sub mskNrPortaria_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskNrPortaria.Leave
        Controlador.mskNrPortaria_Leave()
    End Sub
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' The grid's row index is passed through unchanged.
    ''' </summary>
    Private Sub tgrIntegranteComissao_RowInsert(ByVal Row As Integer) Handles tgrIntegranteComissao.RowInsert
        Controlador.tgrIntegranteComissao_RowInsert(Row)
    End Sub
    Private Sub tgrIntegranteComissao_RowDelete(ByVal Row As Integer) Handles tgrIntegranteComissao.RowDelete
        Controlador.tgrIntegranteComissao_RowDelete(Row)
    End Sub
    Private Sub tgrIntegranteComissao_ButtonClick() Handles tgrIntegranteComissao.ButtonClick
        Controlador.tgrIntegranteComissao_ButtonClick()
    End Sub
    Private Sub mskDtPublicacao_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskDtPublicacao.Leave
        Controlador.mskDtPublicacao_Leave()
    End Sub
    Private Sub mskdtInicio_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskdtInicio.Leave
        Controlador.mskdtInicio_Leave()
    End Sub
    Private Sub mskdtFinal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub
End Class
