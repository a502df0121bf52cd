' Keeps report behaviour out of the form: a controller is created on first use, given references
' to the form's input fields, sort and description options and button bar, and each event handler
' forwards to the controller method of the same name.
Imports SULibrary

Partial Friend Class frmRelatorioTCEROCM
    Implements ISUFormControlado(Of clrRelatorioTCEROCM)

    Private glfControlador As clrRelatorioTCEROCM
    Public ReadOnly Property Controlador() As clrRelatorioTCEROCM Implements ISUFormControlado(Of clrRelatorioTCEROCM).Controlador
        Get
            ' Built on first read, so every later event reaches the same controller and the same
            ' control references.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelatorioTCEROCM Implements ISUFormControlado(Of clrRelatorioTCEROCM).CriaAssociaControlador
        ' The initializer assigns the controls only after the constructor returns, so the
        ' constructor cannot rely on them yet.
        Return New clrRelatorioTCEROCM(Me) With _
           {.mskcdAlmoxarifado = mskcdAlmoxarifado, _
            .mskUnidadeGestora = mskUnidadeGestora, _
            .mskDtInicial = mskDtInicial, _
            .mskDtFinal = mskDtFinal, _
            .optOrdenar0 = optOrdenar0, _
            .optOrdenar1 = optOrdenar1, _
            .optListarDescricao1 = optListarDescricao1, _
            .sbbButtonBar = sbbButtonBar, _
            .optListarDescricao0 = optListarDescricao0, _
            .mskTitularUn = mskTitularUn, _
            .mskCargoTitular = mskCargoTitular, _
            .mskContador = mskContador, _
            .mskCRC = mskCRC _
            }
    End Function
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Me.Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Me.Controlador.mskcdAlmoxarifado_Leave()
    End Sub
    Private Sub mskUnidadeGestora_ButtonClick() Handles mskUnidadeGestora.ButtonClick
        Me.Controlador.mskUnidadeGestora_ButtonClick()
    End Sub
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Me.Controlador.mskUnidadeGestora_Leave()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Me.Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' Load is routed like the other events; whichever handler runs first creates the controller.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Me.Controlador.Form_Load()
    End Sub
    Private Sub mskdtFinal_Leave() Handles mskDtFinal.Leave
        Me.Controlador.mskdtFinal_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

End Class
