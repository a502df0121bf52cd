' Pairs this form with a controller that does its work: the controller is built on first access
' and handed the form plus its buttons and masked fields, and the load and button-click events are
' passed straight to it.
Partial Friend Class frmVinculaFabricante
    Implements SULibrary.ISUFormControlado(Of clrVinculaFabricante)

#Region "Do the object work and link to the controler"
    ' criação de reference para o controlador.
    Private glfControlador As clrVinculaFabricante

    ReadOnly Property Controlador() As clrVinculaFabricante Implements SULibrary.ISUFormControlado(Of clrVinculaFabricante).Controlador
        Get
            ' The controller is built on first access and then reused, so the load and click
            ' handlers all reach the same instance.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get
    End Property


    Function CriaAssociaControlador() As clrVinculaFabricante Implements SULibrary.ISUFormControlado(Of clrVinculaFabricante).CriaAssociaControlador
        ' Gives the controller the form itself and direct references to the two buttons and three
        ' masked fields it operates on.
        Return New clrVinculaFabricante(Me) With { _
                                         .cmdCancela = cmdCancela, _
                                         .cmdGrava = cmdGrava, _
                                         .mskcdMaterial = mskcdMaterial, _
                                         .mskcdFabricante = mskcdFabricante, _
                                         .mskcdBarra = mskcdBarra}
    End Function


    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        Controlador.cmdCancela_Click()
    End Sub

    Private Sub cmdGrava_Click() Handles cmdGrava.Click
        Controlador.cmdGrava_Click()
    End Sub


    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

End Class
