' Wires the form's UI events to a controller that holds the screen's logic. The controller is
' created on first access of Controlador and is handed the form plus its date-range, warehouse,
' product, management-unit and cost-center inputs, the synthetic/analytic options and the button
' bar. Each event handler forwards to the controller method of the same name. Form_Load centers
' the form before forwarding.
Partial Friend Class frmRelConsumoCentroCusto

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Holds the single controller instance; it stays Nothing until Controlador is first read, and
    ''' is then reused for the form's lifetime.
    ''' </summary>
    Private glfControlador As clrRelConsumoCentroCusto
    Public ReadOnly Property Controlador As clrRelConsumoCentroCusto Implements SULibrary.ISUFormControlado(Of clrRelConsumoCentroCusto).Controlador
        Get
            ' Lazy creation requires the designer controls to exist by the first access; otherwise
            ' the controller would capture Nothing references.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrRelConsumoCentroCusto Implements SULibrary.ISUFormControlado(Of clrRelConsumoCentroCusto).CriaAssociaControlador
        ' The controller receives the same control instances the form displays, so reads and
        ' writes it makes act directly on the form; these references are captured once and never
        ' refreshed.
        Return New clrRelConsumoCentroCusto(Me) With { _
                    .mskdtInicio = Me.mskdtInicio, _
                    .mskdtFim = Me.mskdtFim, _
                    .mskcdAlmoxarifado = Me.mskcdAlmoxarifado, _
                    .mskcdProduto = Me.mskcdProduto, _
                    .mskUnidadeGestora = Me.mskUnidadeGestora, _
                    .sbbButtonBar = Me.sbbButtonBar, _
                    .optSintetico = Me.optSintetico, _
                    .optAnalitico = Me.optAnalitico, _
                    .mskCdCentroCusto = Me.mskCdCentroCusto _
           }
    End Function


    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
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
    End Sub

    Private Sub Form_Load() Handles Me.Load
        ' Centering runs before the controller's load logic, so any setup it does happens on an
        ' already-positioned form.
        sbbButtonBar.CenterForm()

        Controlador.Form_Load()
    End Sub


    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub

    Private Sub mskdtFim_Enter() Handles mskdtFim.Enter
        Controlador.mskdtFim_Enter()
    End Sub

    Private Sub mskdtFim_Leave() Handles mskdtFim.Leave
        Controlador.mskdtFim_Leave()
    End Sub

    Private Sub MskDtInicio_Enter() Handles mskdtInicio.Enter
        Controlador.MskDtInicio_Enter()
    End Sub

    Private Sub MskDtInicio_Leave() Handles mskdtInicio.Leave
        Controlador.MskDtInicio_Leave()
    End Sub


    Private Sub mskCdCentroCusto_ButtonClick() Handles mskCdCentroCusto.ButtonClick
        Controlador.mskCdCentroCusto_ButtonClick()
    End Sub

    ''' <summary>
    ''' Unlike the other handlers this one takes sender and e, but neither is passed on.
    ''' </summary>
    Private Sub mskCdCentroCusto_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskCdCentroCusto.Leave
        Controlador.mskCdCentroCusto_Leave()
    End Sub

    ''' <summary>
    ''' keyAscii is ByRef and passed straight through, so the controller can replace or cancel the
    ''' typed key.
    ''' </summary>
    Private Sub mskCdCentroCusto_KeyPress(ByRef keyAscii As Short) Handles mskCdCentroCusto.KeyPress
        Controlador.mskCdCentroCusto_KeyPress(keyAscii)
    End Sub

    ''' <summary>
    ''' keyCode and shift are ByRef, letting the controller alter or suppress the key before the
    ''' control handles it.
    ''' </summary>
    Private Sub mskCdCentroCusto_KeyDown(ByRef keyCode As Short, ByRef shift As Short) Handles mskCdCentroCusto.KeyDown
        Controlador.mskCdCentroCusto_KeyDown(keyCode, shift)
    End Sub

    ''' <summary>
    ''' Runs on every repaint and will create the controller if nothing has accessed it yet.
    ''' </summary>
    Private Sub Form_Paint() Handles Me.Paint
        Controlador.Form_Paint()
    End Sub
End Class
