' Form half of a form/controller pair. The controller is created lazily on first access and is
' bound to this form and its trgCampoBoletim grid. The form's parent handle, load and grid
' cell-drag events are passed to that controller.
Partial Class frmParametroRelCadastroCampo
    Implements SULibrary.ISUFormControlado(Of clrParametroRelCadastroCampo)

    Private glfControlador As clrParametroRelCadastroCampo

#Region "ISUFormControlador"

    Public Property HwndPai As Integer Implements SULibrary.ISUFormControlador.HwndPai
        Set(value As Integer)
            ' The value is stored only on the controller, so setting it first creates the
            ' controller if none exists.
            Controlador.HwndPai = value
        End Set
        Get
            Return Controlador.HwndPai
        End Get
    End Property
    Public ReadOnly Property Controlador As clrParametroRelCadastroCampo Implements SULibrary.ISUFormControlado(Of clrParametroRelCadastroCampo).Controlador
        Get
            ' Lazy creation means HwndPai, Form_Load and the drag handler all share one controller
            ' instance.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property
    Public Function CriaAssociaControlador() As clrParametroRelCadastroCampo Implements SULibrary.ISUFormControlado(Of clrParametroRelCadastroCampo).CriaAssociaControlador
        'Implementação da interface

        Return New clrParametroRelCadastroCampo(Me) With
        {
            .trgCampoBoletim = trgCampoBoletim
        }
    End Function
    Private Sub Form_Load()
        Me.Icon = mdiPrincipal.Icon
        Call Me.Controlador.Form_Load()
    End Sub

#End Region

    Private Sub Form_Shown(sender As Object, e As EventArgs)
        ' The handle passed here is read back from the controller, so HwndPai should already be
        ' assigned when this runs.
        SetWindowLong(Me.hWnd, -8, Me.HwndPai)
    End Sub

    Private Sub trgCampoBoletim_DragCell(Row As Integer, col As Short) Handles trgCampoBoletim.CellDrag
        ' The controller processes the dragged cell before the grid begins its drag operation.
        Controlador.trgCampoBoletim_DragCell(Row, col)
        Me.trgCampoBoletim.Drag(VBLibrary.VBRUN.DragConstants.vbBeginDrag)
    End Sub

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

End Class
