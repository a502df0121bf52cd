' Forwards the report form's user events to a controller object, which is given references to the
' form's input boxes, frames, labels, list and button bar so it can read and change them. The
' controller is built on first access to Controlador, so whichever handler runs first creates it.
' After clearing and after loading, the form sets the title and list font size itself.
Partial Class frmRelRequisicaoAgrupada
    Implements SULibrary.ISUFormControlado(Of clrRelRequisicaoAgrupada)

    Private glfControlador As clrRelRequisicaoAgrupada

    Public Overloads ReadOnly Property Controlador() As clrRelRequisicaoAgrupada Implements SULibrary.ISUFormControlado(Of clrRelRequisicaoAgrupada).Controlador
        Get
            ' Caches the first controller for the life of the form; a direct call to
            ' CriaAssociaControlador builds a separate instance that this property does not keep.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelRequisicaoAgrupada Implements SULibrary.ISUFormControlado(Of clrRelRequisicaoAgrupada).CriaAssociaControlador
        ' The controller is constructed with the form itself, then handed each control; because
        ' Controlador returns only after all these assignments, controller methods reached through
        ' it already see every control set.
        Dim lclControlador As clrRelRequisicaoAgrupada = New clrRelRequisicaoAgrupada(Me)

        lclControlador.mskcdAlmoxarifado = mskcdAlmoxarifado
        lclControlador.mskcdMaterial = mskcdMaterial
        lclControlador.mskdtInicial = mskdtInicial
        lclControlador.mskdtFinal = mskdtFinal
        lclControlador.lstRequisicoes = lstRequisicoes
        lclControlador.mskUnidadeGestora = mskUnidadeGestora
        lclControlador.sbbButtonBar = sbbButtonBar
        lclControlador.cmdRequisicoes = cmdRequisicoes
        lclControlador.fraAlmox = fraAlmox
        lclControlador.fraPeriodo = fraPeriodo
        lclControlador.fraSelecao = fraSelecao
        lclControlador.lbldsAlmoxarifado = lbldsAlmoxarifado
        lclControlador.lbldaMaterial = lbldaMaterial
        lclControlador.lblTitulo = lblTitulo
        Return lclControlador
    End Function

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
        ' Runs after the controller has cleared the form, so any font change made during clearing
        ' is overridden with 7.2.
        Me.lblTitulo.FontSize = 7.2
        Me.lstRequisicoes.FontSize = 7.2
    End Sub

    Private Sub cmdRequisicoes_Click() Handles cmdRequisicoes.Click
        Controlador.cmdRequisicoes_Click()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
        ' Set after the controller's load logic, so 7.2 is the size shown once loading finishes.
        Me.lblTitulo.FontSize = 7.2
        Me.lstRequisicoes.FontSize = 7.2
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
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

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub
End Class
