' Hosts the balance-inquiry screen's controls and passes every user event to a controller object
' that holds the screen's logic. The controller is created on first use of the Controlador
' property and is handed references to the form's combo box, text and masked inputs, grids,
' panels, labels, check boxes and option buttons, so it acts on the controls directly. Each
' handler here only forwards the event, keeping no state of its own beyond the cached controller.
' On load the controller runs its own setup before the form positions the inquiry panel and sets
' four panels' border style.
Partial Friend Class frmConsultaSaldoAlmoxarifado1
     Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoAlmoxarifado1)

	''' <summary>
	''' Cached controller; stays Nothing until the Controlador property is first read, then holds
	''' the single instance used for the form's lifetime.
	''' </summary>
	Private glfControlador As clrConsultaSaldoAlmoxarifado1
	Public ReadOnly Property Controlador() As clrConsultaSaldoAlmoxarifado1 Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoAlmoxarifado1).Controlador
		Get
			' Lazy creation means the first event or load call builds the controller, so every
			' later handler reuses the same instance and its state.
			If glfControlador Is Nothing Then
				glfControlador = CriaAssociaControlador()
			End If
			Return glfControlador
		End Get
	End Property
	
	Public Function CriaAssociaControlador() As clrConsultaSaldoAlmoxarifado1 Implements SULibrary.ISUFormControlado(Of clrConsultaSaldoAlmoxarifado1).CriaAssociaControlador
		' The controller receives the live control objects rather than copies of their values, so
		' it reads and changes the screen itself; a control added to the form must also be
		' assigned here for the controller to reach it.
		Return New clrConsultaSaldoAlmoxarifado1(Me) With {.chkinSaldoZero = chkinSaldoZero, .cboAlmoxarifado = cboAlmoxarifado, .txtcdClassificacao = txtcdClassificacao, .mskcdMaterial = mskcdMaterial, .trgSaldoMaterial = trgSaldoMaterial, .trgLocalFisico = trgLocalFisico, .trgDetalhesMaterial = trgDetalhesMaterial, .trgSaldoClasse = trgSaldoClasse, .sbbButtonBar = sbbButtonBar, .mskUnidadeGestora = mskUnidadeGestora, .picConsulta = picConsulta, .picMaterial = picMaterial, .picClassificacao = picClassificacao, .picLocalFisico = picLocalFisico, .picVencimento = picVencimento, .chkBloqueado = chkBloqueado, .lbldaMaterial = lbldaMaterial, .lbldsClassificacao = lbldsClassificacao, .lbldsMaterial = lbldsMaterial, .lbldsMaterialLocalFisico = lbldsMaterialLocalFisico, .optOrdem0 = optOrdem0, .optOrdem1 = optOrdem1}
	End Function
	
	Private Sub cboAlmoxarifado_Click() Handles cboAlmoxarifado.Click
		Controlador.cboAlmoxarifado_Click()
	End Sub
	
	Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
		Controlador.mskUnidadeGestora_ButtonClick()
	End Sub
	
	Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
		Controlador.mskUnidadeGestora_Leave()
	End Sub
	
	''' <summary>
	''' The previous-tab argument is not passed on; the controller is only told that the panel was
	''' clicked.
	''' </summary>
	Private Sub picConsulta_Click(ByRef PreviousTab As Short) Handles picConsulta.Click
		Controlador.picConsulta_Click()
	End Sub
	
	Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
		Controlador.sbbButtonBar_Consulta()
	End Sub
	
	Private Sub txtcdClassificacao_ButtonClick() Handles txtcdClassificacao.ButtonClick
		Controlador.txtcdClassificacao_ButtonClick()
	End Sub
	
	Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
		Controlador.mskCdMaterial_ButtonClick()
	End Sub
	
	Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
		Controlador.sbbButtonBar_Limpa()
	End Sub
	
	Private Sub Form_Load()
		' The controller's load logic runs before the layout settings below, so those settings are
		' applied after it finishes.
		Controlador.Form_Load()

        picConsulta.Left = 60

        picConsulta.Top = 2060

        picMaterial.BorderStyle = 0

        picClassificacao.BorderStyle = 0

        picVencimento.BorderStyle = 0

        picLocalFisico.BorderStyle = 0
    End Sub
	
	Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
		Controlador.mskCdMaterial_Leave()
	End Sub
	
	Private Sub trgSaldoClasse_CellChange() Handles trgSaldoClasse.CellChange
		Controlador.trgSaldoClasse_CellChange()
	End Sub
	
	Private Sub trgSaldoClasse_Enter() Handles trgSaldoClasse.Enter
		Controlador.trgSaldoClasse_Enter()
	End Sub
	
	Private Sub trgSaldoMaterial_CellChange() Handles trgSaldoMaterial.CellChange
		Controlador.trgSaldoMaterial_CellChange()
	End Sub
	
	Private Sub trgSaldoMaterial_DblClick() Handles trgSaldoMaterial.DblClick
		Controlador.trgSaldoMaterial_DblClick()
	End Sub
	
	Private Sub trgSaldoMaterial_Enter() Handles trgSaldoMaterial.Enter
		Controlador.trgSaldoMaterial_Enter()
	End Sub
	
	Private Sub txtcdClassificacao_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles txtcdClassificacao.KeyDown
		Controlador.txtcdClassificacao_KeyDown(KeyCode, Shift)
	End Sub
	
	Private Sub txtcdClassificacao_KeyPress(ByRef KeyAscii As Short) Handles txtcdClassificacao.KeyPress
		Controlador.txtcdClassificacao_KeyPress(KeyAscii)
	End Sub
	
	Private Sub txtcdClassificacao_Leave() Handles txtcdClassificacao.Leave
		Controlador.txtcdClassificacao_Leave()
	End Sub
	
	
	Private Sub frmConsultaSaldoAlmoxarifado1_Paint() Handles MyBase.Paint
		Controlador.frmConsultaSaldoAlmoxarifado1_Paint()
	End Sub

    ''' <summary>
    ''' Leaving either ordering option triggers the same routine as leaving the warehouse combo box.
    ''' </summary>
    Private Sub optOrdem0_Leave(sender As Object, e As EventArgs) Handles optOrdem0.Leave
        Controlador.cboAlmoxarifado_Leave()
    End Sub

    Private Sub optOrdem1_Leave(sender As Object, e As EventArgs) Handles optOrdem1.Leave
        Controlador.cboAlmoxarifado_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
