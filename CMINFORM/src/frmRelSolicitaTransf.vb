' Forwards the form's events to a controller object that receives direct references to the form's
' input fields, labels, check boxes and button bar. The controller is created on first use of
' Controlador and cached, and each handler below calls the controller method of the same name.
#Region " Imports "

Imports CM.Comum.modCMLIB
Imports CM.Comum.modCMCONST

#End Region

Partial Friend Class frmRelSolicitaTransf
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelSolicitaTransf)
#Region "Controlador classe"
    ''' <summary>
    ''' Cache behind Controlador; stays Nothing until the first access creates it.
    ''' </summary>
    Private glfControlador As clrRelSolicitaTransf
    Public ReadOnly Property Controlador() As clrRelSolicitaTransf Implements SULibrary.ISUFormControlado(Of clrRelSolicitaTransf).Controlador
        Get
            ' Creation happens on first access, and the cached instance is never rebuilt, so the
            ' controller keeps whatever control references existed at that moment.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Returns a new controller on every call without touching glfControlador, so calling it
    ''' directly yields a second controller separate from the one Controlador returns.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelSolicitaTransf Implements SULibrary.ISUFormControlado(Of clrRelSolicitaTransf).CriaAssociaControlador
        ' The controller gets the form itself and then each control field; if a field were still
        ' Nothing here, the controller would keep Nothing for it.
        Dim locControlador As New clrRelSolicitaTransf(Me)
        locControlador.mskSolicitante = mskSolicitante
        locControlador.mskSolicitado = mskSolicitado
        locControlador.mskNrSolicitacao = mskNrSolicitacao
        locControlador.mskCdMaterial = mskCdMaterial
        locControlador.mskdtInicial = mskdtInicial
        locControlador.mskdtFinal = mskdtFinal
        locControlador.lblSolicitante = lblSolicitante
        locControlador.lblSolicitado = lblSolicitado
        locControlador.chkAtendidas = chkAtendidas
        locControlador.chkPendente = chkPendente
        locControlador.mskUnidadeGestora = mskUnidadeGestora
        locControlador.sbbButtonBar = sbbButtonBar
        Return locControlador
    End Function
#End Region

#Region "Métodos Base"

    ''' <summary>
    ''' Help context IDs are set on the form's objects before the controller's load logic runs.
    ''' </summary>
    Private Sub Form_Load()
        Call Global.CM.Comum.modCMLIB.subPoeHelpContexIdObjetos(Me)
        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' The handlers pass no sender or event arguments, so controller methods must read state
    ''' through the control references given in CriaAssociaControlador.
    ''' </summary>
    Private Sub mskCdMaterial_ButtonClick() Handles mskCdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskCdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    Private Sub mskNrSolicitacao_ButtonClick() Handles mskNrSolicitacao.ButtonClick
        Controlador.mskNrSolicitacao_ButtonClick()
    End Sub

    Private Sub mskNrSolicitacao_Leave() Handles mskNrSolicitacao.Leave
        Controlador.mskNrSolicitacao_Leave()
    End Sub

    Private Sub mskSolicitado_ButtonClick() Handles mskSolicitado.ButtonClick
        Controlador.mskSolicitado_ButtonClick()
    End Sub

    Private Sub mskSolicitado_Leave() Handles mskSolicitado.Leave
        Controlador.mskSolicitado_Leave()
    End Sub

    Private Sub mskSolicitante_ButtonClick() Handles mskSolicitante.ButtonClick
        Controlador.mskSolicitante_ButtonClick()
    End Sub

    Private Sub mskSolicitante_Leave() Handles mskSolicitante.Leave
        Controlador.mskSolicitante_Leave()
    End Sub

    ''' <summary>
    ''' Both button-bar actions are routed through the same cached controller as the field events.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    ''' <summary>
    ''' mskUnidadeGestora is the only field with an Enter handler as well as Leave and ButtonClick.
    ''' </summary>
    Private Sub mskUnidadeGestora_Enter() Handles mskUnidadeGestora.Enter
        Controlador.mskUnidadeGestora_Enter()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

#End Region

End Class
