' Routes every event this report form handles to a controller of type clrRelatorioSugestaoCompra
' and keeps no report logic itself. The controller is built on the first read of Controlador and
' reused after that. The handled events are load, paint, the print and clear events of the button
' bar, lookup-button clicks, and focus entry and exit on the masked fields. Whichever of these
' fires first creates the controller, which then holds the form's input controls and works on them
' directly.
Partial Friend Class frmRelatorioSugestaoCompra
    Implements SULibrary.ISUFormControlado(Of clrRelatorioSugestaoCompra)


    Public ReadOnly Property Controlador As clrRelatorioSugestaoCompra Implements SULibrary.ISUFormControlado(Of clrRelatorioSugestaoCompra).Controlador
        Get
            ' Whichever handler runs first creates the controller, so no handler depends on
            ' Form_Load having run before it.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Holds Nothing until the first read of Controlador, and keeps that single instance for the
    ''' form's lifetime.
    ''' </summary>
    Dim glfControlador As clrRelatorioSugestaoCompra
    ''' <summary>
    ''' A direct call returns a new controller that is not stored in glfControlador, so the event
    ''' handlers never use it.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioSugestaoCompra Implements SULibrary.ISUFormControlado(Of clrRelatorioSugestaoCompra).CriaAssociaControlador
        ' The With initializer sets these members after the constructor returns, so the
        ' constructor gets Me but cannot yet see any control assigned here.
        Return New clrRelatorioSugestaoCompra(Me) With { _
                .mskcdAlmoxarifado = mskcdAlmoxarifado, _
                .mskUnidadeGestora = mskUnidadeGestora, _
                .mskcdClasseReduzido = mskcdClasseReduzido, _
                .mskcdMaterial = mskcdMaterial, _
                .sbbButtonBar = sbbButtonBar, _
                .chkinEstoqueMinimo = chkinEstoqueMinimo, _
                .chkBloqueado = chkBloqueado, _
                .optAlmoxarifadoNumerico = optAlmoxarifadoNumerico, _
                .optAlmoxarifadoAlfabetico = optAlmoxarifadoAlfabetico, _
                .optMaterialNumerico = optMaterialNumerico, _
                .optMaterialAlfabetico = optMaterialAlfabetico, _
                .chkCompleta = chkCompleta _
        }
    End Function

    Private Sub mskcdAlmoxarifado_ClickButton() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdClasseReduzido_ClickButton() Handles mskcdClasseReduzido.ButtonClick
        Controlador.mskcdClasseReduzido_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ClickButton() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub


    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdClasseReduzido_Leave() Handles mskcdClasseReduzido.Leave
        Controlador.mskcdClasseReduzido_Leave()
    End Sub

    Private Sub mskcdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub

    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub

    Private Sub mskUnidadeGestora_Enter() Handles mskUnidadeGestora.Enter
        Controlador.mskUnidadeGestora_Enter()
    End Sub

    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub
End Class
