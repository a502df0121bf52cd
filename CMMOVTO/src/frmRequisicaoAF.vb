' Forwards the form's control and button-bar events to one controller object, which holds the
' actual behaviour. The controller is built lazily on first use of the Controlador property. It
' receives the form itself and references to its input boxes, labels, grid, picture box and button
' bar, so it can read and write those controls directly. Each handler below only calls the
' matching controller method, passing any by-reference arguments straight through so that changes
' the controller makes reach the event's caller.
#Region " Option & Imports "

Option Explicit On
Imports CM.Comum
Imports SULibrary
Imports SUControls

#End Region

Partial Class frmRequisicaoAF
    Implements SULibrary.ISUFormControlado(Of clrRequisicaoAF)

#Region " Controlador do Form "

    ''' <summary>
    ''' Cached controller. It stays Nothing until Controlador is first read, and after that every
    ''' handler shares this one instance and its state.
    ''' </summary>
    Private glfControlador As clrRequisicaoAF
    Public ReadOnly Property Controlador() As clrRequisicaoAF Implements SULibrary.ISUFormControlado(Of clrRequisicaoAF).Controlador
        Get
            ' Creates the controller on first access only, so later reads return the same object
            ' and the control references are bound once.
            IF (glfControlador Is Nothing) Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Builds a new controller on every call and does not store it. Only the Controlador getter
    ''' caches the result, so calling this directly yields a separate instance, not the one the
    ''' handlers use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrRequisicaoAF Implements SULibrary.ISUFormControlado(Of clrRequisicaoAF).CriaAssociaControlador
        ' The object initializer hands the controller these exact control instances. A control
        ' left out of this list is not passed to the controller through these properties.
        Return New clrRequisicaoAF(Me) With {
                .mskcdAlmoxarifado = mskcdAlmoxarifado,
                .mskdtMovimento = mskdtMovimento,
                .txtnrRequisicao = txtnrRequisicao,
                .mskdtEmissao = mskdtEmissao,
                .mskcdLocalReduzido = mskcdLocalReduzido,
                .mskcdProjeto = mskcdProjeto,
                .mskcdMaterial = mskcdMaterial,
                .txtqtdePedida = txtqtdePedida,
                .trgMaterial = trgMaterial,
                .txtsldQuantidade = txtsldQuantidade,
                .mskCdTanqueCombustivel = mskCdTanqueCombustivel,
                .sbbButtonBar = sbbButtonBar,
                .lbldsLocal = lbldsLocal,
                .lbldaMaterial = lbldaMaterial,
                .lbldsProjeto = lbldsProjeto,
                .lbldsAlmoxarifado = lbldsAlmoxarifado,
                .lblDsTanqueCombustivel = lblDsTanqueCombustivel,
                .picResto = picResto
        }
    End Function

#End Region

#Region " Handles dos Forms "
    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
        Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Controlador.mskcdMaterial_ButtonClick()
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef, so any change the controller makes to the typed character code flows back
    ''' to the control's KeyPress event.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    Private Sub mskcdProjeto_ButtonClick() Handles mskcdProjeto.ButtonClick
        Controlador.mskcdProjeto_ButtonClick()
    End Sub

    ''' <summary>
    ''' Custom button-bar actions arrive identified only by the string parEvento, which is passed
    ''' unchanged for the controller to interpret.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
        Controlador.txtnrRequisicao_ButtonClick()
    End Sub

    Private Sub mskCdTanqueCombustivel_ButtonClick() Handles mskCdTanqueCombustivel.ButtonClick
        Controlador.mskCdTanqueCombustivel_ButtonClick()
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
    ''' Cancel is ByRef, so whatever value the controller sets in it is seen by whoever calls this
    ''' routine.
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

    Private Sub mskcdMaterial_Enter() Handles mskcdMaterial.Enter
        Controlador.mskcdMaterial_Enter()
    End Sub

    ''' <summary>
    ''' VB names are case-insensitive, so the mixed casing of mskCdMaterial_Leave still binds to the
    ''' mskcdMaterial control and to the controller member of the same name.
    ''' </summary>
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub mskcdProjeto_Leave() Handles mskcdProjeto.Leave
        Controlador.mskcdProjeto_Leave()
    End Sub

    Private Sub mskCdTanqueCombustivel_Leave() Handles mskCdTanqueCombustivel.Leave
        Controlador.mskCdTanqueCombustivel_Leave()
    End Sub

    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter
        Controlador.mskdtEmissao_Enter()
    End Sub

    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
        Controlador.mskdtEmissao_Leave()
    End Sub

    Private Sub mskdtMovimento_Enter() Handles mskdtMovimento.Enter
        Controlador.mskdtMovimento_Enter()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Controlador.mskdtMovimento_Leave()
    End Sub


    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        Controlador.trgMaterial_DblClick()
    End Sub


    ''' <summary>
    ''' KeyCode and Shift are both ByRef, so the controller can change the key code or shift state
    ''' that the grid's KeyDown event sees afterwards.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub


    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
        Controlador.txtnrRequisicao_Leave()
    End Sub

    ''' <summary>
    ''' Like the other Leave handlers, this runs once focus moves off the field, so the controller
    ''' reads the quantity as finally typed.
    ''' </summary>
    Private Sub txtqtdePedida_Leave() Handles txtqtdePedida.Leave
        Controlador.txtqtdePedida_Leave()
    End Sub
#End Region

End Class
