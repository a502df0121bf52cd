' Runs a screen that hands every button-bar, lookup-button, field-leave and grid double-click
' event to a controller object, so the form itself holds no handling logic. The controller is
' created once, on first use, and receives direct references to the form's masked fields,
' checkboxes, grid and button bar.
Partial Class frmConsultaHistoricoPreco
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrConsultaHistoricoPreco)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the single controller for the
    ''' form's lifetime.
    ''' </summary>
    Private glfControlador As clrConsultaHistoricoPreco

    Public ReadOnly Property Controlador() As clrConsultaHistoricoPreco Implements SULibrary.ISUFormControlado(Of clrConsultaHistoricoPreco).Controlador
        Get
            ' Because the controller is created lazily, the first access must come after the
            ' controls exist, or it would capture Nothing for them.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaHistoricoPreco Implements SULibrary.ISUFormControlado(Of clrConsultaHistoricoPreco).CriaAssociaControlador
        ' The object initializer stores the control references at creation time, so a control
        ' replaced later on the form would not be seen by the controller.
        Return New clrConsultaHistoricoPreco(Me) With {.mskcdMaterial = mskcdMaterial, .mskcdFornecedor = mskcdFornecedor, .mskdtInicio = mskdtInicio, .mskdtFim = mskdtFim, _
                                               .trgMovimento = trgMovimento, .sbbButtonBar = sbbButtonBar, .chkBloqueado = chkBloqueado, _
                                               .chkTipoProduto0 = chkTipoProduto0, .chkTipoProduto1 = chkTipoProduto1, .chkTipoProduto2 = chkTipoProduto2}
    End Function

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        ' Each handler below only delegates to the controller method of the same name.
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdFornecedor_ClickButton() Handles mskcdFornecedor.ButtonClick
        Controlador.mskcdFornecedor_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
        Controlador.mskcdFornecedor_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub

    Private Sub trgMovimento_DblClick() Handles trgMovimento.DblClick
        Controlador.trgMovimento_DblClick()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

End Class
