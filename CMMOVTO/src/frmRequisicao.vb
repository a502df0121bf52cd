' Binds a data-entry form to a clrRequisicao controller that holds its behaviour. The controller
' is built on first use of Controlador, which hands it references to the form's input boxes, grid,
' checkboxes, panels, tab control and button bar. Each event handler then forwards its arguments
' unchanged to the controller method of matching name. Because this wiring happens at first
' access, the controls must already exist by then. Form_Load adds the only local logic: two panel
' colours and the conditional hiding of txtsldQuantidade.
Imports SULibrary.SUGlobais
Imports CM.Comum
Imports Torravo.Financeiro
Imports [AS].Comum

Partial Friend Class frmRequisicao
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRequisicao)

    ''' <summary>
    ''' Cached controller. It stays Nothing until Controlador is first read, and after that the same
    ''' instance serves every event for the life of the form.
    ''' </summary>
    Private glfControlador As clrRequisicao

    ''' <summary>
    ''' Lazy getter. The first call builds and wires the controller through CriaAssociaControlador,
    ''' and later calls return the cached one, so no handler has to create it.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrRequisicao Implements SULibrary.ISUFormControlado(Of clrRequisicao).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Builds a new controller on every call, passing the form to its constructor and then
    ''' assigning each control reference. Calling it directly instead of through Controlador would
    ''' give a second controller that is not stored in glfControlador.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRequisicao Implements SULibrary.ISUFormControlado(Of clrRequisicao).CriaAssociaControlador
        Dim objControlador As New clrRequisicao(Me)
        objControlador.mskcdAlmoxarifado = mskcdAlmoxarifado
        objControlador.mskdtMovimento = mskdtMovimento
        objControlador.txtnrRequisicao = txtnrRequisicao
        objControlador.mskdtEmissao = mskdtEmissao
        objControlador.mskcdLocalReduzido = mskcdLocalReduzido
        objControlador.mskcdProjeto = mskcdProjeto
        objControlador.mskcdMaterial = mskcdMaterial
        objControlador.txtqtdePedida = txtqtdePedida
        objControlador.txtsldQuantidade = txtsldQuantidade
        objControlador.chkManterDigitacao = chkManterDigitacao
        objControlador.trgMaterial = trgMaterial
        objControlador.chkClasse = chkClasse
        objControlador.chkEntregaImediata = chkEntregaImediata
        objControlador.picResto = picResto
        objControlador.ocxTab = ocxTab
        objControlador.chkLocal = chkLocal
        objControlador.lbldaMaterial = lbldaMaterial
        objControlador.lblDsUnidade = lblDsUnidade
        objControlador.sbbButtonBar = sbbButtonBar
        objControlador.txtObservacao = txtObservacao
        objControlador.chkOrdena = chkOrdena
        objControlador.picItem = picItem
        objControlador.picObs = picObs
        Return objControlador
    End Function

    ''' <summary>
    ''' Handlers from here on are thin forwards to the controller methods of matching name.
    ''' Form_Load is the only one that adds steps of its own.
    ''' </summary>
    Private Sub chkEntregaImediata_Click() Handles chkEntregaImediata.Click
        Controlador.chkEntregaImediata_Click()
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub

    Private Sub mskcdLocalReduzido_Enter() Handles mskcdLocalReduzido.Enter
        Controlador.mskcdLocalReduzido_Enter()
    End Sub

    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskCdMaterial_ButtonClick()
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef and passed straight through, so any value the controller leaves in it is
    ''' what the control gets back.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    Private Sub mskcdProjeto_ButtonClick() Handles mskcdProjeto.ButtonClick
        Controlador.mskcdProjeto_ButtonClick()
    End Sub

    Private Sub mskcdProjeto_Enter() Handles mskcdProjeto.Enter
        Controlador.mskcdProjeto_Enter()
    End Sub

    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
        Controlador.trgMaterial_RowDelete(Row)
    End Sub

    ''' <summary>
    ''' Value is ByRef, so whatever the controller leaves in it is returned to the grid.
    ''' </summary>
    Private Sub trgMaterial_FetchToolTip(ByVal Row As Integer, ByVal col As Short, ByVal ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip
        Controlador.trgMaterial_FetchToolTip(Row, col, ColumnText, Value)
    End Sub

    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
        Controlador.txtnrRequisicao_ButtonClick()
    End Sub

    ''' <summary>
    ''' OutrosEventos carries only a string, which is forwarded for the controller to interpret.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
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

    Private Sub Form_Load()
        ' The controller's load logic runs before the colour settings below, so these two panel
        ' colours take effect after it.
        Controlador.Form_Load()
        Me.picItem.BackColor = System.Drawing.SystemColors.Control
        Me.picObs.BackColor = System.Drawing.SystemColors.Control
        ' When funNrserie returns True for this fixed string, txtsldQuantidade is hidden.
        ' Otherwise its visibility is left as the designer and controller set it.
        If funNrserie("09871029902") Then txtsldQuantidade.Visible = False
    End Sub

    Private Sub Form_Paint()
        Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so a value the controller sets is passed back to the caller of Form_Unload.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
        Controlador.mskcdLocalReduzido_Leave()
    End Sub

    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskcdProjeto_Leave() Handles mskcdProjeto.Leave
        Controlador.mskcdProjeto_Leave()
    End Sub

    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter
        Controlador.mskdtEmissao_Enter()
    End Sub

    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
        Controlador.mskdtEmissao_Leave()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub

    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        Controlador.trgMaterial_DblClick()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are both ByRef, so the controller's changes to them return to the grid.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtnrRequisicao_KeyPress(ByRef KeyAscii As Short) Handles txtnrRequisicao.KeyPress
        Controlador.txtnrRequisicao_KeyPress(KeyAscii)
    End Sub

    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Controlador.txtnrRequisicao_Leave()
    End Sub

    Private Sub txtObservacao_KeyPress(ByRef KeyAscii As Short) Handles txtObservacao.KeyPress
        Controlador.txtObservacao_KeyPress(KeyAscii)
    End Sub

    Private Sub txtObservacao_Leave() Handles txtObservacao.Leave
        Controlador.txtObservacao_Leave()
    End Sub

    ''' <summary>
    ''' Passes no value. The controller holds its own reference to txtqtdePedida, assigned in
    ''' CriaAssociaControlador.
    ''' </summary>
    Private Sub txtqtdePedida_Leave() Handles txtqtdePedida.Leave
        Controlador.txtqtdePedida_Leave()
    End Sub
End Class
