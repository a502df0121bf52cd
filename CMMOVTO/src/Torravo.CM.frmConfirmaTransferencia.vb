''' <summary>
''' Every event handled here is passed straight to a controller object, and no handler does any work
''' of its own. The controller is created the first time Controlador is read. It receives the form
''' and direct references to its masked fields, grids, button bar, tab and notes box, so the
''' controller reads and updates those controls itself. Each handler goes through Controlador, so
''' whichever event fires first creates the controller, and later events reuse that same instance
''' and its state.
''' </summary>
Friend Class frmConfirmaTransferencia
    Implements SULibrary.ISUFormControlado(Of clrConfirmaTransferencia)

    ''' <summary>
    ''' Holds the one controller the handlers share. It stays Nothing until Controlador is first
    ''' read.
    ''' </summary>
    Private glfControlador As clrConfirmaTransferencia
    ''' <summary>
    ''' The first read builds the controller through CriaAssociaControlador and caches it. Later
    ''' reads return the cached instance, so controller state carries over from one event to the
    ''' next.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrConfirmaTransferencia Implements SULibrary.ISUFormControlado(Of clrConfirmaTransferencia).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Each call builds a new controller, passes the form to its constructor and copies the current
    ''' control references into its properties. A controller made by calling this directly is
    ''' separate from the cached one that the handlers use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrConfirmaTransferencia Implements SULibrary.ISUFormControlado(Of clrConfirmaTransferencia).CriaAssociaControlador

        Return New clrConfirmaTransferencia(Me) With {.mskcdAlmoxarifado = mskcdAlmoxarifado, _
             .mskcdAlmoxarifadoOrigem = mskcdAlmoxarifadoOrigem, _
             .msknrTransf = msknrTransf, _
             .trgTransferencias = trgTransferencias, _
             .trgMaterial = trgMaterial, _
             .mskdtMovimento = mskdtMovimento, _
             .sbbButtonBar = sbbButtonBar, _
             .mskdtEmissao = mskdtEmissao, _
             .txtnrAutorizacao = txtnrAutorizacao, _
             .ocxTab = ocxTab, _
             .txtObservacao = txtObservacao}
    End Function

    ''' <summary>
    ''' The button bar centres the form before the controller's load logic runs. If no earlier event
    ''' has read Controlador, this call creates the controller.
    ''' </summary>
    Private Sub Form_Load()
        sbbButtonBar.CenterForm()
        Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdAlmoxarifadoOrigem_ButtonClick() Handles mskcdAlmoxarifadoOrigem.ButtonClick
        Controlador.mskcdAlmoxarifadoOrigem_ButtonClick()
    End Sub

    Private Sub mskcdAlmoxarifadoOrigem_Leave() Handles mskcdAlmoxarifadoOrigem.Leave
        Controlador.mskcdAlmoxarifadoOrigem_Leave()
    End Sub

    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
        Controlador.mskdtEmissao_Leave()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub

    Private Sub msknrTransf_Leave() Handles msknrTransf.Leave
        Controlador.msknrTransf_Leave()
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
    ''' The event name is passed unchanged, so the controller picks which extra button-bar action to
    ''' run.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    ''' <summary>
    ''' Value is ByRef, so the tooltip text the controller sets flows back to the grid through this
    ''' handler.
    ''' </summary>
    Private Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip
        Controlador.trgMaterial_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    ''' <summary>
    ''' All four arguments are ByRef, so the controller can replace the cell value or set Cancel,
    ''' and the grid sees those changes.
    ''' </summary>
    Private Sub trgMaterial_CellValidate(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgMaterial.CellValidate
        Controlador.trgMaterial_CellValidate(Row, col, Value, Cancel)
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so whatever the controller sets is returned to the grid.
    ''' </summary>
    Private Sub trgTransferencias_ClickOnPoint(ByVal Row As Integer, ByVal col As Short, ByVal Botao As Short, ByRef Cancel As Boolean) Handles trgTransferencias.ClickOnPoint
        Controlador.trgTransferencias_ClickOnPoint(Row, col, Botao, Cancel)
    End Sub

    Private Sub trgTransferencias_Leave() Handles trgTransferencias.Leave
        Controlador.trgTransferencias_Leave()
    End Sub

    Private Sub txtnrAutorizacao_ButtonClick() Handles txtnrAutorizacao.ButtonClick
        Controlador.txtnrAutorizacao_ButtonClick()
    End Sub

    Private Sub txtnrAutorizacao_Leave() Handles txtnrAutorizacao.Leave
        Controlador.txtnrAutorizacao_Leave()
    End Sub

    ''' <summary>
    ''' Only this handler and txtObservacao_Leave forward sender and e. The other Leave handlers
    ''' call the controller with no arguments.
    ''' </summary>
    Private Sub trgMaterial_Leave(sender As Object, e As System.EventArgs) Handles trgMaterial.Leave
        Controlador.trgMaterial_Leave(sender, e)
    End Sub

    Private Sub txtObservacao_Leave(sender As Object, e As System.EventArgs) Handles txtObservacao.Leave
        Controlador.txtObservacao_Leave(sender, e)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

End Class
