' A query form that holds no logic of its own: each event handler forwards to a single
' clrConsultaMovimentoRequisitante controller. The controller is created on first use of
' Controlador and is given the form plus references to its input, grid and button-bar controls.
' Every later event reaches that same instance, so state kept by the controller persists across
' events.
Imports SULibrary

Partial Friend Class frmConsultaMovimentoRequisitante
    Inherits SUControls.SUForm
    Implements ISUFormControlado(Of clrConsultaMovimentoRequisitante)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then holds the one controller all handlers
    ''' share.
    ''' </summary>
    Private glfControlador As clrConsultaMovimentoRequisitante
    Public ReadOnly Property Controlador() As clrConsultaMovimentoRequisitante Implements ISUFormControlado(Of clrConsultaMovimentoRequisitante).Controlador
        Get
            ' Lazy creation means the control references are copied at first access, so the form's
            ' controls must already be built by then, or Nothing is handed over.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrConsultaMovimentoRequisitante Implements ISUFormControlado(Of clrConsultaMovimentoRequisitante).CriaAssociaControlador
        ' The With initializer assigns these members after the constructor returns, so the
        ' constructor itself cannot rely on them being set.
        Return New clrConsultaMovimentoRequisitante(Me) With { _
                .mskcdLocalReduzido = mskcdLocalReduzido, _
                .mskcdMaterial = mskcdMaterial, _
                .mskdtInicio = mskdtInicio, _
                .cboAlmoxarifado = cboAlmoxarifado, _
                .mskdtFim = mskdtFim, _
                .trgMovimento = trgMovimento, _
                .sbbButtonBar = sbbButtonBar, _
                .lbldsLocal = lbldsLocal, _
                .lbldaMaterial = lbldaMaterial}

    End Function

    Private Sub cboAlmoxarifado_Click() Handles cboAlmoxarifado.Click
        Controlador.cboAlmoxarifado_Click()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta

        Controlador.sbbButtonBar_Consulta()

    End Sub

    Private Sub mskcdLocalReduzido_ClickButton() Handles mskcdLocalReduzido.ButtonClick

        Controlador.mskcdLocalReduzido_ButtonClick()

    End Sub

    Private Sub mskCdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick

        Controlador.mskCdMaterial_ButtonClick()

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Controlador.sbbButtonBar_Limpa()

    End Sub

    Private Sub Form_Load()

        Controlador.Form_Load()

    End Sub

    ''' <summary>
    ''' KeyCode and Shift are passed on by reference exactly as received.
    ''' </summary>
    Private Sub mskcdLocalReduzido_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskcdLocalReduzido.KeyDown

        Controlador.mskcdLocalReduzido_KeyDown(KeyCode, Shift)

    End Sub

    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave

        Controlador.mskcdLocalReduzido_Leave()

    End Sub

    Private Sub mskcdMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskcdMaterial.KeyDown

        Controlador.mskcdMaterial_KeyDown(KeyCode, Shift)

    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave

        Controlador.mskCdMaterial_Leave()

    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave

        Controlador.mskdtFim_Leave()

    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave

        Controlador.MskDtInicio_Leave()

    End Sub

    Private Sub trgMovimento_DblClick() Handles trgMovimento.DblClick

        Controlador.trgMovimento_DblClick()

    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

End Class
