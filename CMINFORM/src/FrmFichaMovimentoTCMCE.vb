' A form that passes each event from its lookup fields, date fields and button bar to a single
' controller object, which holds the behavior. The controller is created on first access to
' Controlador, which happens in Form_Load, and it receives references to the form's controls so it
' can read and update them directly. Each handler makes one call to the matching controller
' method.
Imports VBLibrary

Partial Friend Class FrmFichaMovimentoTCMCE
    Implements SULibrary.ISUFormControlado(Of clrFichaMovimentoTCMCE)
  ''' <summary>
  ''' Holds the controller after its first creation, so every handler works on the same instance and
  ''' its state.
  ''' </summary>
  Private glfControlador As clrFichaMovimentoTCMCE
  ReadOnly Property Controlador() As clrFichaMovimentoTCMCE Implements SULibrary.ISUFormControlado(Of clrFichaMovimentoTCMCE).Controlador
    Get
      ' Lazy creation: the first read of Controlador builds and stores the controller, and later
      ' reads return the stored one.
      If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
      Return glfControlador
    End Get
  End Property
  Public Function CriaAssociaControlador() As clrFichaMovimentoTCMCE Implements SULibrary.ISUFormControlado(Of clrFichaMovimentoTCMCE).CriaAssociaControlador
    ' The object initializer assigns these controls only after the constructor returns, so the
    ' constructor has only the form reference to work with.
    Return New clrFichaMovimentoTCMCE(Me) With {.mskCdAlmoxarifado = Me.mskCdAlmoxarifado,
                                                .lbldsAlmoxarifado = Me.lbldsAlmoxarifado,
                                                .mskCdMaterial = Me.mskCdMaterial,
                                                .lblDsMaterial = Me.lblDsMaterial,
                                                .mskDtInicial = Me.mskDtInicial,
                                                .mskClassificacao = Me.mskClassificacao,
                                                .lblDsClassificacao = Me.lblDsClassificacao,
                                                .mskDtFinal = Me.mskDtFinal,
                                                .sbbButtonBar = Me.sbbButtonBar}


  End Function
  Private Sub Form_Load() Handles MyBase.Load
    ' The icon is set before the controller's load logic runs.
    Me.Icon = mdiPrincipal.Icon
    Controlador.Form_Load()
  End Sub
  Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskCdAlmoxarifado.ButtonClick
    Controlador.mskCdAlmoxarifado_ButtonClick()
  End Sub
  Private Sub mskcdAlmoxarifado_Enter() Handles mskCdAlmoxarifado.Enter
    Controlador.mskCdAlmoxarifado_Enter()
  End Sub
  Private Sub mskcdAlmoxarifado_Leave() Handles mskCdAlmoxarifado.Leave
    Controlador.mskCdAlmoxarifado_Leave()
  End Sub
  Private Sub mskCdMaterial_ButtonClick() Handles mskCdMaterial.ButtonClick
    Controlador.mskCdMaterial_ButtonClick()
  End Sub
  Private Sub mskCdMaterial_Leave() Handles mskCdMaterial.Leave
    Controlador.mskCdMaterial_Leave()
  End Sub
  Private Sub mskClassificacao_ButtonClick() Handles mskClassificacao.ButtonClick
    Controlador.mskClassificacao_ButtonClick()
  End Sub
  Private Sub mskClassificacao_Leave() Handles mskClassificacao.Leave
    Controlador.mskClassificacao_Leave()
  End Sub
  Private Sub mskdtFinal_Leave() Handles mskDtFinal.Leave
    Controlador.mskDtFinal_Leave()
  End Sub
  Private Sub mskdtInicial_Leave() Handles mskDtInicial.Leave
    Controlador.mskDtInicial_Leave()
  End Sub
  Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
    Controlador.sbbButtonBar_Imprime()
  End Sub
  Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
    Controlador.sbbButtonBar_Limpa()
    ' The mouse pointer goes back to the default after clearing, whatever pointer the controller
    ' left in place.
    Me.MousePointer = VBRUN.MousePointerConstants.vbDefault
  End Sub

End Class
