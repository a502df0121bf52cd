''' <summary>
''' A query screen that passes every user event it receives straight to a clrConsultaSaldoVirtual
''' controller and keeps no logic of its own. The controller is built lazily on the first read of
''' Controlador, receives this form and nine of its controls, and is then cached for later events.
''' Each handler reads Controlador, so whichever event fires first creates the controller. The
''' constructor runs the designer setup before any handler can fire, so the controls handed over
''' already exist.
''' </summary>
Friend Class frmConsultaSaldoVirtual
	Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoVirtual)

	''' <summary>
	''' Holds the cached controller; it stays Nothing until Controlador is first read.
	''' </summary>
	Private glfControlador As clrConsultaSaldoVirtual

	''' <summary>
	''' Controlador
	''' </summary>
    Public ReadOnly Property Controlador As clrConsultaSaldoVirtual Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoVirtual).Controlador
        Get
            ' Creates the controller only once, so every handler calls the same instance. A read
            ' before InitializeComponent has run would hand Nothing controls to the controller and
            ' cache them.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

	''' <summary>
	''' Cria instância do controlador, associando-o a este form
	''' </summary>
	Public Function CriaAssociaControlador() As clrConsultaSaldoVirtual Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoVirtual).CriaAssociaControlador
		' The object initializer copies the form's control references into the controller. A
		' control the controller must use has to be added to this list.
		Return New clrConsultaSaldoVirtual(Me) With {.txtcdClassificacao = txtcdClassificacao, .mskcdProduto = mskcdProduto, .sbbButtonBar = sbbButtonBar, .trgSaldoProduto = trgSaldoProduto, .lbldaProduto = lbldaProduto, .lbldsClassificacao = lbldsClassificacao, .chkTipoProduto0 = chkTipoProduto0, .chkTipoProduto1 = chkTipoProduto1, .chkTipoProduto2 = chkTipoProduto2}
	End Function

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub
    Private Sub txtcdClassificacao_ButtonClick() Handles txtcdClassificacao.ButtonClick
        Controlador.txtcdClassificacao_ButtonClick()
    End Sub
    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub
    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub
    Private Sub trgSaldoProduto_CellChange() Handles trgSaldoProduto.CellChange
        Controlador.trgSaldoProduto_CellChange()
    End Sub
    Private Sub trgSaldoProduto_DblClick() Handles trgSaldoProduto.DblClick
        Controlador.trgSaldoProduto_DblClick()
    End Sub
    Private Sub trgSaldoProduto_Enter() Handles trgSaldoProduto.Enter
        Controlador.trgSaldoProduto_Enter()
    End Sub

    ''' <summary>
    ''' The ByRef KeyCode and Shift arguments are passed on to the controller unchanged.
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

    Private Sub chkTipoProduto0_Click() Handles chkTipoProduto0.Click
        Controlador.chkTipoProduto0_Click()
    End Sub
    Private Sub chkTipoProduto1_Click() Handles chkTipoProduto1.Click
        Controlador.chkTipoProduto1_Click()
    End Sub
    Private Sub chkTipoProduto2_Click() Handles chkTipoProduto2.Click
        Controlador.chkTipoProduto2_Click()
    End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
        InitializeComponents()

	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub InitializeComponents()
		MyBase.ObjectIsInitializing = True
		InitializeComponent()
		MyBase.ObjectIsInitializing = False
	End Sub
End Class
