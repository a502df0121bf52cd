' Binds a report form to a controller object that holds its behaviour: each control event the form
' handles is forwarded unchanged to the matching method on the controller. The controller is
' created on first access to Controlador. It receives the form itself plus references to its
' classification and product inputs, option buttons, product-type check boxes, button bar and
' labels, so it can read and update them directly. Keyboard handlers pass their arguments by
' reference so the controller can change the keystroke.
Imports SULibrary
Imports SUControls

Partial Class frmRelatorioSaldoVirtual
    Implements ISUFormControlado(Of clrRelatorioSaldoVirtual)

#Region "TipoControle"
    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the instance reused by every
    ''' handler below.
    ''' </summary>
    Private glfControlador As clrRelatorioSaldoVirtual
#End Region

#Region "Controlador"
    Public ReadOnly Property Controlador As clrRelatorioSaldoVirtual _
    Implements ISUFormControlado(Of clrRelatorioSaldoVirtual).Controlador
        Get
            ' Lazy creation means whichever event fires first builds the controller, and later
            ' events share that same object and any state it keeps.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelatorioSaldoVirtual _
    Implements ISUFormControlado(Of clrRelatorioSaldoVirtual).CriaAssociaControlador
        ' Only the controls listed here are handed to the controller, so any new control it must
        ' touch has to be added to this initializer.
        Return New clrRelatorioSaldoVirtual(Me) With {.txtcdClassificacao = txtcdClassificacao, .mskcdProduto = mskcdProduto, .optMaterialNumerico = optMaterialNumerico, .optMaterialAlfabetico = optMaterialAlfabetico, .chkTipoProduto0 = chkTipoProduto0, .chkTipoProduto1 = chkTipoProduto1, .chkTipoProduto2 = chkTipoProduto2, .sbbButtonBar = sbbButtonBar, .lbldaProduto = lbldaProduto, .lbldsClassificacao = lbldsClassificacao}
    End Function

    Private Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        Controlador.chkTipoProduto0_Click()
    End Sub

    Private Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        Controlador.chkTipoProduto1_Click()
    End Sub

    Private Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        Controlador.chkTipoProduto2_Click()
    End Sub

    Private Sub txtcdClassificacao_ClickButton() Handles txtcdClassificacao.ButtonClick
        Controlador.txtcdClassificacao_ButtonClick()
    End Sub

    Private Sub mskcdProduto_ClickButton() Handles mskcdProduto.ButtonClick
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

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are passed ByRef, so a value the controller writes back takes effect in
    ''' the control's key handling.
    ''' </summary>
    Private Sub txtcdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtcdClassificacao.KeyDown
        Controlador.txtcdClassificacao_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtcdClassificacao_KeyPress(ByRef KeyAscii As Short) Handles txtcdClassificacao.KeyPress
        Controlador.txtcdClassificacao_KeyPress(KeyAscii)
    End Sub

    Private Sub txtcdClassificacao_Leave() Handles txtcdClassificacao.Leave
        Controlador.txtcdClassificacao_Leave()
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
