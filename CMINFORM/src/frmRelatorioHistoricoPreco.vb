' A report form that holds no logic of its own: each event handler shown passes the event to a
' clrRelatorioHistoricoPreco controller. The controller is created on first read of Controlador
' and receives the form plus references to its code and date masks, ordering options, product-type
' and blocked check boxes, and button bar, so it reads and changes those controls directly.
Imports SUControls
Imports VBLibrary.VBRUN


Friend Class frmRelatorioHistoricoPreco
    Inherits SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelatorioHistoricoPreco)


    ''' <summary>
    ''' Cached controller; it stays Nothing until Controlador is first read, so code should reach it
    ''' through that property.
    ''' </summary>
    Private glfControlador As clrRelatorioHistoricoPreco

    Public ReadOnly Property Controlador() As clrRelatorioHistoricoPreco _
                        Implements SULibrary.ISUFormControlado(Of clrRelatorioHistoricoPreco).Controlador
        Get
            ' Lazy creation means the controls are wired up once, and each later read returns the
            ' same controller instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property


    Public Function CriaAssociaControlador() As clrRelatorioHistoricoPreco _
                    Implements SULibrary.ISUFormControlado(Of clrRelatorioHistoricoPreco).CriaAssociaControlador
        Dim locControlador As clrRelatorioHistoricoPreco = New clrRelatorioHistoricoPreco(Me)
        ' The control references are set only after the constructor returns, so the constructor
        ' cannot use them; only later controller calls can.
        locControlador.mskcdMaterial = Me.mskcdMaterial
        locControlador.mskcdFornecedor = Me.mskcdFornecedor
        locControlador.mskdtInicial = Me.mskdtInicial
        locControlador.mskdtFinal = Me.mskdtFinal
        locControlador.optMaterialNumerico = Me.optMaterialNumerico
        locControlador.optMaterialAlfabetico = Me.optMaterialAlfabetico
        locControlador.optFornecedorAlfabetico = Me.optFornecedorAlfabetico
        locControlador.optFornecedorNumerico = Me.optFornecedorNumerico
        locControlador.chkTipoProduto1 = Me.chkTipoProduto1
        locControlador.chkTipoProduto0 = Me.chkTipoProduto0
        locControlador.chkTipoProduto2 = Me.chkTipoProduto2
        locControlador.sbbButtonBar = Me.sbbButtonBar
        locControlador.chkBloqueado = Me.chkBloqueado

        Return locControlador
    End Function

    Private Sub mskcdFornecedor_ButtonClick() Handles mskcdFornecedor.ButtonClick
        Controlador.mskcdFornecedor_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub


    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' These three methods have no Handles clause, so they run only when something calls them.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub


    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub


    ''' <summary>
    ''' Cancel is passed ByRef, so a value the controller writes to it is seen by this method's
    ''' caller.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub


    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
        Controlador.mskcdFornecedor_Leave()
    End Sub


    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub


    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub


    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
