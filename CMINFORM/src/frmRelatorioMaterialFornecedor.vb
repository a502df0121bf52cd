' The form forwards clicks, lookup-button clicks, focus-leave events and the button bar's print
' and clear actions to a clrRelatorioMaterialFornecedor controller, which holds the logic. The
' controller is created on first read of Controlador and receives references to the form's input
' controls. Every handler reaches it through that property, so all events share one controller
' instance, and the handlers keep no state of their own.
Imports SULibrary
Partial Friend Class frmRelatorioMaterialFornecedor
    Implements ISUFormControlado(Of clrRelatorioMaterialFornecedor)

#Region "PROPRIEDADES"

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the one controller reused by every
    ''' later event.
    ''' </summary>
    Private glfControlador As clrRelatorioMaterialFornecedor
    Public ReadOnly Property Controlador As clrRelatorioMaterialFornecedor Implements ISUFormControlado(Of clrRelatorioMaterialFornecedor).Controlador
        Get
            ' The controller is created lazily, so the controls must already exist by the first
            ' read, because CriaAssociaControlador copies references to them.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()

            Return glfControlador
        End Get
    End Property

#End Region

#Region "EVENTOS"

    Public Function CriaAssociaControlador() As clrRelatorioMaterialFornecedor Implements ISUFormControlado(Of clrRelatorioMaterialFornecedor).CriaAssociaControlador
        ' Passes the form and each control by reference, so the controller reads and changes the
        ' same controls the user sees; a control not listed here is not assigned by this
        ' initializer.
        Return New clrRelatorioMaterialFornecedor(Me) With {.chkTotal = chkTotal, .mskcdProduto = mskcdProduto, .mskdtInicial = mskdtInicial, .mskDtFinal = mskDtFinal, .mskcdFornecedorFinal = mskcdFornecedorFinal, .mskcdFornecedorInicial = mskcdFornecedorInicial, .sbbButtonBar = sbbButtonBar, .chkTipoProduto1 = chkTipoProduto1, .chkTipoProduto0 = chkTipoProduto0, .chkTipoProduto2 = chkTipoProduto2, .optFornecedorNumerico = optFornecedorNumerico, .optFornecedorAlfabetico = optFornecedorAlfabetico, .optMaterialNumerico = optMaterialNumerico, .optMaterialAlfabetico = optMaterialAlfabetico}
    End Function

    Private Sub chkTotal_Click() Handles chkTotal.Click
        Controlador.chkTotal_Click()
    End Sub

    Private Sub mskcdFornecedorFinal_ButtonClick() Handles mskcdFornecedorFinal.ButtonClick
        Controlador.mskcdFornecedorFinal_ButtonClick()
    End Sub

    Private Sub mskcdFornecedorInicial_ButtonClick() Handles mskcdFornecedorInicial.ButtonClick
        Controlador.mskcdFornecedorInicial_ButtonClick()
    End Sub

    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
#End Region

    ''' <summary>
    ''' Each Leave handler runs when focus moves off its field, letting the controller act on the
    ''' value just typed.
    ''' </summary>
    Private Sub mskcdFornecedorFinal_Leave() Handles mskcdFornecedorFinal.Leave
        Controlador.mskcdFornecedorFinal_Leave()
    End Sub

    Private Sub mskcdFornecedorInicial_Leave() Handles mskcdFornecedorInicial.Leave
        Controlador.mskcdFornecedorInicial_Leave()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub

    Private Sub mskdtFinal_Leave() Handles mskDtFinal.Leave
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
