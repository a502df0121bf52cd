' Connects this table-maintenance form to a clrTabelas controller that does the actual work. The
' controller is created lazily on first use and is handed references to the form's controls. Each
' event handler here forwards to the matching controller method. Before forwarding a change to
' txtTipoTabela, the handler sets the help context and window size for the table type.
Option Strict Off

Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports System.Windows.Forms
Imports System.Drawing

Partial Friend Class frmTabelas
    Inherits SUForm
    Implements ISUFormControlado(Of clrTabelas)

    ''' <summary>
    ''' Holds the cached controller, which stays Nothing until the Controlador property first builds
    ''' it. Handlers read it only through Controlador.
    ''' </summary>
    Private glfControlador As clrTabelas

    Public ReadOnly Property Controlador() As clrTabelas Implements ISUFormControlado(Of clrTabelas).Controlador
        Get
            ' Lazy creation means whichever handler runs first builds the controller, so no
            ' separate setup call is needed before events fire.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrTabelas Implements ISUFormControlado(Of clrTabelas).CriaAssociaControlador
        ' Passes the form itself plus its own control instances, so the controller reads and
        ' changes the same controls the user sees. A control the controller needs must be added to
        ' this initializer, or its member on the controller stays unset.
        Return New clrTabelas(Me) With {
            .txtTipoTabela = txtTipoTabela,
            .mskcdTabela = mskcdTabela,
            .dsTabela = dsTabela,
            .mskUnidadeGestora = mskUnidadeGestora,
            .chkTransferencia = chkTransferencia,
            .sbbButtonBar = sbbButtonBar,
            .mskdtBloqueio = mskdtBloqueio,
            .fraParametrosControle = fraParametrosControle,
            .mskNumeroMesesEstoqueMaximo = mskNumeroMesesEstoqueMaximo,
            .mskNumeroMesesEstoqueMinimo = mskNumeroMesesEstoqueMinimo,
            .mskNumeroMesesCalculoMediaConsumo = mskNumeroMesesCalculoMediaConsumo
        }
    End Function

#Region "Execução do Método chkTransferencia_Click a partir da Classe de Controle"
    Private Sub chkTransferencia_Click() Handles chkTransferencia.Click
        Controlador.chkTransferencia_Click()
    End Sub
#End Region
#Region "Execução do Método mskcdTabela_ButtonClick a partir da Classe de Controle"
    Private Sub mskcdTabela_ButtonClick() Handles mskcdTabela.ButtonClick
        Controlador.mskcdTabela_ButtonClick()
    End Sub
#End Region
#Region "Execução do Método mskUnidadeGestora_ClickButton a partir da Classe de Controle"
    Private Sub mskUnidadeGestora_ClickButton() Handles mskUnidadeGestora.ButtonClick
        Controlador.mskUnidadeGestora_ButtonClick()
    End Sub
#End Region
#Region "Execução do Método mskUnidadeGestora_Leave a partir da Classe de Controle"
    Private Sub mskUnidadeGestora_Leave() Handles mskUnidadeGestora.Leave
        Controlador.mskUnidadeGestora_Leave()
    End Sub
#End Region
#Region "Execução do Método sbbButtonBar_Exclui a partir da Classe de Controle"
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub
#End Region
#Region "Execução do Método sbbButtonBar_Grava a partir da Classe de Controle"
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub
#End Region
#Region "Execução do Método sbbButtonBar_Limpa a partir da Classe de Controle"
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub
#End Region
#Region "Execução do Método dsTabela_Leave a partir da Classe de Controle"
    Private Sub dsTabela_Leave() Handles dsTabela.Leave
        Controlador.dsTabela_Leave()
    End Sub
#End Region
#Region "Execução do Método Form_Load a partir da Classe de Controle"
    Private Sub Form_Load()
        Controlador.Form_Load()
    End Sub
#End Region
#Region "Execução do Método Form_Unload a partir da Classe de Controle"
    ''' <summary>
    ''' Cancel is passed ByRef, so a value the controller assigns flows back to this method's
    ''' caller.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
        Controlador.Form_Unload(Cancel)
    End Sub
#End Region
#Region "Execução do Método mskcdTabela_Leave a partir da Classe de Controle"
    Private Sub mskcdTabela_Leave() Handles mskcdTabela.Leave
        Controlador.mskcdTabela_Leave()
    End Sub
#End Region
#Region "Execução do Método txtTipoTabela_Change a partir da Classe de Controle"
    Private Sub txtTipoTabela_Change() Handles txtTipoTabela.Change
        ' Matching is on the exact text, so any other value, including an empty string or a
        ' different letter case, leaves the help context and size as they were. ALMOXARIFADO is
        ' the only case with the taller 4710 height, while CATEGORIA is the only one with the
        ' narrower 7140 width.
        Select Case txtTipoTabela.Text
            Case "MOTIVO"
                Me.HelpContextID = 107000000
                Me.Height = 2010
                Me.Width = 7710
            Case "CATEGORIA"
                Me.HelpContextID = 109020000
                Me.Height = 2010
                Me.Width = 7140
            Case "ALMOXARIFADO"
                Me.HelpContextID = 101000000
                Me.Height = 4710
                Me.Width = 7710
            Case "PROJETO"
                Me.HelpContextID = 108000000
                Me.Height = 2010
                Me.Width = 7710

        End Select
        ' This call comes after the size and help context are set, so the controller always runs
        ' against the already adjusted form.
        Call Controlador.txtTipoTabela_Change()
    End Sub
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
