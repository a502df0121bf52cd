' Acts as a thin shell for a query screen. Each event handler forwards to the same-named method on
' a controller object, which holds the logic. The controller is built lazily on first access to
' Controlador and receives the form plus references to its warehouse, date, management unit,
' material tree, blocked and product-type controls and the button bar. InitializeComponents sets
' ObjectIsInitializing around the designer setup.
Partial Friend Class frmConsultaProdutoSemMovimento
    Implements SULibrary.ISUFormControlado(Of clrConsultaProdutoSemMovimento)

    'Controlador
    Private glfControlador As clrConsultaProdutoSemMovimento
    Public ReadOnly Property Controlador() As clrConsultaProdutoSemMovimento Implements SULibrary.ISUFormControlado(Of clrConsultaProdutoSemMovimento).Controlador
        Get
            ' Any handler, Form_Load included, may be the first caller, so this check keeps one
            ' controller instance for the form's lifetime and state held on it persists across
            ' events.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            'retorna o controlador
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Copies the current control references into the controller, so it should run only after
    ''' InitializeComponent has created them; calling it directly builds a second controller that is
    ''' not stored in glfControlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConsultaProdutoSemMovimento Implements SULibrary.ISUFormControlado(Of clrConsultaProdutoSemMovimento).CriaAssociaControlador
        'cria e associa o controlador
        Return New clrConsultaProdutoSemMovimento(Me) With {
                .mskcdAlmoxarifado = mskcdAlmoxarifado,
                .mskdtInicio = mskdtInicio,
                .mskdtFim = mskdtFim,
                .trgMaterial = trgMaterial,
                .mskUnidadeGestora = mskUnidadeGestora,
                .sbbButtonBar = sbbButtonBar,
                .chkBloqueado = chkBloqueado,
                .chkTipoProduto0 = chkTipoProduto0,
                .chkTipoProduto1 = chkTipoProduto1,
                .chkTipoProduto2 = chkTipoProduto2
        }
    End Function
    'fim controlador

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        'chama rotina LP
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        'chama rotina LP
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        'chama rotina Lp
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        'chama rotina LP
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        'chama rotina LP
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        'chama rotina LP
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        'chama rotina Lp
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskdtFim_Enter() Handles mskdtFim.Enter
        'chama rotina LP
        Controlador.mskdtFim_Enter()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        'chama rotina LP
        Controlador.MskDtInicio_Leave()
    End Sub
    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        'chama rotina LP
        Controlador.trgMaterial_DblClick()
    End Sub
    ''' <summary>
    ''' Paint fires on every repaint, so this controller method runs many times rather than once.
    ''' </summary>
    Private Sub Form_Paint() Handles MyBase.Paint
        'chama rotina LP
        Controlador.Form_Paint()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        'Required by the Windows Form Designer
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False

    End Sub

End Class
