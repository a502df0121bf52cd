' A data-entry form whose event handlers do no work of their own: each one forwards to a clrDoacao
' controller and passes its arguments through unchanged. The controller is created on first use of
' the Controlador property, which hands it this form and references to its input controls, grid,
' labels and button bar. Because the controller holds the very controls the form shows, it reads
' and writes the screen directly. The only logic kept in the form itself is resizing on the
' immediate-application check box.
Imports System.Math
Imports System.Convert
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports TIPO = SULibrary.clsDadoType.FieldTypes
Imports LITERAL = [AS].Comum.modXLIB.enumLiteral
#If EnvironmentTest = "True" Then
Imports Torravo.Financeiro.Test
#Else
Imports Torravo.Financeiro
#End If

''' <summary>
''' Implementing ISUFormControlado ties this form to a single controller type, exposed through the
''' Controlador property and built by CriaAssociaControlador.
''' </summary>
Friend Class frmDoacao
    Inherits SUForm
Implements ISUFormControlado(Of clrDoacao)
#Region "Variáveis"
    Private snpxRef As DAORecordset
    Private snpMaterial As DAORecordset
    Private snpMovimento As DAORecordset
    Private snpSaldoLocalFisico As DAORecordset
    Private snpMaterialVencimento As DAORecordset
    Private snpMovimentoVencimento As DAORecordset
    Private snpMovimentoLocalFisico As DAORecordset

    Private locPrimeiraVez As Short
    ''' <summary>
    ''' Fields typed As Object are late-bound and start as Nothing until assigned.
    ''' </summary>
    Private locData As Object
    Private locnrLancamento As Double
    Private locAplicacao As Short
    Private locCustoMedio As Object
    Private locsldQuantidade As Decimal
    Private locSldValor As Decimal
    Private locIndice As Short
    Private locContador As Short
    Private locNrRequisicao As String
    Private locEventoAplic As Integer
    ''' <summary>
    ''' These arrays are declared without bounds, so they stay Nothing until they are ReDim'd;
    ''' reading their length before that would fail.
    ''' </summary>
    Private locMaterial() As Global.CM.Comum.typMaterialRequisicao
    Private locMaterialDeletado() As Global.CM.Comum.typMaterialRequisicao
    Private locMaterialVencimento() As [AS].Comum.glbTabMaterial
    Private locMaterialLocalFisico() As Global.CM.Comum.typMaterialLocalFisico
    Private locEvento As Integer
    Private locIncluiMaterialFornecedor As Short
    Private locBloqueado As Short
    Private locLoteLocal() As [AS].Comum.glbTabMaterial
    Private locLoteLocalAuxiliar() As [AS].Comum.glbTabMaterial
    Private locAplicacaoImediata() As Global.CM.Comum.typAplicacaoImediata
    Private locinExcluirLinha As Boolean
    Private glfEngrenagemCM As Global.CM.Comum.clsEngrenagemCM
    Private glfIntegradoCP As Boolean
    Private locvlCustoMedioContabilizado As Object
    Private locMensagem As String
    Private locCdUg As Integer
    Private locHistorico As String
    Private glfFornecedor As [AS].Comum.clsFornecedor
#End Region
#Region "Objeto de Controle"
    ''' <summary>
    ''' Stays Nothing until Controlador is first read.
    ''' </summary>
    Private _controlador As clrDoacao
    Public ReadOnly Property Controlador() As clrDoacao Implements ISUFormControlado(Of clrDoacao).Controlador
        Get
            ' Lazy creation means whichever handler fires first, usually load, builds the
            ' controller, and every later call reuses the same instance. Calling
            ' CriaAssociaControlador directly would build a second controller that is not stored
            ' here.
            If _controlador Is Nothing Then _controlador = CriaAssociaControlador()
            Return _controlador
        End Get
    End Property
#End Region
#Region "Eventos do Designer"

    ''' <summary>
    ''' The controller handles the click before the resize, so the height reflects the check box
    ''' Value after the controller has run.
    ''' </summary>
    Private Sub chkAplicacaoImediata_Click() Handles chkAplicacaoImediata.Click
    Controlador.chkAplicacaoImediata_Click()
    ' Example: checked gives a height of 467, which reveals the extra area for immediate
    ' application; unchecked shrinks the form back to 380.
    If chkAplicacaoImediata.Value Then
        Me.Height = 467
           ' When the global pending-requisition flag is False, txtrecebefoco is taken out of the
           ' Tab order. The unchecked branch never sets TabStop back, so once turned off it stays
           ' off for the life of the form.
           If Not [AS].Comum.modXLIB.glbinRequisicaoPendente Then
                 txtrecebefoco.TabStop = False
           End If
    Else
        Me.Height = 380
    End If
    End Sub

    Private Sub mskcdAlmoxarifado_ButtonClick() Handles mskcdAlmoxarifado.ButtonClick
    Controlador.mskcdAlmoxarifado_ButtonClick()
    End Sub
    
    Private Sub mskcdCFOP_ButtonClick() Handles mskcdCFOP.ButtonClick
    Controlador.mskcdCFOP_ButtonClick()
    End Sub
    
    Private Sub mskcdCFOP_Leave() Handles mskcdCFOP.Leave
    Controlador.mskcdCFOP_Leave()
    End Sub
    
    Private Sub mskcdFornecedor_ButtonClick() Handles mskcdFornecedor.ButtonClick
    Controlador.mskcdFornecedor_ButtonClick()
    End Sub
    
    Private Sub mskcdLocalReduzido_ButtonClick() Handles mskcdLocalReduzido.ButtonClick
    Controlador.mskcdLocalReduzido_ButtonClick()
    End Sub
    
    Private Sub mskcdLocalReduzido_Leave() Handles mskcdLocalReduzido.Leave
    Controlador.mskcdLocalReduzido_Leave()
    End Sub
    
    Private Sub mskCdMaterial_ButtonClick() Handles mskcdMaterial.ButtonClick
    Controlador.mskCdMaterial_ButtonClick()
    End Sub
    
    Private Sub mskcdProjeto_ButtonClick() Handles mskcdProjeto.ButtonClick
    Controlador.mskcdProjeto_ButtonClick()
    End Sub
    
    Private Sub mskcdProjeto_Leave() Handles mskcdProjeto.Leave
    Controlador.mskcdProjeto_Leave()
    End Sub
    
    Private Sub msknrNota_ButtonClick() Handles msknrNota.ButtonClick
    Controlador.msknrNota_ButtonClick()
    End Sub
    
    Private Sub mskNrOrdem_ButtonClick() Handles mskNrOrdem.ButtonClick
    Controlador.mskNrOrdem_ButtonClick()
    End Sub
    
    Private Sub mskNrOrdem_Leave() Handles mskNrOrdem.Leave
    Controlador.mskNrOrdem_Leave()
    End Sub
    
    ''' <summary>
    ''' Save and clear on the button bar carry no logic here; validation and persistence are
    ''' entirely up to the controller.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
    Controlador.sbbButtonBar_Grava()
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
    ''' Cancel is passed by reference, so a value the controller sets reaches whoever raised the
    ''' unload.
    ''' </summary>
    Private Sub Form_Unload(ByRef Cancel As Short)
    Controlador.Form_Unload(Cancel)
    End Sub
    
    Private Sub mskcdAlmoxarifado_Leave() Handles mskcdAlmoxarifado.Leave
    Controlador.mskcdAlmoxarifado_Leave()
    End Sub
    
    Private Sub mskcdFornecedor_Leave() Handles mskcdFornecedor.Leave
    Controlador.mskcdFornecedor_Leave()
    End Sub
    
    ''' <summary>
    ''' KeyAscii is passed by reference, so the controller can change or replace the typed character
    ''' and the control sees its change.
    ''' </summary>
    Private Sub mskcdMaterial_KeyPress(ByRef KeyAscii As Short) Handles mskcdMaterial.KeyPress
    Controlador.mskcdMaterial_KeyPress(KeyAscii)
    End Sub
    
    Private Sub mskCdMaterial_Leave() Handles mskcdMaterial.Leave
    Controlador.mskCdMaterial_Leave()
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
    
    Private Sub msknrNota_Leave() Handles msknrNota.Leave
    Controlador.msknrNota_Leave()
    End Sub
    
    ''' <summary>
    ''' The button-bar event name is passed as a raw string, and the controller decides which action
    ''' it names.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
    Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub
    
    Private Sub trgMaterial_DblClick() Handles trgMaterial.DblClick
    Controlador.trgMaterial_DblClick()
    End Sub
    
    ''' <summary>
    ''' The row index is forwarded as received from the grid, so any base or bounds check belongs to
    ''' the controller.
    ''' </summary>
    Private Sub trgMaterial_RowDelete(ByVal Row As Integer) Handles trgMaterial.RowDelete
    Controlador.trgMaterial_RowDelete(Row)
    End Sub
    
    ''' <summary>
    ''' KeyCode and Shift are both by reference, so the controller may change the key before the
    ''' grid acts on it.
    ''' </summary>
    Private Sub trgMaterial_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles trgMaterial.KeyDown
    Controlador.trgMaterial_KeyDown(KeyCode, Shift)
    End Sub
    
    Private Sub txtnrRecibo_Leave() Handles txtnrRecibo.Leave
    Controlador.txtnrRecibo_Leave()
    End Sub
    
    Private Sub txtnrRequisicao_ButtonClick() Handles txtnrRequisicao.ButtonClick
    Controlador.txtnrRequisicao_ButtonClick()
    End Sub
    
    ''' <summary>
    ''' Like the material code field, the requisition and series fields pass KeyAscii by reference
    ''' for controller-side key filtering.
    ''' </summary>
    Private Sub txtnrRequisicao_KeyPress(ByRef KeyAscii As Short) Handles txtnrRequisicao.KeyPress
    Controlador.txtnrRequisicao_KeyPress(KeyAscii)
    End Sub
    
    Private Sub txtnrRequisicao_Leave() Handles txtnrRequisicao.Leave
    Controlador.txtnrRequisicao_Leave()
    End Sub
    
    Private Sub txtnrSerie_ButtonClick() Handles txtnrSerie.ButtonClick
    Controlador.txtnrSerie_ButtonClick()
    End Sub
    
    Private Sub txtnrSerie_KeyPress(ByRef KeyAscii As Short) Handles txtnrSerie.KeyPress
    Controlador.txtnrSerie_KeyPress(KeyAscii)
    End Sub
    
    Private Sub txtnrSerie_Leave() Handles txtnrSerie.Leave
    Controlador.txtnrSerie_Leave()
    End Sub
    
    Private Sub txtqtdeMaterial_Leave() Handles txtqtdeMaterial.Leave
    Controlador.txtqtdeMaterial_Leave()
    End Sub
    
    Private Sub txtrecebefoco_Enter() Handles txtrecebefoco.Enter
    Controlador.txtrecebefoco_Enter()
    End Sub
    
    Private Sub txtvlCustoUnitario_Leave() Handles txtvlCustoUnitario.Leave
    Controlador.txtvlCustoUnitario_Leave()
    End Sub
    
    ''' <summary>
    ''' The supplier button forwards with no arguments, so whatever it opens and any values it
    ''' returns to the form are handled by the controller.
    ''' </summary>
    Private Sub cmdCadFornecedor_Click() Handles cmdCadFornecedor.Click
    Controlador.cmdCadFornecedor_Click()
    End Sub
#End Region
#Region "Criação do objeto de controle-GXPAUT"
    '----------------------------------------------------------------------
    Public Function CriaAssociaControlador() As clrDoacao Implements ISUFormControlado(Of clrDoacao).CriaAssociaControlador
        '----------------------------------------------------------------------
        Return New clrDoacao(Me) With {
            .chkAplicacaoImediata = Me.chkAplicacaoImediata,
            .mskcdAlmoxarifado = Me.mskcdAlmoxarifado,
            .mskcdCFOP = Me.mskcdCFOP,
            .mskcdFornecedor = Me.mskcdFornecedor,
            .mskcdLocalReduzido = Me.mskcdLocalReduzido,
            .mskcdMaterial = Me.mskcdMaterial,
            .mskcdProjeto = Me.mskcdProjeto,
            .mskdtEmissao = Me.mskdtEmissao,
            .mskdtMovimento = Me.mskdtMovimento,
            .msknrNota = Me.msknrNota,
            .mskNrOrdem = Me.mskNrOrdem,
            .picResto = Me.picResto,
            .sbbButtonBar = Me.sbbButtonBar,
            .trgMaterial = Me.trgMaterial,
            .txtnrRecibo = Me.txtnrRecibo,
            .txtnrRequisicao = Me.txtnrRequisicao,
            .txtnrSerie = Me.txtnrSerie,
            .txtqtdeMaterial = Me.txtqtdeMaterial,
            .txtrecebefoco = Me.txtrecebefoco,
            .txtsgUnidade = Me.txtsgUnidade,
            .txtvlCustoMedio = Me.txtvlCustoMedio,
            .txtvlCustoUnitario = Me.txtvlCustoUnitario,
            .txtVlNota = Me.txtVlNota,
            .cmdCadFornecedor = Me.cmdCadFornecedor,
            .lbldsLocal = Me.lbldsLocal,
            .lbldsProjeto = Me.lbldsProjeto
        }
    End Function
#End Region
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
