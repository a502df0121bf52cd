' Declares a controller for a form by deriving from SUControlador and handing the form to the base
' constructor. It holds references to the form's masks, grids, check boxes, labels, tab pages and
' button bar through SUControls interfaces, so any control that implements them can be bound. The
' remaining fields keep per-instance working state: recordsets, running Double totals, typed
' arrays and lists of item, order, commitment and process objects, plus Boolean switches. Because
' the class is partial, every part shares these fields.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports SULibrary
Imports SUControls
Imports [AS].Comum
Imports CM.Comum
Imports System.Security.Cryptography
Imports System.Web
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports [AS].ValidadorSefaz
Imports Torravo.Financeiro

Partial Public Class clrNota
    Inherits SUControlador

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The form reference goes straight to SUControlador, so whatever the base does with it happens
    ''' before any field below is read by instance code.
    ''' </summary>
    Public Sub New(ByVal parForm As SUControls.ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' With WithEvents, each Handles clause on these fields attaches when a control is assigned,
    ''' and it moves to the new control if the field is reassigned. Nothing is raised while the
    ''' field is Nothing.
    ''' </summary>
    Public WithEvents txtnrPedido As SUControls.ISUMask
    Public WithEvents trgProcesso As SUControls.ISUGrid
    Public WithEvents trgAplicacaoImediata As SUControls.ISUGrid
    Public WithEvents mskcdAlmoxarifado As SUControls.ISUMask
    Public WithEvents mskcdFornecedor As SUControls.ISUMask
    Public WithEvents msknrNota As SUControls.ISUMask
    Public WithEvents chkAplicacaoImediata As SUControls.ISUCheckBox
    Public WithEvents mskdtMovimento As SUControls.ISUMask
    Public WithEvents mskNrAutorizacao As SUControls.ISUMask
    Public WithEvents picDadosAplicacaoImediata As SUControls.ISUPictureBox
    Public WithEvents txtvlTotalProduto As SUControls.ISUMask
    Public WithEvents SSTabNota As SUControls.ISUSSTab
    ''' <summary>
    ''' The five tab pages are separate fields, so each page's events can be handled on its own.
    ''' </summary>
    Public WithEvents SSTabNota_TabPage0 As SUControls.ISUControl
    Public WithEvents SSTabNota_TabPage1 As SUControls.ISUControl
    Public WithEvents SSTabNota_TabPage2 As SUControls.ISUControl
    Public WithEvents SSTabNota_TabPage3 As SUControls.ISUControl
    Public WithEvents SSTabNota_TabPage4 As SUControls.ISUControl
    Public WithEvents sbbButtonBar As SUControls.ISUButtonBar
    Public WithEvents chkCarregaItens As SUControls.ISUCheckBox
    Public WithEvents mskAnoAutorizacao As SUControls.ISUMask
    Public WithEvents chkConferenciaNota As SUControls.ISUCheckBox
    Public WithEvents chkinDesconto As SUControls.ISUCheckBox
    Public WithEvents trgMaterial As SUControls.ISUGrid
    Public WithEvents txtqtdeMaterial As SUControls.ISUMask
    Public WithEvents txtvlPrecoUnitario As SUControls.ISUMask
    Public WithEvents txtPerIPI As SUControls.ISUMask
    Public WithEvents txtnrEmpenho As SUControls.ISUMask
    Public WithEvents lbldaMaterial As SUControls.ISULabel
    Public WithEvents txtsgUnidade As SUControls.ISULabel
    Public WithEvents mskcdFabricante As SUControls.ISUMask
    Public WithEvents mskdtEmissao As SUControls.ISUMask
    Public WithEvents mskcdCFOP As SUControls.ISUMask

#End Region

    'VARIÁVEIS----------------------------------------------------------------------------

    Dim snpxRef As DAORecordset
    ''' <summary>
    ''' These recordsets stay Nothing until assigned, so any member that uses them must run after
    ''' whatever code opens them.
    ''' </summary>
    Dim snpMovimento As DAORecordset
    Dim SnpRequisicao As DAORecordset
    Dim snpMovimentoVencimento As DAORecordset
    ''' <summary>
    ''' This is the only Public variable here, so code outside the class can read or reset it. It
    ''' starts as False.
    ''' </summary>
    Public locPrimeiraVez As Boolean
    Dim locNrRequisicao As String = ""
    Dim locAplicacao As Short
    Dim locCustoMedio As Double
    Dim locvlDesconto As Double
    Dim locvlIPI As Double
    Dim locvlFrete As Double
    Dim locvlDespesa As Double
    Dim locCustoItem As Double
    Dim locQtdeMaterial As Double
    Dim locsldQuantidade As Double
    Dim locSldValor As Double
    Dim locvlCustoMedio As Double
    ''' <summary>
    ''' Unlike the Double totals around it, this difference is a Decimal, which keeps base-10
    ''' amounts exact. Mixing it with the Doubles needs a conversion.
    ''' </summary>
    Dim locDiferenca As Decimal
    Dim locIndice As Short
    Dim locContador As Short
    Dim locIncluiMaterialFornecedor As Short
    ''' <summary>
    ''' Arrays declared without bounds are Nothing until ReDim runs. Calling UBound or Length on
    ''' them before that throws.
    ''' </summary>
    Dim locMaterial() As typMaterialRequisicao
    Dim locMaterialVencimento() As glbTabMaterial
    Dim locMaterialLocalFisico() As typMaterialLocalFisico
    ''' <summary>
    ''' Lists declared As New exist from construction, so Add and Count work at once without a
    ''' Nothing check.
    ''' </summary>
    Dim locPedido As New List(Of clsPedido)
    Dim locAplicacaoImediata() As typAplicacaoImediata
    Dim locMaterialDeletado() As typMaterialRequisicao
    Dim locEmpenhoMaterial As New List(Of clsEmpenhoMaterial)
    Dim locLoteLocal() As glbTabMaterial
    Dim locLoteLocalAuxiliar() As glbTabMaterial
    Dim locProcesso As New List(Of clsProcesso)
    Dim locnrLancamento As Double
    Dim locTemPedidoComRequisicao As Boolean
    Dim glfFormaCarregamento As Short
    Dim glfEntradaNota As Short
    Dim glfQuestionaMaterial As Boolean
    Dim glfUsaProcesso As Boolean
    Dim locMsgProduto As Boolean
    'Referente a engrenagem de confecção de empenho CP.
    Dim glfEngrenagemCM As New clsEngrenagemCM        'Declaração da classe da engrenagem.
    Dim glfIntegradoCP As Boolean
    Dim glfNotaEmConferencia As Boolean
    Dim glfConsultaEmpenhos As New clsConsultaEmpenhos
    Dim glfCDUG As Integer
    Dim locNrEmpenhoCP As String = ""
    Dim glfPkNFe As Integer
    Dim locDataInstrumentoContratual As String = ""
    ''' <summary>
    ''' Unlike the lists above, this one has no New, so it is Nothing until assigned.
    ''' </summary>
    Dim glfMateriais As List(Of [AS].Comum.clsMaterial)
    Dim glfFornecedor As clsFornecedor
    Dim locVencimentosGravados() As typVencimentoEntrega
    Dim locPedidosGravados() As typPedido
    Dim glfAutotizacao As New clsContainer
    ''' <summary>
    ''' Like the other Boolean flags, this starts as False when the instance is created.
    ''' </summary>
    Dim glfCarregouNota As Boolean

End Class
