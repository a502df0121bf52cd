Imports SULibrary
Imports SUControls
Partial Friend Class frmIntegracaoCP
    Inherits SUForm
    Implements ISUFormControlado(Of clrIntegracaoCP)

    ''' <summary>
    ''' Holds the controller, created lazily by the Controlador property; the handlers below reach
    ''' it only through that property.
    ''' </summary>
    Private glfControlador As clrIntegracaoCP
    Public ReadOnly Property Controlador As clrIntegracaoCP Implements ISUFormControlado(Of clrIntegracaoCP).Controlador
        Get
            ' The first access builds and binds the controller, so every later handler shares one
            ' instance and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrIntegracaoCP Implements ISUFormControlado(Of clrIntegracaoCP).CriaAssociaControlador
        ' Passes the form itself plus its button bar and grid, so the controller acts on these
        ' same controls.
        Return New clrIntegracaoCP(Me) With _
          {
            .sbbButtonBar = Me.sbbButtonBar,
            .trgIntegracao = Me.trgIntegracao
          }
    End Function

    ''' <summary>
    ''' Save and clear on the button bar are forwarded unchanged to the controller.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        ' The help context is set before the controller's load logic runs.
        Me.HelpContextID = C_HELPFORMCP_INTEGRACAO
        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' Grid double-clicks are likewise handled entirely by the controller.
    ''' </summary>
    Private Sub trgIntegracao_DblClick() Handles trgIntegracao.DblClick
        Controlador.trgIntegracao_DblClick()
    End Sub
End Class
