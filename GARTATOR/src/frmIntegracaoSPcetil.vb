''' <summary>
''' Hosts a settings screen whose event handlers only forward to a controller object, which holds
''' the logic and state. The controller is created on first use and given this form plus its
''' checkbox, path box, frame and button bar, so it can work on those controls directly. After a
''' save, the form reads a controller flag to decide whether the button bar shows its closing
''' message.
''' </summary>
Friend Class frmIntegracaoSPcetil
    Implements SULibrary.ISUFormControlado(Of clrIntegracaoSPcetil)

#Region "Propriedades"
    Private glfControlador As clrIntegracaoSPcetil

    Public ReadOnly Property Controlador As clrIntegracaoSPcetil Implements SULibrary.ISUFormControlado(Of clrIntegracaoSPcetil).Controlador
        Get
            ' Created once and cached, so every handler shares one controller.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrIntegracaoSPcetil Implements SULibrary.ISUFormControlado(Of clrIntegracaoSPcetil).CriaAssociaControlador
        Return New clrIntegracaoSPcetil(Me) With {
            .chkUtilizaIntegracao = chkUtilizaIntegracao,
            .txtdsCaminho = txtdsCaminho,
            .fraUtilizaIntegracao = fraUtilizaIntegracao,
            .sbbButtonBar = sbbButtonBar
        }
    End Function
#End Region

#Region " Métodos Code by Wizard"
    Private Sub chkUtilizaIntegracao_Click() Handles chkUtilizaIntegracao.Click
        Controlador.chkUtilizaIntegracao_Click()
    End Sub

    Private Sub txtdsCaminho_ButtonClick() Handles txtdsCaminho.ButtonClick
        Controlador.txtdsCaminho_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
        ' Read after the save call so it reflects what saving left in the flag.
        If Controlador.glfMsgIntegracao Then sbbButtonBar.ClosingMessage = False
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub
#End Region

    Private Sub txtdsCaminho_Leave() Handles txtdsCaminho.Leave
        Controlador.txtdsCaminho_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
