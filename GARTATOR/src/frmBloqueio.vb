''' <summary>
''' A form that does no work of its own: each numbered event handler forwards to a clrBloqueio
''' controller that is created on first use. The controller receives the form and its button bar,
''' masked fields, reason text box and both option controls. Load, paint, field-leave, option-click
''' and the bar's Grava and Limpa actions are therefore handled in the controller.
''' </summary>
Class frmBloqueio
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrBloqueio)

    Private glfControlador As Torravo.CM.clrBloqueio
    Public ReadOnly Property Controlador() As Torravo.CM.clrBloqueio Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrBloqueio).Controlador
        Get
            ' The controller is built lazily on the first read, so every handler shares one
            ' instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As Torravo.CM.clrBloqueio Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrBloqueio).CriaAssociaControlador
        ' Control references are copied when this runs, so the controls must already exist; a
        ' direct call returns a new controller that is not cached.
        Return New Torravo.CM.clrBloqueio(Me) With {.mskcdAlmoxarifado = Me.mskcdAlmoxarifado, .sbbButtonBar = Me.sbbButtonBar, .txtdsMotivo = Me.txtdsMotivo, .optBloqueio = Me.optBloqueio, .mskdtBloqueio = Me.mskdtBloqueio, .optDesbloqueio = Me.optDesbloqueio}
    End Function

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub
    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub
    Private Sub mskdtBloqueio_Leave() Handles mskdtBloqueio.Leave
        Controlador.mskdtBloqueio_Leave()
    End Sub
    Private Sub optBloqueio_Click() Handles optBloqueio.Click
        Controlador.optBloqueio_Click()
    End Sub
    Private Sub optDesbloqueio_Click() Handles optDesbloqueio.Click
        Controlador.optDesbloqueio_Click()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
