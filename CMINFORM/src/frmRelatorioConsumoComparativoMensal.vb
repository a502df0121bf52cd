' Windows form for the monthly comparative consumption report that keeps no report logic of its
' own and hands each user event to a controller object. The controller is built on first use and
' given the form itself plus references to its masked input fields, the full-description checkbox
' and the button bar. After that, every ButtonClick, Leave, Imprime and Limpa handler calls the
' controller method of matching name, so the controller reads and changes these same controls.
Partial Friend Class frmRelatorioConsumoComparativoMensal
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of CM.clrRelatorioConsumoComparativoMensal)

    ''' <summary>
    ''' Cached controller for this form instance, Nothing until Controlador is first read and then
    ''' reused for the form's lifetime.
    ''' </summary>
    Private glfControlador As clrRelatorioConsumoComparativoMensal

    ''' <summary>
    ''' Each call returns a fresh controller that is not stored in glfControlador, so the controls
    ''' hold two separate controllers if this is called outside Controlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As CM.clrRelatorioConsumoComparativoMensal Implements SULibrary.ISUFormControlado(Of CM.clrRelatorioConsumoComparativoMensal).CriaAssociaControlador
        Return New clrRelatorioConsumoComparativoMensal(Me) With {.mskcdAlmoxarifado = mskcdAlmoxarifado, _
                                                     .mskcdLocalReduzido = mskcdLocalReduzido, _
                                                     .mskcdClasseReduzido = mskcdClasseReduzido, _
                                                     .mskcdMaterial = mskcdMaterial, _
                                                     .mskdtInicial = mskdtInicial, _
                                                     .mskdtFinal = mskdtFinal, _
                                                     .mskUnidadeGestora = mskUnidadeGestora, _
                                                     .sbbButtonBar = sbbButtonBar, _
                                                     .chkDescricaoCompleta = chkDescricaoCompleta}
    End Function
    ''' <summary>
    ''' Shadows hides any base-class member of the same name, so callers typed as the base form do
    ''' not reach this property.
    ''' </summary>
    Public Shadows ReadOnly Property Controlador() As CM.clrRelatorioConsumoComparativoMensal Implements SULibrary.ISUFormControlado(Of clrRelatorioConsumoComparativoMensal).Controlador
        Get
            ' Lazy creation means the first event handler that fires builds the controller, after
            ' the designer has created the controls it captures.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' These handlers pass no event arguments, so the controller works only from the control
    ''' references it was given.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdLocalReduzido_ClickButton() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    ''' <summary>
    ''' Print and clear requests from the button bar go to the controller in the same way.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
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

End Class
