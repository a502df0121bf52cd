' Connects a report-filter screen to its controller: every control event is passed straight to a
' clrRelatorioPedidoMaterial instance, which does all the work. The controller is created on first
' use and given the form plus references to its filter inputs, checkboxes, labels and button bar.
' From then on the same instance serves every event, so state kept in the controller carries
' across handlers for the life of the form.
Partial Friend Class frmRelatorioPedidoMaterial
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelatorioPedidoMaterial)

    ''' <summary>
    ''' Stays Nothing until the Controlador property is first read, then holds the single controller
    ''' for this form.
    ''' </summary>
    Private glfControlador As clrRelatorioPedidoMaterial

    Public Shadows ReadOnly Property Controlador() As clrRelatorioPedidoMaterial Implements SULibrary.ISUFormControlado(Of clrRelatorioPedidoMaterial).Controlador
        Get
            ' The first handler to run creates the controller, and every later call reuses it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelatorioPedidoMaterial Implements SULibrary.ISUFormControlado(Of clrRelatorioPedidoMaterial).CriaAssociaControlador
        ' Copies the current control references into the controller, so it must run after
        ' InitializeComponent has created them; otherwise the controller would receive Nothing for
        ' each control.
        Return New clrRelatorioPedidoMaterial(Me) With
        {
               .mskcdClasseReduzido = Me.mskcdClasseReduzido,
               .mskcdProduto = Me.mskcdProduto,
               .mskdtInicial = Me.mskdtInicial,
               .mskdtFinal = Me.mskdtFinal,
               .chkAtendida = Me.chkAtendida,
               .chkPendente = Me.chkPendente,
               .chkTipoProduto0 = Me.chkTipoProduto0,
               .chkTipoProduto1 = Me.chkTipoProduto1,
               .chkTipoProduto2 = Me.chkTipoProduto2,
               .sbbButtonBar = Me.sbbButtonBar,
               .lbldsClassificacao = Me.lbldsClassificacao,
               .lbldaProduto = Me.lbldaProduto
        }

    End Function

    ''' <summary>
    ''' Each handler below only forwards to the controller method of the same name; the behaviour
    ''' lives there.
    ''' </summary>
    Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
        Me.Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdProduto_ClickButton() Handles mskcdProduto.ButtonClick
        Me.Controlador.mskcdProduto_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Me.Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Me.Controlador.Form_Load()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Me.Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Me.Controlador.mskcdProduto_Leave()
    End Sub

    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Me.Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Me.Controlador.mskdtInicial_Leave()
    End Sub

    ''' <summary>
    ''' The three product-type checkboxes are forwarded separately, so the controller can tell which
    ''' one was clicked.
    ''' </summary>
    Private Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        Me.Controlador.chkTipoProduto0_Click()
    End Sub

    Private Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        Me.Controlador.chkTipoProduto1_Click()
    End Sub

    Private Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        Me.Controlador.chkTipoProduto2_Click()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
