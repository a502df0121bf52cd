' Event handling on this form is passed to a clrInicioImpressaoEtq controller, which is built on
' first use and given the form, its two buttons and its four masked boxes. Each handler only calls
' the controller method of the same name, so the logic behind cancelling, printing, loading and
' leaving the start row or column fields lives in the controller.
Partial Class frmInicioImpressaoEtq
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrInicioImpressaoEtq)

#Region "Controlador"

    Private glfControlador as clrInicioImpressaoEtq

    Public ReadOnly Property Controlador As clrInicioImpressaoEtq Implements SULibrary.ISUFormControlado(Of clrInicioImpressaoEtq).Controlador
        Get
            ' The first read creates the controller; every later read returns that same instance.
            if glfControlador is Nothing then 
                glfControlador = CriaAssociaControlador()
            end if
            return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador As clrInicioImpressaoEtq Implements SULibrary.ISUFormControlado(Of clrInicioImpressaoEtq).CriaAssociaControlador
        ' The controls are assigned after the constructor runs, so the constructor receives only
        ' the form.
        Return new clrInicioImpressaoEtq(Me) With {
            .cmdCancela = cmdCancela,
            .mskLinhaInicio = mskLinhaInicio,
            .mskColunaInicio = mskColunaInicio,
            .cmdImprime2 = cmdImprime2,
            .mskColunaMaxima = mskColunaMaxima,
            .mskLinhaMaxima = mskLinhaMaxima
        }
    End Function

    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        Controlador.cmdCancela_Click()
    End Sub

    Private Sub cmdImprime2_Click() Handles cmdImprime2.Click
        Controlador.cmdImprime2_Click()
    End Sub

    Private Sub Form_Load() 
        Controlador.Form_Load()
    End Sub

    Private Sub mskColunaInicio_Leave() Handles mskColunaInicio.Leave
        Controlador.mskColunaInicio_Leave()
    End Sub

    Private Sub mskLinhaInicio_Leave() Handles mskLinhaInicio.Leave
        Controlador.mskLinhaInicio_Leave()
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True

       'Necessário para suportar o Windows Form Designer
       Me.InitializeComponent()
       
       Me.ObjectIsInitializing = False 
    End Sub

End Class
