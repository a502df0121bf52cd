' Routes every user event of this report form to a controller of type clrRelatorioTceRJ21, which
' holds the form's logic, so each handler is a one-line call. The controller is created on first
' use of Controlador, which passes it this form and its mask fields, date fields, option buttons
' and button bar. Every handler goes through Controlador, so the controller exists before any
' handler's logic runs, and all handlers share that one instance.
Partial Friend Class frmRelatorioTceRJ21
    Implements SULibrary.ISUFormControlado(Of clrRelatorioTceRJ21)

    ''' <summary>
    ''' Cache behind Controlador; it stays Nothing until the property is first read.
    ''' </summary>
    Private glfControlador As clrRelatorioTceRJ21 'Como objeto.

    Public ReadOnly Property Controlador() As clrRelatorioTceRJ21 Implements SULibrary.ISUFormControlado(Of clrRelatorioTceRJ21).Controlador
        Get
            ' The first read builds and wires the controller, and later reads return that same
            ' instance, so state kept in the controller carries across events.
            If IsNothing(glfControlador) Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelatorioTceRJ21 Implements SULibrary.ISUFormControlado(Of clrRelatorioTceRJ21).CriaAssociaControlador
        ' The control references are assigned right after construction, so the controller works on
        ' this form's own controls.
        CriaAssociaControlador = New clrRelatorioTceRJ21(Me)
        With CriaAssociaControlador
            .mskcdAlmoxarifado = mskcdAlmoxarifado
            .mskUnidadeGestora = mskUnidadeGestora
            .mskdtFim = mskdtFim
            .mskdtInicial = mskdtInicial
            .sbbButtonBar = sbbButtonBar
            .OptMatConsumo = OptMatConsumo
            .OptMatPermanente = OptMatPermanente
        End With
    End Function

#Region "FORM"

    ''' <summary>
    ''' There is no Handles clause here, so this runs only when called by name.
    ''' </summary>
    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

#End Region

#Region "MÁSCARAS"

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskdtFim_Enter() Handles mskdtFim.Enter
        Controlador.mskdtFim_Enter()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub mskdtInicial_Enter() Handles mskdtInicial.Enter
        Controlador.mskdtInicial_Enter()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub

#End Region

#Region "SBBUTTONBAR"

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

#End Region

#Region "MODAL FORMS"

    Private Sub Form_Load()
        Controlador.Form_Load()
        ' The help context is set after the controller's load logic, so this value replaces any
        ' that logic assigns.
        Me.HelpContextID = 412010000
    End Sub

#End Region

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    ''' <summary>
    ''' Both option buttons were handed to the controller, so it can read which material type is
    ''' selected.
    ''' </summary>
    Private Sub OptMatConsumo_Click() Handles OptMatConsumo.Click
        Controlador.OptMatConsumo_Click()
    End Sub

    Private Sub OptMatPermanente_Click() Handles OptMatPermanente.Click
        Controlador.OptMatPermanente_Click()
    End Sub
End Class
