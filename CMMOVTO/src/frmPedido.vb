' Binds the order entry form to a clrPedido controller that holds all of its behaviour. The form
' hands the controller itself plus references to its input boxes, material grid, buttons, button
' bar and panels. From then on, each event handler here just calls the controller method of the
' same name with the same arguments. The controller is built lazily on first access to
' Controlador, so whichever handler runs first creates it and that one instance serves every later
' event.
Option Explicit On

Imports Torravo.CM.clrPedido
Imports SULibrary
Imports SUControls

Partial Class frmPedido
    Implements ISUFormControlado(Of clrPedido)

    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the first access and is never reset
    ''' anywhere in this class.
    ''' </summary>
    Private glfControlador As clrPedido
    Public ReadOnly Property Controlador As clrPedido Implements ISUFormControlado(Of clrPedido).Controlador
        Get
            ' Creation is deferred to this point, so the controls must already exist when the
            ' first access happens. Their references are assigned into the controller at that
            ' moment.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Returns a fresh controller on every call. Going through Controlador instead calls it once
    ''' and caches the result; calling it directly elsewhere would leave events split across
    ''' separate controllers with separate state.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrPedido Implements ISUFormControlado(Of clrPedido).CriaAssociaControlador
        ' The With initializer sets these members only after the constructor has finished. The
        ' constructor therefore receives just the form and cannot rely on any of the control
        ' references listed here.
        Return New clrPedido(Me) With { _
                            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado, _
                            .txtnrPedido = Me.txtnrPedido, _
                            .mskdtEmissao = Me.mskdtEmissao, _
                            .txtnrRequisicao = Me.txtnrRequisicao, _
                            .mskcdMaterial = Me.mskcdMaterial, _
                            .txtqtdePedida = Me.txtqtdePedida, _
                            .trgMaterial = Me.trgMaterial, _
                            .cmdCancelar = Me.cmdCancelar, _
                            .SSPanel1 = Me.SSPanel1, _
                            .cmdGrava = Me.cmdGrava, _
                            .sbbButtonBar = Me.sbbButtonBar, _
                            .mskcdOrgao = Me.mskcdOrgao, _
                            .mskcdLocalReduzido = Me.mskcdLocalReduzido, _
                            .lbldaMaterial = Me.lbldaMaterial, _
                            .lblDsUnidade = Me.lblDsUnidade, _
                            .txtDsPrazo = Me.txtDsPrazo, _
                            .txtDsGarantia = Me.txtDsGarantia, _
                            .picResto = Me.picResto _
                        }
    End Function
    ''' <summary>
    ''' This handler and all those below it only delegate. Saving, lookups, checks on leaving a
    ''' field and grid editing are all done by the controller.
    ''' </summary>
    Private Sub cmdCancelar_Click() Handles cmdCancelar.Click
           Controlador.cmdCancelar_Click()
    End Sub
    Private Sub cmdGrava_Click() Handles cmdGrava.Click
           Controlador.cmdGrava_Click()
    End Sub
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
           Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
           Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub
    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
           Controlador.mskcdLocalReduzido_Leave()
    End Sub
    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
           Controlador.mskcdMaterial_ButtonClick()
    End Sub
    Private Sub mskcdOrgao_ButtonClick() Handles mskcdOrgao.ButtonClick
           Controlador.mskcdOrgao_ButtonClick()
    End Sub
    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
           Controlador.mskcdOrgao_Leave()
    End Sub
    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
           Controlador.trgMaterial_RowDelete(Row)
    End Sub
    ''' <summary>
    ''' Value is ByRef, so any text assigned to it during this call goes back to the grid's caller
    ''' of FetchToolTip.
    ''' </summary>
    Private Sub trgMaterial_FetchToolTip(Row As Integer, col As Short, ColumnText As String, ByRef Value As String) Handles trgMaterial.FetchToolTip
           Controlador.trgMaterial_FetchToolTip(Row, col, ColumnText, Value)
    End Sub
    Private Sub txtnrPedido_ButtonClick() Handles txtnrPedido.ButtonClick
           Controlador.txtnrPedido_ButtonClick()
    End Sub
    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
           Controlador.txtnrRequisicao_ButtonClick()
    End Sub
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
           Controlador.sbbButtonBar_Exclui()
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
           Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint()
           Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so any value set through it while the controller runs is visible to
    ''' whatever raised the unload.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
           Controlador.Form_Unload(Cancel)
    End Sub
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
           Controlador.mskcdAlmoxarifado_Leave()
    End Sub
    ''' <summary>
    ''' KeyAscii is ByRef, so a change made to it during the call reaches the code that raised the
    ''' key press.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
           Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
           Controlador.mskCdMaterial_Leave()
    End Sub
    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
           Controlador.mskdtEmissao_Leave()
    End Sub
    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
           Controlador.trgMaterial_DblClick()
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are both ByRef and passed straight on, so any change to them reaches the
    ''' grid's caller.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub
    Private Sub txtDsGarantia_Leave() Handles txtDsGarantia.Leave
           Controlador.txtDsGarantia_Leave()
    End Sub
    Private Sub txtDsPrazo_Leave() Handles txtDsPrazo.Leave
           Controlador.txtDsPrazo_Leave()
    End Sub
    Private Sub txtnrPedido_Leave() Handles txtnrPedido.Leave
           Controlador.txtnrPedido_Leave()
    End Sub
    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
           Controlador.txtnrRequisicao_Leave()
    End Sub
    ''' <summary>
    ''' The quantity box is the only control whose Enter event is forwarded, in addition to its
    ''' Leave event.
    ''' </summary>
    Private Sub txtqtdePedida_Enter() Handles txtqtdePedida.Enter
           Controlador.txtqtdePedida_Enter()
    End Sub
    Private Sub txtqtdePedida_Leave() Handles txtqtdePedida.Leave
           Controlador.txtqtdePedida_Leave()
    End Sub
End Class
