' Form that gathers filters and ordering choices for a material report and hands all its behaviour
' to a clrRelatorioMaterial controller. The controller is created on first use of Controlador and
' gets the form and its input controls. Each event handler forwards to the controller method of
' the same name. Form_Load also sets the frame positions and form height from the controller's
' load result.
Imports CM.Comum

Friend Class frmRelatorioMaterial
  Implements SULibrary.ISUFormControlado(Of clrRelatorioMaterial)

#Region "Construtor"
  ''' <summary>
  ''' The controller is created on first access and then cached in glfControlador, so every handler
  ''' shares one instance.
  ''' </summary>
  Public ReadOnly Property Controlador() As clrRelatorioMaterial Implements SULibrary.ISUFormControlado(Of clrRelatorioMaterial).Controlador
    Get
      If glfControlador Is Nothing Then
        glfControlador = CriaAssociaControlador()
      End If
      Return glfControlador
    End Get
  End Property
  Private glfControlador As clrRelatorioMaterial
  ''' <summary>
  ''' The controller gets the form itself and a reference to each listed control, and then reads and
  ''' drives those controls directly. A control that is not assigned here cannot be reached by the
  ''' controller.
  ''' </summary>
  Public Function CriaAssociaControlador() As clrRelatorioMaterial Implements SULibrary.ISUFormControlado(Of clrRelatorioMaterial).CriaAssociaControlador
    CriaAssociaControlador = New clrRelatorioMaterial(Me)
    With CriaAssociaControlador
      .mskcdAlmoxarifado = mskcdAlmoxarifado
      .mskUnidadeGestora = mskUnidadeGestora
      .mskcdClasseReduzido = mskcdClasseReduzido
      .mskcdProduto = mskcdProduto
      .sbbButtonBar = sbbButtonBar
      .chkEstocaveis = chkEstocaveis
      .chknaoEstocaveis = chknaoEstocaveis
      .chkBloqueados = chkBloqueados
      .chkNaoBloqueados = chkNaoBloqueados
      .cbotpMateriaTCE = cbotpMateriaTCE
      .chkClasse = chkClasse
      .optProdutoAlfabetico = optProdutoAlfabetico
      .optProdutoNumerico = optProdutoNumerico
      .chkDtUltMovimento = chkDtUltMovimento
      .chkDsMaterial = chkDsMaterial
      .chkdsLocalFisico = chkdsLocalFisico
      .chkLocal = chkLocal
      .lblTipoMaterialTCE = lblTipoMaterialTCE
      .Frame3D1 = Frame3D1
      .Frame3D2 = Frame3D2
      .fraIncluir = fraIncluir
    End With
  End Function

#End Region

#Region "Eventos"
  Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
    Call Controlador.mskcdAlmoxarifado_ButtonClick()
  End Sub
  Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
    Call Controlador.mskcdAlmoxarifado_Leave()
  End Sub
  Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
    Call Controlador.mskcdClasseReduzido_ButtonClick()
  End Sub
  Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
    Call Controlador.mskcdProduto_ButtonClick()
  End Sub
  Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
    Call Controlador.mskUnidadeGestora_ButtonClick()
  End Sub
  Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
    Call Controlador.mskUnidadeGestora_Leave()
  End Sub
  Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
    Call Controlador.sbbButtonBar_Imprime()
  End Sub
  Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
    Call Controlador.sbbButtonBar_Limpa()
  End Sub
  Private Sub Form_Load() Handles MyBase.Load
    HelpContextID = 401100000
    ' If the controller's load returns True, the three frames sit 360 units lower (2475 instead of
    ' 2115, 4050 instead of 3690). The form also grows by the same 360 (5290 instead of 4930),
    ' opening space above them. Otherwise the compact layout is used.
    If Controlador.Form_Load() Then
      Me.Frame3D1.Top = 2475
      Me.Frame3D2.Top = 4050
      Me.fraIncluir.Top = 2475
      Me.Height = 5290
    Else
      Me.Frame3D1.Top = 2115
      Me.Frame3D2.Top = 3690
      Me.fraIncluir.Top = 2115
      Me.Height = 4930
    End If
  End Sub
  Private Sub Form_Paint() Handles MyBase.Paint
    Call Controlador.Form_Paint()
  End Sub
  Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
    Call Controlador.mskcdClasseReduzido_Leave()
  End Sub
  Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
    Call Controlador.mskcdProduto_Leave()
  End Sub

#End Region

  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub InitializeComponents()
    Me.ObjectIsInitializing = True
    Call InitializeComponent()
    Me.ObjectIsInitializing = False
  End Sub

End Class
