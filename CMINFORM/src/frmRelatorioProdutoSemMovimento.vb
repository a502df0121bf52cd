' Collects the filters for a report on products without movement and hands every handled control
' event to a controller object that does the actual work. The form keeps no logic of its own. Each
' handler reads the Controlador property, which builds the controller on first use and then calls
' the controller method of the matching name. The controller gets the form itself and references
' to its input controls: warehouse code, product type checkboxes, date range, class code,
' management unit, classification label, information options, button bar, zero-balance and blocked
' checkboxes. The controller is built from the control fields as they are at that moment, so the
' first event must come after the controls are created.
Partial Friend Class frmRelatorioProdutoSemMovimento
    Implements SULibrary.ISUFormControlado(Of clrRelatorioProdutoSemMovimento)

    ''' <summary>
    ''' Cached controller; Nothing until the first read of Controlador, then reused for the form's
    ''' lifetime, so every event shares one controller and its state.
    ''' </summary>
    Private glfControlador As clrRelatorioProdutoSemMovimento

    Public ReadOnly Property Controlador As clrRelatorioProdutoSemMovimento Implements SULibrary.ISUFormControlado(Of clrRelatorioProdutoSemMovimento).Controlador
        Get
            ' Lazy creation means the first event raised by any control builds the controller, and
            ' no handler needs to create it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelatorioProdutoSemMovimento Implements SULibrary.ISUFormControlado(Of clrRelatorioProdutoSemMovimento).CriaAssociaControlador
        ' The With initializer copies the form's control references into the controller after
        ' construction, so both work on the same control objects. A control the controller needs
        ' must be added here or the matching controller member stays unset.
        Return New clrRelatorioProdutoSemMovimento(Me) With {.mskcdAlmoxarifado = mskcdAlmoxarifado, .chkTipoProduto0 = chkTipoProduto0,
                .chkTipoProduto1 = chkTipoProduto1, .chkTipoProduto2 = chkTipoProduto2, .mskdtInicio = mskdtInicio,
                .mskdtFim = mskdtFim, .mskcdClasseReduzido = mskcdClasseReduzido, .mskUnidadeGestora = mskUnidadeGestora,
                .lbldsClassificacao = lbldsClassificacao, .optInformacoesAlmoxarifado = optInformacoesAlmoxarifado, .optInformacoesGerais = optInformacoesGerais,
                .sbbButtonBar = sbbButtonBar, .chkIncluirSaldoZero = chkIncluirSaldoZero, .chkBloqueado = chkBloqueado}
    End Function

    ''' <summary>
    ''' These handlers pass no sender or event arguments, so the controller reads the control state
    ''' through the references it was given.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Enter() Handles mskUnidadeGestora.Enter
        Controlador.mskUnidadeGestora_Enter()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub optInformacoesAlmoxarifado_Click() Handles optInformacoesAlmoxarifado.Click
        Controlador.optInformacoesAlmoxarifado_Click()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Command3D1_Click()
        Controlador.Command3D1_Click()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskdtFim_Enter() Handles mskdtFim.Enter
        Controlador.mskdtFim_Enter()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Enter() Handles mskdtInicio.Enter
        Controlador.MskDtInicio_Enter()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub

    ''' <summary>
    ''' All three product type checkboxes call the same controller method without saying which box
    ''' was clicked, so that method has to check all three boxes itself.
    ''' </summary>
    Private Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        Controlador.chkTipoProdutoClick()
    End Sub

    Private Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        Controlador.chkTipoProdutoClick()
    End Sub

    Private Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        Controlador.chkTipoProdutoClick()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
