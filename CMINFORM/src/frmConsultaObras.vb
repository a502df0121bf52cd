' Product lookup form that passes each of its event subs straight to a clrConsultaObras controller
' and keeps no logic of its own. The controller is built on first use and given the form plus its
' product code field, button bar, description labels and block check box. Because every sub
' reaches the controller through Controlador, they all share one instance and its state.
Partial Friend Class frmConsultaObras
    Implements SULibrary.ISUFormControlado(Of clrConsultaObras)


    Private glfControlador As clrConsultaObras
    '-> Controlador
    Public ReadOnly Property Controlador() As clrConsultaObras Implements SULibrary.ISUFormControlado(Of clrConsultaObras).Controlador
        Get
            ' The first read creates the controller and later reads reuse it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    '-> Criar e associar um controlador
    Public Function CriaAssociaControlador() As clrConsultaObras Implements SULibrary.ISUFormControlado(Of clrConsultaObras).CriaAssociaControlador
        ' Only the controls listed here are assigned to the controller's properties.
        Return New clrConsultaObras(Me) With {.mskcdProduto = Me.mskcdProduto, _
                                              .sbbButtonBar = Me.sbbButtonBar, _
                                              .lbldsProduto = Me.lbldsProduto, _
                                              .lbldaProduto = Me.lbldaProduto, _
                                              .lbldsClassificacao = Me.lbldsClassificacao, _
                                              .lbldsUnidadeMedida = Me.lbldsUnidadeMedida, _
                                              .chkBloqueio = Me.chkBloqueio}
    End Function

#Region "Eventos dos controles"
    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdProduto_ClickButton() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are ByRef, so changes the controller makes to them reach the caller.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        Controlador.Form_KeyDown(KeyCode, Shift)
    End Sub

#End Region

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
    Private Sub mskcdProduto_Enter() Handles mskcdProduto.Enter
        Controlador.mskcdProduto_Enter()
    End Sub
    Private Sub mskcdProduto_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles mskcdProduto.KeyDown
        Controlador.mskcdProduto_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
