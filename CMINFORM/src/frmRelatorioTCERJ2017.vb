' A form that owns its controls but hands all behaviour to a controller of type
' clrRelatorioTCERJ2017, created on first use of the Controlador property. CriaAssociaControlador
' builds that controller and copies a reference to each option button, frame, masked field and the
' button bar into it, so the controller reads and changes those controls directly. Each event
' procedure below does nothing but call the controller method of the same name. State shared
' between events lives in the single cached controller.
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports SUControls
Partial Friend Class frmRelatorioTCERJ2017
    Inherits SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelatorioTCERJ2017)

    ''' <summary>
    ''' Cached controller; stays Nothing until Controlador is first read, then holds the same
    ''' instance for the life of the form.
    ''' </summary>
    Private glfControlador As clrRelatorioTCERJ2017
    ''' <summary>
    ''' Lazy accessor that every event procedure goes through, so the first event to fire triggers
    ''' the controller's creation and wiring.
    ''' </summary>
    Public ReadOnly Property Controlador As clrRelatorioTCERJ2017 _
     Implements SULibrary.ISUFormControlado(Of clrRelatorioTCERJ2017).Controlador
        Get
            ' Creates only on the first read; later reads return the stored instance, so all
            ' handlers share one controller.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Builds a new controller each time it is called; only the Controlador property stores the
    ''' result, so calling this directly yields a separate, uncached controller.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioTCERJ2017 _
     Implements SULibrary.ISUFormControlado(Of clrRelatorioTCERJ2017).CriaAssociaControlador
        ' The form itself is passed to the constructor, and the control fields are assigned only
        ' after it returns.
        CriaAssociaControlador = New clrRelatorioTCERJ2017(Me)
        With CriaAssociaControlador
            ' The option buttons, frames and fields for each report layout are handed over here;
            ' any control added to the form must also be assigned here, or the controller's
            ' matching field stays unset.
            .optModelo17 = optModelo17

            .fraModelo24 = fraModelo24
            .optModelo20 = optModelo20
            .fraModelo30 = fraModelo30
            .optModelo27 = optModelo27
            .mskModelo21Exercicio = mskModelo21Exercicio
            .mskModelo21UnidadeGestora = mskModelo21UnidadeGestora
            .mskModelo21AutenticacaoNome = mskModelo21AutenticacaoNome
            .mskModelo21AutenticacaoMatricula = mskModelo21AutenticacaoMatricula
            .mskModelo21AutenticacaoCargo = mskModelo21AutenticacaoCargo
            .mskModelo21AutenticacaoData = mskModelo21AutenticacaoData
            .mskModelo24Exercicio = mskModelo24Exercicio
            .mskModelo24UnidadeGestora = mskModelo24UnidadeGestora
            .mskModelo24SubstituidoNome = mskModelo24SubstituidoNome
            .mskModelo24SubstituidoMatricula = mskModelo24SubstituidoMatricula
            .mskModelo24SubstituidoData = mskModelo24SubstituidoData
            .mskModelo24SubstitutoNome = mskModelo24SubstitutoNome
            .mskModelo24SubstitutoMatricula = mskModelo24SubstitutoMatricula
            .mskModelo24SubstitutoData = mskModelo24SubstitutoData
            .mskModelo24ContabilNome = mskModelo24ContabilNome
            .mskModelo24ContabilMatricula = mskModelo24ContabilMatricula
            .mskModelo24ContabilCrc = mskModelo24ContabilCrc
            .mskModelo24ContabilData = mskModelo24ContabilData
            .optModelo24PossuiParidade = optModelo24PossuiParidade
            .optModelo24NaoPossuiParidade = optModelo24NaoPossuiParidade
            .mskModelo30FiltroDataInicial = mskModelo30FiltroDataInicial
            .mskModelo30FiltroDataFinal = mskModelo30FiltroDataFinal
            .mskModelo30FiltroUnidadeGestora = mskModelo30FiltroUnidadeGestora
            .mskModelo30FiltroAlmoxarifado = mskModelo30FiltroAlmoxarifado
            .mskModelo30ResponsavelAlmoxarifadoNome = mskModelo30ResponsavelAlmoxarifadoNome
            .mskModelo30ResponsavelAlmoxarifadoMatricula = mskModelo30ResponsavelAlmoxarifadoMatricula
            .mskModelo30ResponsavelAlmoxarifadoData = mskModelo30ResponsavelAlmoxarifadoData
            .mskModelo30ResponsavelContabilNome = mskModelo30ResponsavelContabilNome
            .mskModelo30ResponsavelContabilMatricula = mskModelo30ResponsavelContabilMatricula
            .mskModelo30ResponsavelContabilCRC = mskModelo30ResponsavelContabilCRC
            .mskModelo30ResponsavelContabilData = mskModelo30ResponsavelContabilData
            .optModelo30PossuiParidade = optModelo30PossuiParidade
            .optModelo30NaoPossuiParidade = optModelo30NaoPossuiParidade
            ' The button bar is passed as well, although its Imprime and Limpa events are handled
            ' on the form and forwarded below.
            .sbbButtonBar = sbbButtonBar

            ' The Modelo21 frame is assigned last, after the button bar, not with the other
            ' frames.
            .fraModelo21 = fraModelo21
        End With
    End Function



    ''' <summary>
    ''' Unlike the handlers below, this procedure and Form_Load carry no Handles clause.
    ''' </summary>
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' The Leave handlers for the Modelo30 filter dates forward to the controller, which holds the
    ''' references to both date fields.
    ''' </summary>
    Private Sub mskModelo30FiltroDataInicial_Leave() Handles mskModelo30FiltroDataInicial.Leave
        Controlador.mskModelo30FiltroDataInicial_Leave()
    End Sub

    Private Sub mskModelo30FiltroDataFinal_Leave() Handles mskModelo30FiltroDataFinal.Leave
        Controlador.mskModelo30FiltroDataFinal_Leave()
    End Sub

    ''' <summary>
    ''' Print and clear requests from the button bar go to the controller, which has references to
    ''' every input it may read or reset.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' The controller's load logic runs first, and the help context is set after it returns.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
        Me.HelpContextID = 412040000
    End Sub

    ''' <summary>
    ''' Each option-button click is forwarded to the controller, which also holds the frame
    ''' references.
    ''' </summary>
    Private Sub optModelo17_Click() Handles optModelo17.Click
        Controlador.optModelo17_Click()
    End Sub

    Private Sub OptModelo20_Click() Handles optModelo20.Click
        Controlador.OptModelo20_Click()
    End Sub

    Private Sub optModelo27_Click() Handles optModelo27.Click
        Controlador.optModelo27_Click()
    End Sub

    ''' <summary>
    ''' The Exercicio and UnidadeGestora handlers of each layout forward separately, one controller
    ''' method per control and event.
    ''' </summary>
    Private Sub mskModelo21Exercicio_Leave() Handles mskModelo21Exercicio.Leave
        Controlador.mskModelo21Exercicio_Leave()
    End Sub

    ''' <summary>
    ''' ButtonClick on a masked field goes to the controller method named after that field and
    ''' event.
    ''' </summary>
    Private Sub mskModelo21UnidadeGestora_ButtonClick() Handles mskModelo21UnidadeGestora.ButtonClick
        Controlador.mskModelo21UnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskModelo21UnidadeGestora_Leave() Handles mskModelo21UnidadeGestora.Leave
        Controlador.mskModelo21UnidadeGestora_Leave()
    End Sub

    Private Sub mskModelo24Exercicio_Leave() Handles mskModelo24Exercicio.Leave
        Controlador.mskModelo24Exercicio_Leave()
    End Sub

    Private Sub mskModelo24UnidadeGestora_ButtonClick() Handles mskModelo24UnidadeGestora.ButtonClick
        Controlador.mskModelo24UnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskModelo24UnidadeGestora_Leave() Handles mskModelo24UnidadeGestora.Leave
        Controlador.mskModelo24UnidadeGestora_Leave()
    End Sub

    ''' <summary>
    ''' Each authentication or signature date field has its own Leave forwarder; a new date field
    ''' needs both a handler here and a controller method.
    ''' </summary>
    Private Sub mskModelo21AutenticacaoData_Leave() Handles mskModelo21AutenticacaoData.Leave
        Controlador.mskModelo21AutenticacaoData_Leave()
    End Sub

    Private Sub mskModelo24SubstituidoData_Leave() Handles mskModelo24SubstituidoData.Leave
        Controlador.mskModelo24SubstituidoData_Leave()
    End Sub

    Private Sub mskModelo24SubstitutoData_Leave() Handles mskModelo24SubstitutoData.Leave
        Controlador.mskModelo24SubstitutoData_Leave()
    End Sub

    Private Sub mskModelo24ContabilData_Leave() Handles mskModelo24ContabilData.Leave
        Controlador.mskModelo24ContabilData_Leave()
    End Sub

    ''' <summary>
    ''' The Modelo30 filter fields for UnidadeGestora and Almoxarifado each forward both ButtonClick
    ''' and Leave.
    ''' </summary>
    Private Sub mskModelo30FiltroUnidadeGestora_ButtonClick() Handles mskModelo30FiltroUnidadeGestora.ButtonClick
        Controlador.mskModelo30FiltroUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskModelo30FiltroUnidadeGestora_Leave() Handles mskModelo30FiltroUnidadeGestora.Leave
        Controlador.mskModelo30FiltroUnidadeGestora_Leave()
    End Sub

    Private Sub mskModelo30FiltroAlmoxarifado_ButtonClick() Handles mskModelo30FiltroAlmoxarifado.ButtonClick
        Controlador.mskModelo30FiltroAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskModelo30FiltroAlmoxarifado_Leave() Handles mskModelo30FiltroAlmoxarifado.Leave
        Controlador.mskModelo30FiltroAlmoxarifado_Leave()
    End Sub

    ''' <summary>
    ''' The Modelo30 responsible-party dates forward their Leave events, as the Modelo21 and
    ''' Modelo24 date fields do.
    ''' </summary>
    Private Sub mskModelo30ResponsavelAlmoxarifadoData_Leave() Handles mskModelo30ResponsavelAlmoxarifadoData.Leave
        Controlador.mskModelo30ResponsavelAlmoxarifadoData_Leave()
    End Sub

    ''' <summary>
    ''' Last forwarder in the form; like the rest, it relies on Controlador to create the controller
    ''' if no earlier event has.
    ''' </summary>
    Private Sub mskModelo30ResponsavelContabilData_Leave() Handles mskModelo30ResponsavelContabilData.Leave
        Controlador.mskModelo30ResponsavelContabilData_Leave()
    End Sub

End Class
