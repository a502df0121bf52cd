' Each event handler in this form forwards its event, with unchanged arguments, to a clrAcertoVenc
' controller, so the form's behavior is decided there rather than here. The controller is created
' on the first read of Controlador and cached, so every handler works with one shared instance. At
' creation it gets the form itself plus references to the masked inputs, labels, grid, button bar
' and focus text box it needs. Form_Load, Form_Paint and Form_Unload have no Handles clause, so
' they run only when something calls them. ByRef arguments such as Cancel and Value are passed
' through, so the controller's assignments reach the event's caller.
Partial Friend Class frmAcertoVenc

    Implements SULibrary.ISUFormControlado(Of clrAcertoVenc)

    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the property is first read, and after
    ''' that it holds the cached controller, because nothing in this class sets it again.
    ''' </summary>
    Private glfControlador As clrAcertoVenc
    ReadOnly Property Controlador() As clrAcertoVenc Implements SULibrary.ISUFormControlado(Of clrAcertoVenc).Controlador
        Get
            ' Creates the controller lazily. The first access builds it, and later accesses return
            ' the same object, so state the controller keeps carries over between events.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrAcertoVenc Implements SULibrary.ISUFormControlado(Of clrAcertoVenc).CriaAssociaControlador
        ' The controls are assigned through an object initializer after the constructor runs, so
        ' inside the constructor only the form reference is available. Calling this function
        ' directly builds a second controller that is not stored in glfControlador.
        Return New clrAcertoVenc(Me) With {.mskcdMaterial = mskcdMaterial, _
                                           .mskcdAlmoxarifado = mskcdAlmoxarifado, _
                                           .mskdtMovimento = mskdtMovimento, _
                                           .lblCustoMedio = lblCustoMedio, _
                                           .mskAlterarSaldo = mskAlterarSaldo, _
                                           .msknrAcerto = msknrAcerto, _
                                           .mskcdMotivo = mskcdMotivo, _
                                           .lblSaldo = lblSaldo, _
                                           .trgMaterial = trgMaterial, _
                                           .msksldQuantidade = msksldQuantidade, _
                                           .sbbButtonBar = sbbButtonBar, _
                                           .lblGLFControle = lblGLFControle, _
                                           .txtfoco = txtfoco}
    End Function

    ''' <summary>
    ''' With no Handles clause, this does not fire on the form's Load event by itself. It forwards
    ''' only when invoked.
    ''' </summary>
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so a value the controller sets is seen by whoever called this method.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskAlterarSaldo_Leave() Handles mskAlterarSaldo.Leave
        Controlador.mskAlterarSaldo_Leave()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskcdMotivo_ButtonClick() Handles mskcdMotivo.ButtonClick
        Controlador.mskcdMotivo_ButtonClick()
    End Sub

    Private Sub MskcdMotivo_Leave() Handles mskcdMotivo.Leave
        Controlador.MskcdMotivo_Leave()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub

    Private Sub msknrAcerto_ButtonClick() Handles msknrAcerto.ButtonClick
        Controlador.msknrAcerto_ButtonClick()
    End Sub

    Private Sub msknrAcerto_Leave() Handles msknrAcerto.Leave
        Controlador.msknrAcerto_Leave()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    ''' <summary>
    ''' parEvento is passed through untouched, and the controller decides what each event name
    ''' means.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub trgMaterial_CellChange() Handles trgMaterial.CellChange
        Controlador.trgMaterial_CellChange()
    End Sub

    Private Sub trgMaterial_ButtonClickExt(ByVal Col As Short) Handles trgMaterial.ButtonClickExt
        Controlador.trgMaterial_ButtonClickExt(Col)
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so a value the controller sets is returned to the grid's event.
    ''' </summary>
    Private Sub trgMaterial_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgMaterial.ClickOnPoint
        Controlador.trgMaterial_ClickOnPoint(Row, col, Botao, Cancel)
    End Sub

    Private Sub trgMaterial_ColumnChange() Handles trgMaterial.ColumnChange
        Controlador.trgMaterial_ColumnChange()
    End Sub

    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
        Controlador.trgMaterial_RowDelete(Row)
    End Sub

    Private Sub trgMaterial_RowInsert(ByVal Row As Integer) Handles trgMaterial.RowInsert
        Controlador.trgMaterial_RowInsert(Row)
    End Sub

    ''' <summary>
    ''' Value is ByRef, so whatever the controller assigns is returned to the grid as the tooltip
    ''' result.
    ''' </summary>
    Private Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal Col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip
        Controlador.trgMaterial_FetchToolTip(Row, Col, ColumnText, Value)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()

        'This call is required by the Windows Form Designer.
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

End Class
