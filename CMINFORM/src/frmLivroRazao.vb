' Windows form whose event handlers carry no logic of their own and hand each event to a
' clrLivroRazao controller. The controller is created lazily on first use of the Controlador
' property and receives references to this form's input controls, so both objects work on the same
' control instances. Only the term checkbox does work here: it resizes and recenters the form
' before forwarding.
Imports [AS].Comum
Imports SULibrary
Imports SULibrary.modSULIB
Imports VBLibrary
Imports VBLibrary.VBConstants

Imports CM.Comum
Friend Class frmLivroRazao
    Implements SULibrary.ISUFormControlado(Of clrLivroRazao)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read and is never reassigned after that.
    ''' </summary>
    Private glfControlador As clrLivroRazao
    Public ReadOnly Property Controlador() As clrLivroRazao Implements SULibrary.ISUFormControlado(Of clrLivroRazao).Controlador
        Get
            ' The first event handler to run, normally Form_Load, creates the controller, so every
            ' later handler reuses that one instance.
            If (glfControlador Is Nothing) Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    'Substitua a função Novo por essa para adicionar o controlador
    Public Function CriaAssociaControlador() As clrLivroRazao Implements SULibrary.ISUFormControlado(Of clrLivroRazao).CriaAssociaControlador
        ' The form is passed to the constructor, and each control is assigned to a controller
        ' member of the same name, so the controller reads and changes the live controls.
        Return New clrLivroRazao(Me) With {.mskdtInicial = mskdtInicial, .mskdtFinal = mskdtFinal, .mskCdAlmoxarifado = mskCdAlmoxarifado, .mskClassificacao = mskClassificacao, .mskcdMaterial = mskcdMaterial, .chkListaObsReq = chkListaObsReq, .chkEmitirTermo = chkEmitirTermo, .ssfraTermo = ssfraTermo, .SSPanel1 = SSPanel1, .mskUnidadeGestora = mskUnidadeGestora, .sbbButtonBar = sbbButtonBar, .optPorCodigo = optPorCodigo, .optPorDescricao = optPorDescricao, .ocxRegistro = ocxRegistro, .ocxDaFirma = ocxDaFirma, .ocxFarmacia = ocxFarmacia, .ocxFarmaceutico = ocxFarmaceutico, .ocxNumero = ocxNumero, .ocxEstabelecida = ocxEstabelecida, .ocxEstado = ocxEstado, .ocxNaCidade = ocxNaCidade, .ocxInscEst = ocxInscEst, .ocxInscEstGeral = ocxInscEstGeral, .ocxLocalData = ocxLocalData}
    End Function

    Private Sub chkEmitirTermo_Click() Handles chkEmitirTermo.Click

        Try

            ' Checked makes the form 7250 tall so the extra term fields fit, and unchecked makes
            ' it 3750. The width stays 9105 either way.
            If chkEmitirTermo.Value = vbChecked Then

                Me.Height = 7250
                Me.Width = 9105
                ' Integer division centers the form in the MDI parent. For example, with
                ' ScaleHeight 10000, Top = 5000 - 3625 = 1375.
                Me.Top = CLng(mdiPrincipal.ScaleHeight) \ 2 - CLng(Me.Height) \ 2
                Me.Left = CLng(mdiPrincipal.ScaleWidth) \ 2 - CLng(Me.Width) \ 2
                Refresh()
            Else

                Me.Height = 3750
                Me.Width = 9105
                Me.Top = CLng(mdiPrincipal.ScaleHeight) \ 2 - CLng(Me.Height) \ 2
                Me.Left = CLng(mdiPrincipal.ScaleWidth) \ 2 - CLng(Me.Width) \ 2
                Refresh()
            End If

            ' Runs only after the resize succeeds, because an exception in the resize skips
            ' straight to the Catch.
            Controlador.chkEmitirTermo_Click()

        Catch ex As Exception

            ' Errors from the resize or the controller are shown to the user and not rethrown.
            supSMsgBox(supRetornaErroTraduzido(Err, True), VBOKOnly + VBCritical)

        End Try

    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        Controlador.Form_Load()
        ' Set after the controller's load, so this color replaces any panel color set during that
        ' call.
        SSPanel1.BackColor = SystemColors.Control

    End Sub

    ''' <summary>
    ''' This handler and the ones below forward directly with no local error handling.
    ''' </summary>
    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskCdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskCdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub

    Private Sub mskClassificacao_ClickButton() Handles mskClassificacao.ButtonClick
        Controlador.mskClassificacao_ButtonClick()
    End Sub

    Private Sub mskClassificacao_Leave() Handles mskClassificacao.Leave
        Controlador.mskClassificacao_Leave()
    End Sub

    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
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

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
