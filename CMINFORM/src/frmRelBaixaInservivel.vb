' Forwards every handled form event (load, paint, lookup-button clicks and focus loss on the
' masked fields, option clicks, and the button bar's Imprime and Limpa) to a same-named method on
' a controller object, so the form holds no report logic itself. The controller is built on first
' use of Controlador and receives the form plus its masked fields, option buttons, grouping frame
' and button bar. Every handler reaches it through that property, so whichever event fires first
' creates the single shared instance.
Imports SULibrary
Partial Class frmRelBaixaInservivel
    Implements ISUFormControlado(Of clrRelBaixaInservivel)

    ''' <summary>
    ''' Stays Nothing until Controlador is first read, and only that property assigns it.
    ''' </summary>
    Private glfControlador As clrRelBaixaInservivel
    Public ReadOnly Property Controlador As clrRelBaixaInservivel Implements ISUFormControlado(Of clrRelBaixaInservivel).Controlador
        Get
            ' The controller is handed whatever control references the form's fields hold at this
            ' first access.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Calling this directly builds a fresh controller that is not stored in glfControlador, so
    ''' other code should go through Controlador to share one instance.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelBaixaInservivel Implements ISUFormControlado(Of clrRelBaixaInservivel).CriaAssociaControlador
        Return New clrRelBaixaInservivel(Me) With _
        {.mskcdAlmoxarifado = Me.mskcdAlmoxarifado, _
         .mskcdUnidadeGestora = Me.mskcdUnidadeGestora, _
         .mskcdClasseReduzido = Me.mskcdClasseReduzido, _
         .mskCdMaterial = Me.mskCdMaterial, _
         .mskdtFinal = Me.mskdtFinal, _
         .mskdtInicial = Me.mskdtInicial, _
         .optAnalitico = Me.optAnalitico, _
         .optSintetico = Me.optSintetico, _
         .optAlmoxarifado = Me.optAlmoxarifado, _
         .optClassificacao = Me.optClassificacao, _
         .optMaterial = Me.optMaterial, _
         .fraAgrupa = Me.fraAgrupa, _
         .sbbButtonBar = Me.sbbButtonBar}
    End Function

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_ButtonClick() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskCdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    ''' <summary>
    ''' Visual Basic names are case-insensitive, so the differing capitalisation still binds to the
    ''' mskCdMaterial control and the controller's method.
    ''' </summary>
    Private Sub mskcdMaterial_Leave() Handles mskCdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub

    Private Sub mskcdUnidadeGestora_ButtonClick() Handles mskcdUnidadeGestora.ButtonClick
        Controlador.mskcdUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskCdUnidadeGestora_Leave() Handles mskcdUnidadeGestora.Leave
        Controlador.mskCdUnidadeGestora_Leave()
    End Sub

    Private Sub mskdtFinal_Leave() Handles mskdtFinal.Leave
        Controlador.mskdtFinal_Leave()
    End Sub

    Private Sub mskdtInicial_Leave() Handles mskdtInicial.Leave
        Controlador.mskdtInicial_Leave()
    End Sub

    Private Sub optAnalitico_Click() Handles optAnalitico.Click
        Controlador.optAnalitico_Click()
    End Sub

    Private Sub optSintetico_Click() Handles optSintetico.Click
        Controlador.optSintetico_Click()
    End Sub

    ''' <summary>
    ''' The controller alone decides what printing and clearing do.
    ''' </summary>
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
