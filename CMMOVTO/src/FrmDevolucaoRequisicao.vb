' Builds the return-of-requisition form's behaviour by handing every user interaction to a
' controller object of type clrDevolucaoRequisicao. The form owns the controls, and the controller
' receives references to them so it can read and write the screen. Each event handler below only
' forwards to the controller method of the same name, passing any arguments through. The
' controller is created lazily on the first read of Controlador, which in practice happens when
' the first forwarded event, usually Load, fires.
Option Strict On
Option Explicit On

Imports System

Partial Friend Class frmDevolucaoRequisicao
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrDevolucaoRequisicao)

    ''' <summary>
    ''' Shadows hides any base-class member of the same name. Returns the cached controller,
    ''' creating it on first access, so every handler shares one instance.
    ''' </summary>
    Public Shadows ReadOnly Property Controlador() As Torravo.CM.clrDevolucaoRequisicao Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrDevolucaoRequisicao).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until Controlador is first read, then keeps the instance returned by
    ''' CriaAssociaControlador.
    ''' </summary>
    Private glfControlador As Torravo.CM.clrDevolucaoRequisicao

    ''' <summary>
    ''' Creates a controller bound to this form and copies the current control references into it.
    ''' The controls must already exist, or Nothing would be copied. Calling this directly returns a
    ''' fresh instance without replacing the cached one.
    ''' </summary>
    Public Overloads Function CriaAssociaControlador() As Torravo.CM.clrDevolucaoRequisicao Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrDevolucaoRequisicao).CriaAssociaControlador
        Return New Torravo.CM.clrDevolucaoRequisicao(Me) With {
            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
            .mskdtMovimento = Me.mskdtMovimento,
            .txtnrDevolucao = Me.txtnrDevolucao,
            .mskdtEmissao = Me.mskdtEmissao,
            .mskcdMotivo = Me.mskcdMotivo,
            .txtNumero = Me.txtNumero,
            .mskdtRequisicao = Me.mskdtRequisicao,
            .mskcdLocalReduzido = Me.mskcdLocalReduzido,
            .mskcdProjeto = Me.mskcdProjeto,
            .mskcdMaterial = Me.mskcdMaterial,
            .txtqtdeDevolvida = Me.txtqtdeDevolvida,
            .txtvlCustoMedio = Me.txtvlCustoMedio,
            .trgMaterial = Me.trgMaterial,
            .sbbButtonBar = Me.sbbButtonBar,
            .lblDsUnidade = Me.lblDsUnidade,
            .Label8 = Me.Label8,
            .picResto = Me.picResto}
    End Function

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
        Me.Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub

    ''' <summary>
    ''' The button bar reports actions that have no dedicated event through this one event, naming
    ''' them by string. The string is forwarded unchanged.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Me.Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    Private Sub txtnrDevolucao_ButtonClick() Handles txtnrDevolucao.ButtonClick
        Me.Controlador.txtnrDevolucao_ButtonClick()
    End Sub

    Private Sub mskcdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
        Me.Controlador.mskcdMaterial_ButtonClick()
    End Sub

    Private Sub mskcdMotivo_ButtonClick() Handles mskcdMotivo.ButtonClick
        Me.Controlador.mskcdMotivo_ButtonClick()
    End Sub

    Private Sub txtNumero_ButtonClick() Handles txtNumero.ButtonClick
        Me.Controlador.txtNumero_ButtonClick()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Me.Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime
        Me.Controlador.sbbButtonBar_Imprime()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Me.Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        Me.Controlador.Form_Load()
    End Sub

    Private Sub Form_Paint() Handles MyBase.Paint
        Me.Controlador.Form_Paint()
    End Sub

    ''' <summary>
    ''' Cancel is ByRef, so a value the controller assigns is seen by the code that raised Unload.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
        Me.Controlador.Form_Unload(Cancel)
    End Sub

    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
        Me.Controlador.mskcdAlmoxarifado_Leave()
    End Sub

    ''' <summary>
    ''' KeyAscii is ByRef, so the controller can change the key value the control receives
    ''' afterwards.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
        Me.Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub

    ''' <summary>
    ''' The handler's capitalisation differs from the control name. VB identifiers are
    ''' case-insensitive, so it still binds to mskcdMaterial.
    ''' </summary>
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
        Me.Controlador.mskCdMaterial_Leave()
    End Sub

    Private Sub MskcdMotivo_Leave() Handles mskcdMotivo.Leave
        Me.Controlador.MskcdMotivo_Leave()
    End Sub

    Private Sub mskdtEmissao_Enter() Handles mskdtEmissao.Enter
        Me.Controlador.mskdtEmissao_Enter()
    End Sub

    Private Sub mskdtEmissao_Leave() Handles mskdtEmissao.Leave
        Me.Controlador.mskdtEmissao_Leave()
    End Sub

    Private Sub mskdtMovimento_Leave() Handles mskdtMovimento.Leave
        Me.Controlador.mskdtMovimento_Leave()
    End Sub

    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
        Me.Controlador.trgMaterial_DblClick()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are passed ByRef, so changes made by the controller flow back to the
    ''' grid's caller.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
        Me.Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub

    Private Sub txtnrDevolucao_Leave() Handles txtnrDevolucao.Leave
        Me.Controlador.txtnrDevolucao_Leave()
    End Sub

    Private Sub txtNumero_Leave() Handles txtNumero.Leave
        Me.Controlador.txtNumero_Leave()
    End Sub

    ''' <summary>
    ''' The returned quantity is handed to the controller when focus leaves the field. Any checking
    ''' of the value happens there, not in the form.
    ''' </summary>
    Private Sub txtqtdeDevolvida_Leave() Handles txtqtdeDevolvida.Leave
        Me.Controlador.txtqtdeDevolvida_Leave()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
