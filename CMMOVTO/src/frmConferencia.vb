' Wires the conference form's controls to a clrConferencia controller, which is created on first
' use and handed the form plus references to its date box, button bar, grids, text boxes and
' numeric mask. Each load, paint, unload, grid and button-bar event is forwarded to the controller
' method of the same name. Filter-grid cell validation is forwarded only when focus is not on the
' button bar.
Partial Friend Class frmConferencia
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrConferencia)

    Private glfControlador As clrConferencia

    ReadOnly Property Controlador As clrConferencia Implements SULibrary.ISUFormControlado(Of clrConferencia).Controlador
        Get
            ' The controller is built on first access and reused by every later event, so every
            ' handler shares one set of state.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Function CriaAssociaControlador() As clrConferencia Implements SULibrary.ISUFormControlado(Of clrConferencia).CriaAssociaControlador
        ' The With initializer copies control references at creation time, so this should first
        ' run after InitializeComponent has created the controls, or the controller fields stay
        ' Nothing.
        Return New clrConferencia(Me) With {
                    .mskdtConferencia = Me.mskdtConferencia,
                    .sbbButtonBar = Me.sbbButtonBar,
                    .trgNotaFiscal = Me.trgNotaFiscal,
                    .trgItemsNota = Me.trgItemsNota,
                    .txtdsResponsavel = Me.txtdsResponsavel,
                    .trgFiltros = Me.trgFiltros,
                    .txtnrEmpenho = Me.txtnrEmpenho,
                    .mskValidaNumerico = Me.mskValidaNumerico
        }
    End Function


    Private Sub Form_Load()
        Me.Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Me.Controlador.Form_Paint()
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
        ' Cancel is passed on ByRef, so any value the controller sets returns to the unload
        ' caller.
        Me.Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskdtConferencia_Leave() Handles mskdtConferencia.Leave
        Me.Controlador.mskdtConferencia_Leave()
    End Sub

    Private Sub sbbButtonBar_Consulta() Handles sbbButtonBar.Consulta
        Me.Controlador.sbbButtonBar_Consulta()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Me.Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub trgFiltros_RowDelete(ByVal Row As Integer) Handles trgFiltros.RowDelete
        Me.Controlador.trgFiltros_RowDelete(Row)
    End Sub

    Private Sub trgFiltros_RowInsert(ByVal Row As Integer) Handles trgFiltros.RowInsert
        Me.Controlador.trgFiltros_RowInsert(Row)
    End Sub

    Private Sub trgFiltros_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgFiltros.CellValidate
        ' When focus has moved to the button bar, the cell is not validated and Cancel stays
        ' unchanged.
        If Not (CObj(Me.ActiveControl).hWnd = sbbButtonBar.hWnd) Then
            Me.Controlador.trgFiltros_CellValidate(Row, col, Value, Cancel)
        End If
    End Sub


    Private Sub trgNotaFiscal_RowChange() Handles trgNotaFiscal.RowChange
        Me.Controlador.trgNotaFiscal_RowChange()

    End Sub

    Private Sub trgNotaFiscal_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgNotaFiscal.CellValidate
        Me.Controlador.trgNotaFiscal_CellValidate(Row, col, Value, Cancel)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
