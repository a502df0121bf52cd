' A report form whose event handlers do no work of their own: each one passes the event to a
' controller object. The controller is created on first use through the Controlador property and
' then kept for the form's lifetime. It is built with references to the form's masked inputs,
' option buttons, check box, labels and button bar, so it reads and changes those controls
' directly. Every handler reads Controlador, so whichever event fires first creates the
' controller.
Partial Friend Class frmRelatorioEstoqueMaximo
    Implements SULibrary.ISUFormControlado(Of clrRelatorioEstoqueMaximo)

    ''' <summary>
    ''' Holds the cached controller. It stays Nothing until Controlador is first read, and this
    ''' class never resets it afterwards.
    ''' </summary>
    Private glfControlador As clrRelatorioEstoqueMaximo = Nothing

    ''' <summary>
    ''' Lazy accessor used by every handler below. The first read calls CriaAssociaControlador and
    ''' stores the result, and later reads return that same instance.
    ''' </summary>
    Public ReadOnly Property Controlador As clrRelatorioEstoqueMaximo Implements SULibrary.ISUFormControlado(Of clrRelatorioEstoqueMaximo).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a fresh controller. Calling it directly, instead of through Controlador,
    ''' yields a second instance that is not stored in glfControlador and that the handlers never
    ''' use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioEstoqueMaximo Implements SULibrary.ISUFormControlado(Of clrRelatorioEstoqueMaximo).CriaAssociaControlador
        ' The With initializer assigns the control references only after the constructor has
        ' returned. Code running inside the constructor, which receives only the form, therefore
        ' sees none of these members set yet.
        Return New clrRelatorioEstoqueMaximo(Me) With {.mskcdAlmoxarifado = mskcdAlmoxarifado, _
                                                                                                  .mskcdClasseReduzido = mskcdClasseReduzido, _
                                                                                                  .mskcdMaterial = mskcdMaterial, _
                                                                                                  .optAlmoxarifadoNumerico = optAlmoxarifadoNumerico, _
                                                                                                  .optAlmoxarifadoAlfabetico = optAlmoxarifadoAlfabetico, _
                                                                                                  .optMaterialAlfabetico = optMaterialAlfabetico, _
                                                                                                  .optMaterialNumerico = optMaterialNumerico, _
                                                                                                  .mskUnidadeGestora = mskUnidadeGestora, _
                                                                                                  .sbbButtonBar = sbbButtonBar, _
                                                                                                  .optPontoControle0 = optPontoControle0, _
                                                                                                  .optPontoControle1 = optPontoControle1, _
                                                                                                  .optPontoControle2 = optPontoControle2, _
                                                                                                  .optPontoControle3 = optPontoControle3, _
                                                                                                  .optPontoControle4 = optPontoControle4, _
                                                                                                  .chkBloqueado = chkBloqueado, _
                                                                                                  .lbldsAlmoxarifado = lbldsAlmoxarifado, _
                                                                                                  .lbldsClassificacao = lbldsClassificacao, _
                                                                                                  .lbldaMaterial = lbldaMaterial, _
                                                                                                 .optTipoPontoControle_000 = optTipoPontoControle_000, _
                                                                                                 .optTipoPontoControle_001 = optTipoPontoControle_001}
    End Function

    ''' <summary>
    ''' The lookup buttons on the three code fields and the managing-unit field each forward their
    ''' click unchanged.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    ''' <summary>
    ''' Leaving the managing-unit field passes focus loss to the controller, alongside the other
    ''' Leave handlers further down.
    ''' </summary>
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    ''' <summary>
    ''' The button bar's print and clear actions map one-to-one onto controller methods.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
 
    ''' <summary>
    ''' Load, Paint and Unload go through Controlador as well, so whichever of them runs first
    ''' creates the controller.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is passed ByRef all the way through, so any value the controller writes into it
    ''' reaches this method's caller.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    ''' <summary>
    ''' Focus loss on the almoxarifado, class and material code fields is forwarded here.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub


    Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub

    ''' <summary>
    ''' The two control-point type options each forward their own click event.
    ''' </summary>
    Private Sub optTipoPontoControle_001_Click() Handles optTipoPontoControle_001.Click
        Controlador.optTipoPontoControle_001_Click()
    End Sub


    Private Sub optTipoPontoControle_000_Click() Handles optTipoPontoControle_000.Click
        Controlador.optTipoPontoControle_000_Click()
    End Sub
End Class
