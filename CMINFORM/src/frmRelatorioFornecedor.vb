' Runs a supplier report screen whose event handlers do no work themselves but forward each one to
' a controller object. The controller is created lazily on the first read of Controlador and is
' given the form plus its range fields, sort and detail-level options, and button bar. After that,
' the same instance serves every later event.
Option Strict Off
Option Explicit On
Imports SULibrary

Partial Friend Class frmRelatorioFornecedor
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelatorioFornecedor)

    ''' <summary>
    ''' Cached controller; it stays Nothing until Controlador is first read.
    ''' </summary>
    Private glfControlador As clrRelatorioFornecedor
    Public ReadOnly Property Controlador As clrRelatorioFornecedor Implements SULibrary.ISUFormControlado(Of clrRelatorioFornecedor).Controlador
        Get
            ' Creates the controller on first use, so whichever event fires first builds it and
            ' later events reuse it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Each call builds a new controller, and only the one built through Controlador is kept. A
    ''' direct call therefore yields a separate instance that the event handlers never use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRelatorioFornecedor Implements SULibrary.ISUFormControlado(Of clrRelatorioFornecedor).CriaAssociaControlador
        ' Assigns the form's own control objects to the controller, so its changes act on the
        ' visible controls.
        Return New clrRelatorioFornecedor(Me) With
            {.mskcdFornecedorFinal = Me.mskcdFornecedorFinal, .mskcdFornecedorInicial = Me.mskcdFornecedorInicial,
            .sbbButtonBar = Me.sbbButtonBar, .optNivelSintetico = Me.optNivelSintetico, .optFornecedorNumerico = Me.optFornecedorNumerico,
            .lbldsFornecedorFinal = Me.lbldsFornecedorFinal, .lbldsFornecedorInicial = Me.lbldsFornecedorInicial,
            .optFornecedorAlfabetico = Me.optFornecedorAlfabetico, .optNivelAnalitico = Me.optNivelAnalitico}
    End Function
    ''' <summary>
    ''' Each handler forwards its event to the method of the same name on the controller.
    ''' </summary>
    Private Sub mskcdFornecedorFinal_ButtonClick() Handles mskcdFornecedorFinal.ButtonClick
        Controlador.mskcdFornecedorFinal_ButtonClick()
    End Sub
    Private Sub mskcdFornecedorInicial_ButtonClick() Handles mskcdFornecedorInicial.ButtonClick
        Controlador.mskcdFornecedorInicial_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    Private Sub Form_Load() Handles Me.Load
        Controlador.Form_Load()
    End Sub
    Private Sub mskcdFornecedorFinal_Leave() Handles mskcdFornecedorFinal.Leave
        Controlador.mskcdFornecedorFinal_Leave()
    End Sub
    Private Sub mskcdFornecedorInicial_Leave() Handles mskcdFornecedorInicial.Leave
        Controlador.mskcdFornecedorInicial_Leave()
    End Sub
    Private Sub optFornecedorAlfabetico_Leave() Handles optFornecedorAlfabetico.Leave
        Controlador.optFornecedorAlfabetico_Leave()
    End Sub
    Private Sub optFornecedorNumerico_Leave() Handles optFornecedorNumerico.Leave
        Controlador.optFornecedorNumerico_Leave()
    End Sub
    Private Sub optNivelAnalitico_Leave() Handles optNivelAnalitico.Leave
        Controlador.optNivelAnalitico_Leave()
    End Sub
    Private Sub optNivelSintetico_Leave() Handles optNivelSintetico.Leave
        Controlador.optNivelSintetico_Leave()
    End Sub
    ''' <summary>
    ''' Forwards every repaint, so the controller's Form_Paint runs on each redraw.
    ''' </summary>
    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub
End Class
