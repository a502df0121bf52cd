' Wires the supplier-material lookup form to a controller that does the actual work: each event
' handler here only forwards to the matching method on one shared controller instance. The
' controller is built lazily on first use and is given the form plus its supplier field, grid,
' button bar, checkboxes and name label. From then on it acts on those same control objects.
Partial Friend Class frmConsultaFornecedorMaterial
    Implements SULibrary.ISUFormControlado(Of clrConsultaFornecedorMaterial)
    ''' <summary>
    ''' Stays Nothing until the first read of Controlador, then holds the single controller that
    ''' every handler reuses.
    ''' </summary>
    Private glfControlador As clrConsultaFornecedorMaterial

#Region " Windows Form Designer generated code "

    Public ReadOnly Property Controlador() As clrConsultaFornecedorMaterial Implements SULibrary.ISUFormControlado(Of clrConsultaFornecedorMaterial).Controlador
        Get
            ' Creating the controller only on first access means control references are captured
            ' once. Later calls reach the same instance and its state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaFornecedorMaterial Implements SULibrary.ISUFormControlado(Of clrConsultaFornecedorMaterial).CriaAssociaControlador
        ' The initializer copies the current control fields. If it ran before the controls were
        ' created, the controller would hold Nothing for them.
        Return New clrConsultaFornecedorMaterial(Me) With {.mskcdFornecedor = mskcdFornecedor,
                                                           .trgFornecedorMaterial = trgFornecedorMaterial,
                                                           .sbbButtonBar = sbbButtonBar,
                                                           .chkBloqueado = chkBloqueado,
                                                           .lblnmFornecedor = lblnmFornecedor,
                                                           .chkTipoProduto0 = chkTipoProduto0,
                                                           .chkTipoProduto1 = chkTipoProduto1,
                                                           .chkTipoProduto2 = chkTipoProduto2}
    End Function

#End Region

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdFornecedor_ClickButton() Handles mskcdFornecedor.ButtonClick
        Controlador.mskcdFornecedor_ButtonClick()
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

    Private Sub trgFornecedorMaterial_DblClick() Handles trgFornecedorMaterial.DblClick
        Controlador.trgFornecedorMaterial_DblClick()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
