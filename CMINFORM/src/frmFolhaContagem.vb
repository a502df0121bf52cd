''' <summary>
''' Windows form that does no work of its own and hands each of its events to a clrFolhaContagem
''' controller. The controller is built on first access to Controlador, receiving this form and
''' references to its input fields, option buttons, check boxes, description labels and button bar.
''' Every handler below then calls the controller method of matching name, so all behaviour lives in
''' the controller and its state lasts for the form's lifetime.
''' </summary>
Friend Class frmFolhaContagem
Inherits SUControls.SUForm
Implements SULibrary.ISUFormControlado(Of clrFolhaContagem)

  ''' <summary>
  ''' Stays Nothing until Controlador is first read, then holds the single cached controller.
  ''' </summary>
  Private glfControlador As clrFolhaContagem
#Region " Controlador "

    Public ReadOnly Property Controlador() As clrFolhaContagem _
      Implements SULibrary.ISUFormControlado(Of clrFolhaContagem).Controlador
        Get
            ' Lazy creation means whichever event fires first builds the controller, and later
            ' events reuse it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrFolhaContagem Implements SULibrary.ISUFormControlado(Of clrFolhaContagem).CriaAssociaControlador

      ' Hands over the control objects themselves, so the controller reads and changes the live
      ' form. Calling this method directly creates a fresh, uncached controller rather than
      ' replacing the one in glfControlador.
      Return New clrFolhaContagem(Me) _
              With {.mskcdAlmoxarifado = Me.mskcdAlmoxarifado, _
                    .mskUnidadeGestora = Me.mskUnidadeGestora, _
                    .mskcdClasseReduzido = Me.mskcdClasseReduzido, _
                    .mskcdLocalFisico = Me.mskcdLocalFisico, _
                    .mskcdMaterial = Me.mskcdMaterial, _
                    .sbbButtonBar = Me.sbbButtonBar, _
                    .chkBloqueado = Me.chkBloqueado, _
                    .optAlmoxarifadoNumerico = Me.optAlmoxarifadoNumerico, _
                    .optAlmoxarifadoAlfabetico = Me.optAlmoxarifadoAlfabetico, _
                    .optMaterialNumerico = Me.optMaterialNumerico, _
                    .optMaterialAlfabetico = Me.optMaterialAlfabetico, _
                    .chkValor = Me.chkValor, _
                    .chkDsCompleta = Me.chkDsCompleta, _
                    .lbldsAlmoxarifado = Me.lbldsAlmoxarifado, _
                    .lbldsClassificacao = Me.lbldsClassificacao, _
                    .lbldaMaterial = Me.lbldaMaterial}


    End Function

#End Region


  ''' <summary>
  ''' Lookup button on the warehouse field; the controller decides what the click does.
  ''' </summary>
  Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
    Me.Controlador.mskcdAlmoxarifado_ButtonClick()
  End Sub

  Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
    Me.Controlador.mskcdClasseReduzido_ButtonClick()
  End Sub

  Private Sub mskCdLocalFisico_ClickButton() Handles mskcdLocalFisico.ButtonClick
    Me.Controlador.mskCdLocalFisico_ButtonClick()
  End Sub

  ''' <summary>
  ''' Leave runs when focus exits the field, letting the controller react to the typed code.
  ''' </summary>
  Private Sub mskcdLocalFisico_Leave() Handles mskcdLocalFisico.Leave
    Me.Controlador.mskcdLocalFisico_Leave()
  End Sub

  Private Sub mskcdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
    Me.Controlador.mskcdMaterial_ButtonClick()
  End Sub

  Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
    Me.Controlador.mskUnidadeGestora_ButtonClick()
  End Sub

  Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
    Me.Controlador.mskUnidadeGestora_Leave()
  End Sub

  ''' <summary>
  ''' Print and clear actions come from the button bar's custom events.
  ''' </summary>
  Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
    Me.Controlador.sbbButtonBar_Imprime()
  End Sub

  Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
    Me.Controlador.sbbButtonBar_Limpa()
  End Sub

  Private Sub Form_Load() Handles MyBase.Load
    Me.Controlador.Form_Load()
  End Sub

  ''' <summary>
  ''' Paint fires on every repaint, so the controller's Form_Paint can run many times.
  ''' </summary>
  Private Sub Form_Paint() Handles MyBase.Paint
    Me.Controlador.Form_Paint()
  End Sub

  Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
    Me.Controlador.mskcdAlmoxarifado_Leave()
  End Sub




  Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
    Me.Controlador.mskcdClasseReduzido_Leave()
  End Sub

  Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave
    Me.Controlador.mskcdMaterial_Leave()
  End Sub

End Class
