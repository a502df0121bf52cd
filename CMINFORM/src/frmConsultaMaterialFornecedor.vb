' Each event handler on this material-supplier query form passes the event on to a
' clrConsultaMaterialFornecedor controller. That controller receives the form itself, its button
' bar, its grid, the material code field, the description label and three product-type checkboxes.
' The controller is built on the first access of Controlador and reused after that, so every
' handler works on the same instance and the same control references.
Partial Friend Class frmConsultaMaterialFornecedor
    Implements SULibrary.ISUFormControlado(Of clrConsultaMaterialFornecedor)

#Region "Controlador"
    Private glfControlador As clrConsultaMaterialFornecedor
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public ReadOnly Property Controlador() As clrConsultaMaterialFornecedor Implements SULibrary.ISUFormControlado(Of clrConsultaMaterialFornecedor).Controlador
        Get
            ' Whichever event reaches this first builds the controller, and every later call
            ' returns the cached instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrConsultaMaterialFornecedor Implements SULibrary.ISUFormControlado(Of clrConsultaMaterialFornecedor).CriaAssociaControlador
        ' The object initializer assigns the control references after the constructor runs, so the
        ' constructor itself only has the form.
        Return New clrConsultaMaterialFornecedor(Me) With { _
            .sbbButtonBar = Me.sbbButtonBar, _
            .trgMaterialFornecedor = Me.trgMaterialFornecedor, _
            .mskcdMaterial = Me.mskcdMaterial, _
            .lbldsMaterial = Me.lbldsMaterial, _
            .chkTipoProduto0 = Me.chkTipoProduto0, _
            .chkTipoProduto1 = Me.chkTipoProduto1, _
            .chkTipoProduto2 = Me.chkTipoProduto2 _
        }
    End Function

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskcdMaterial_Leave()
    End Sub

    Private Sub trgMaterialFornecedor_DblClick() Handles trgMaterialFornecedor.DblClick
        Controlador.trgMaterialFornecedor_DblClick()
    End Sub

    ''' <summary>
    ''' Because value is passed ByRef, any change the controller makes to it reaches this handler's
    ''' caller.
    ''' </summary>
    Private Sub frmConsultaMaterialFornecedor_Unload(ByRef value As Short)
        Controlador.frmConsultaMaterialFornecedor_Unload(value)
    End Sub

    Private Sub frmConsultaMaterialFornecedor_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False

    End Sub

End Class
