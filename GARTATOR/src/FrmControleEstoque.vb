' Binds this form to a controller of type clrControleEstoque that does the actual work. Every
' control event the form handles, and the Load event, is forwarded to a method of the same name on
' the controller. The controller is created on first access and receives the form itself plus its
' product mask, product label, two grids, button bar and tab control, so it can read and change
' those controls directly. The form keeps no state beyond that single controller reference. Event
' arguments declared ByRef are passed straight through, so whatever the controller writes to them
' goes back to the control that raised the event.
Partial Class FrmControleEstoque
    Implements SULibrary.ISUFormControlado(Of clrControleEstoque)

    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the property is first read, so other
    ''' code here should go through the property rather than this field.
    ''' </summary>
    Private glfControlador As clrControleEstoque

    Public ReadOnly Property Controlador() As clrControleEstoque Implements SULibrary.ISUFormControlado(Of clrControleEstoque).Controlador
        Get
            ' The first read builds and wires the controller. Later reads return the same
            ' instance, so any state the controller keeps lasts for the life of the form.
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()
            Return glfControlador
        End Get

    End Property

    Public Function CriaAssociaControlador() As clrControleEstoque Implements SULibrary.ISUFormControlado(Of clrControleEstoque).CriaAssociaControlador
        ' The controls are captured by reference when this runs. If it ran before the designer
        ' code had created them, the controller would hold Nothing for each one. Load and control
        ' events only fire after the controls exist.
        Return New clrControleEstoque(Me) With {
            .mskcdProduto = mskcdProduto,
          .lblProduto = lblProduto,
          .trgMaterial = trgMaterial,
          .sbbButtonBar = sbbButtonBar,
          .trgParametrosMensais = trgParametrosMensais,
          .SuTab1 = SuTab1
        }
    End Function

    Private Sub Form_Load() Handles MyBase.Load
        ' The size is set before the controller's Form_Load is called, so that code sees the final
        ' dimensions.
        Me.Height = 4500
        Me.Width = 11100
        Controlador.Form_Load()
    End Sub

    Private Sub mskcdProduto_ButtonClick() Handles mskcdProduto.ButtonClick
        Controlador.mskcdProduto_ButtonClick()
    End Sub

    Private Sub mskcdProduto_Leave() Handles mskcdProduto.Leave
        Controlador.mskcdProduto_Leave()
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


    Private Sub trgMaterial_CellChange() Handles trgMaterial.CellChange
        Controlador.trgMaterial_CellChange()
    End Sub

    Private Sub trgMaterial_ButtonClick() Handles trgMaterial.ButtonClick
        Controlador.trgMaterial_ButtonClick()
    End Sub

    Private Sub trgMaterial_RowDelete(Row As Integer) Handles trgMaterial.RowDelete
        Controlador.trgMaterial_RowDelete(Row)
    End Sub

    Private Sub trgMaterial_RowInsert(Row As Integer) Handles trgMaterial.RowInsert
        Controlador.trgMaterial_RowInsert(Row)
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef, so any value the controller assigns replaces the key value the grid gets
    ''' back.
    ''' </summary>
    Private Sub trgMaterial_KeyPress(ByRef KeyAscii As Short) Handles trgMaterial.KeyPress
        Controlador.trgMaterial_KeyPress(KeyAscii)
    End Sub

    Private Sub trgMaterial_Leave() Handles trgMaterial.Leave
        Controlador.trgMaterial_Leave()
    End Sub

    ''' <summary>
    ''' All four arguments are ByRef. When the controller changes lin, col, Proxima or Cancel, the
    ''' grid raising CellWillChange sees the new values after this handler returns.
    ''' </summary>
    Private Sub trgMaterial_CellWillChange(ByRef lin As Integer, ByRef col As Short, ByRef Proxima As Boolean, ByRef Cancel As Boolean) Handles trgMaterial.CellWillChange
        Controlador.trgMaterial_CellWillChange(lin, col, Proxima, Cancel)
    End Sub

    Private Sub trgParametrosMensais_RowInsert(Row As Integer) Handles trgParametrosMensais.RowInsert
        Controlador.trgParametrosMensais_RowInsert(Row)
    End Sub

    Private Sub trgParametrosMensais_KeyPress(ByRef keyAscii As Short) Handles trgParametrosMensais.KeyPress
        Controlador.trgParametrosMensais_KeyPress(keyAscii)
    End Sub

    Private Sub trgParametrosMensais_ButtonClick() Handles trgParametrosMensais.ButtonClick
        Controlador.trgParametrosMensais_ButtonClick()
    End Sub

    Private Sub trgParametrosMensais_CellChange() Handles trgParametrosMensais.CellChange
        Controlador.trgParametrosMensais_CellChange()
    End Sub

    ''' <summary>
    ''' Same ByRef pass-through as the material grid. Values set on GoNext or Cancel return to
    ''' trgParametrosMensais.
    ''' </summary>
    Private Sub trgParametrosMensais_CellWillChange(ByRef Row As Integer, ByRef Col As Short, ByRef GoNext As Boolean, ByRef Cancel As Boolean) Handles trgParametrosMensais.CellWillChange
        Controlador.trgParametrosMensais_CellWillChange(Row, Col, GoNext, Cancel)
    End Sub

    Private Sub trgParametrosMensais_RowDelete(Row As Integer) Handles trgParametrosMensais.RowDelete
        Controlador.trgParametrosMensais_RowDelete(Row)
    End Sub

    ''' <summary>
    ''' This handler takes the standard sender and EventArgs, but the controller method takes no
    ''' arguments, so neither is forwarded.
    ''' </summary>
    Private Sub trgParametrosMensais_Leave(sender As Object, e As System.EventArgs) Handles trgParametrosMensais.Leave
        Controlador.trgParametrosMensais_Leave()
    End Sub

    Private Sub SuTab1_Enter(sender As Object, e As System.EventArgs) Handles SuTab1.Enter
        Controlador.SuTab1_Enter()
    End Sub

    Private Sub SuTab1_Click(ByRef value As Short) Handles SuTab1.Click
        Controlador.SuTab1_Click()
    End Sub

    'Obrigatório pelo Windows Form Designer.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Call InitializeComponent()
        Me.ObjectIsInitializing = False

    End Sub

End Class
