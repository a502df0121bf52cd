' Binds a report filter form to a controller that holds the screen's logic. The controller is
' created on first use and is handed references to the form's date, code and material fields, its
' option buttons, product-type checkboxes, description labels and button bar. Each event handler
' in the form takes no arguments and only calls the controller method of the same name. All state
' and validation live in the controller, reached through the single stored instance.
Partial Class frmRelatorioDemandaReprimida
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelatorioDemandaReprimida)

    Public ReadOnly Property Controlador As clrRelatorioDemandaReprimida Implements SULibrary.ISUFormControlado(Of clrRelatorioDemandaReprimida).Controlador
        Get

            ' Every handler goes through this property, so the controller is created once and then
            ' reused. The With block reads the control fields at creation time, so they must
            ' already be assigned by then, or the controller keeps Nothing for them.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Holds Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrRelatorioDemandaReprimida

    ''' <summary>
    ''' Calling this directly returns a fresh controller that is not stored in glfControlador, so it
    ''' differs from the instance the event handlers use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioDemandaReprimida Implements SULibrary.ISUFormControlado(Of clrRelatorioDemandaReprimida).CriaAssociaControlador
        Return New clrRelatorioDemandaReprimida(Me) With
            {
                .mskdtInicial = mskdtInicial,
                .mskdtFinal = mskdtFinal,
                .mskcdLocalReduzido = mskcdLocalReduzido,
                .mskcdClasseReduzido = mskcdClasseReduzido,
                .mskcdMaterial = mskcdMaterial,
                .optMaterialNumerico = optMaterialNumerico,
                .optMaterialAlfabetico = optMaterialAlfabetico,
                .optAgrupaMaterial = optAgrupaMaterial,
                .optAgrupaRequisitante = optAgrupaRequisitante,
                .optSintetico = optSintetico,
                .optAnalitico = optAnalitico,
                .chkTipoProduto0 = chkTipoProduto0,
                .chkTipoProduto1 = chkTipoProduto1,
                .chkTipoProduto2 = chkTipoProduto2,
                .sbbButtonBar = sbbButtonBar,
                .optTipoRelatorio1 = optTipoRelatorio1,
                .optTipoRelatorio2 = optTipoRelatorio2,
                .optTipoValores0 = optTipoValores0,
                .optTipoValores1 = optTipoValores1,
                .optTipoRelatorio0 = optTipoRelatorio0,
                .lbldsClassificacao = lbldsClassificacao,
                .lbldsLocal = lbldsLocal,
                .lbldaMaterial = lbldaMaterial
        }
    End Function

    ''' <summary>
    ''' The lookup-button handlers pass no event data, so the controller works only from the control
    ''' references it was given.
    ''' </summary>
    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub
    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub
    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub
    ''' <summary>
    ''' Print and clear commands from the button bar go straight to the controller.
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
    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub
    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
    End Sub
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub
    ''' <summary>
    ''' Both date fields forward their Leave event separately, so each one is handled as the user
    ''' exits it.
    ''' </summary>
    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub
    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub
    ''' <summary>
    ''' Each report-type option forwards its own Click event instead of sharing one handler.
    ''' </summary>
    Private Sub optTipoRelatorio0_Click() Handles optTipoRelatorio0.Click
        Controlador.optTipoRelatorio0_Click()
    End Sub
    Private Sub optTipoRelatorio1_Click() Handles optTipoRelatorio1.Click
        Controlador.optTipoRelatorio1_Click()
    End Sub
    Private Sub optTipoRelatorio2_Click() Handles optTipoRelatorio2.Click
        Controlador.optTipoRelatorio2_Click()
    End Sub
End Class
