' Every event handler here except Form_Resize passes straight to a controller object, which gets
' references to the form's inputs, grid, button bar and frame when it is first built. The
' Controlador property creates that controller on first access, so whichever event runs first
' creates it. Resizing stays in the form: it enforces a minimum size and fits the frame and grid,
' using the controller's GlbControle flag to block re-entry.
Option Explicit On
Friend Class frmConsultaMovimentoMaterial
#Region "Controles do Form"

  Private glfControlador As clrConsultaMovimentoMaterial
  Public ReadOnly Property Controlador As clrConsultaMovimentoMaterial Implements SULibrary.ISUFormControlado(Of clrConsultaMovimentoMaterial).Controlador
    Get
      ' Lazy creation means no handler needs Form_Load to have run first.
      If glfControlador Is Nothing Then Me.glfControlador = Me.CriaAssociaControlador()
      Return Me.glfControlador
    End Get
  End Property

  Public Function CriaAssociaControlador() As clrConsultaMovimentoMaterial Implements SULibrary.ISUFormControlado(Of clrConsultaMovimentoMaterial).CriaAssociaControlador
    ' The initializer assigns the controls only after the constructor returns, so the constructor
    ' itself cannot use them.
    Return New clrConsultaMovimentoMaterial(Me) With {.mskcdMaterial = Me.mskcdMaterial, .mskdtInicio = Me.mskdtInicio, .cboAlmoxarifado = Me.cboAlmoxarifado, .mskdtFim = Me.mskdtFim, .trgMovimento = Me.trgMovimento, .sbbButtonBar = Me.sbbButtonBar, .fraConsulta = Me.fraConsulta}
  End Function

#End Region
#Region "Eventos do Form"

  Private Sub cboAlmoxarifado_Click() Handles cboAlmoxarifado.Click
    Controlador.cboAlmoxarifado_Click()
  End Sub

  Private Sub Form_Unload(ByRef Cancel As Short)
    Controlador.Form_Unload(Cancel)
  End Sub

  Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
    Controlador.sbbButtonBar_Consulta()
  End Sub

  Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
    Controlador.mskcdMaterial_ButtonClick()
  End Sub

  Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
    Controlador.sbbButtonBar_Limpa()
  End Sub

  Private Sub Form_Load()
    Controlador.Form_Load()
  End Sub

  Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
    Controlador.mskcdMaterial_Leave()
  End Sub

  Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
    Controlador.mskdtFim_Leave()
  End Sub

  Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
    Controlador.mskdtInicio_Leave()
  End Sub

  Private Sub trgMovimento_DblClick() Handles trgMovimento.DblClick
    Controlador.trgMovimento_DblClick()
  End Sub

  Private Sub trgMovimento_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String) Handles trgMovimento.FetchToolTip
    Controlador.trgMovimento_FetchToolTip(Row, col, ColumnText, Value)
  End Sub

  Private Sub Form_Resize()

    Try

      'Verifica Tamanho Mínimo do Form
      If Me.WindowState = FormWindowState.Minimized Then Exit Sub
      ' Setting WindowState raises Resize again, so GlbControle stops this block from recursing
      ' while the state is toggled.
      If My.Forms.mdiPrincipal.Height < 5775 Or My.Forms.mdiPrincipal.Width < 11280 Then
        If Controlador.GlbControle = True Then Exit Sub
        Controlador.GlbControle = True
        Me.WindowState = FormWindowState.Normal
        Me.WindowState = FormWindowState.Maximized
        Me.WindowState = FormWindowState.Normal
      End If

      If Me.Width < 11280 Then Me.Width = 11280
      If Me.Height < 5775 Then Me.Height = 5775

      ' Example: with height 6000 and width 12000, the frame becomes 3615 by 11780 and the grid
      ' 3395 by 11630.
      fraConsulta.Height = If(Me.Height - 2385 > 0, Me.Height - 2385, Me.Height)
      fraConsulta.Width = If(Me.Width - 220 > 0, Me.Width - 220, Me.Width)
      trgMovimento.Height = fraConsulta.Height - 220
      trgMovimento.Width = fraConsulta.Width - 150

      ' Clearing the flag lets the next undersized-parent resize toggle the window state again.
      Controlador.GlbControle = False

    Catch exc As Exception

      ' Errors are shown to the user rather than passed on to the caller.
      supSMsgBox(supRetornaErroTraduzido(Err, True), MsgBoxStyle.Critical)

    End Try

  End Sub

#End Region
End Class
