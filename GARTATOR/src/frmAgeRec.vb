' The form holds no logic of its own: it creates one clrAgeRec controller, hands it the form and
' its controls, and forwards each load, option click, button-bar and timer event to the controller
' method of the same name.
Partial Class frmAgeRec
    Implements SULibrary.ISUFormControlado(Of clrAgeRec)

    Private glfControlador As clrAgeRec

    Public ReadOnly Property Controlador As clrAgeRec Implements SULibrary.ISUFormControlado(Of clrAgeRec).Controlador
        Get
            ' The controller is built on first use and cached in the field, so every later event
            ' reaches the same instance and whatever state it keeps.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrAgeRec Implements SULibrary.ISUFormControlado(Of clrAgeRec).CriaAssociaControlador
        ' The object initializer sets these control properties only after the clrAgeRec
        ' constructor has run, so the constructor cannot rely on them.
        Return New clrAgeRec(Me) With {.sbbButtonBar = sbbButtonBar,
                                       .txtHistorico = txtHistorico,
                                       .optDiario = optDiario,
                                       .fraDia = fraDia,
                                       .chkDomingo = chkDomingo,
                                       .chkSegunda = chkSegunda,
                                       .chkTerca = chkTerca,
                                       .chkQuarta = chkQuarta,
                                       .chkQuinta = chkQuinta,
                                       .chkSexta = chkSexta,
                                       .chkSabado = chkSabado,
                                       .optEspecifico = optEspecifico,
                                       .mskHora = mskHora,
                                       .Timer1 = Timer1}
    End Function

    Private Sub optDiario_Click() Handles optDiario.Click
        Controlador.optDiario_Click()
    End Sub
    Private Sub optEspecifico_Click() Handles optEspecifico.Click
        Controlador.optEspecifico_Click()
    End Sub
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
    ''' <summary>
    ''' The load event also goes through Controlador, so if nothing touched it earlier, loading the
    ''' form creates the controller.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub
    Private Sub Timer1_Timer() Handles Timer1.Timer
        Controlador.Timer1_Timer()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub
End Class
