Option Strict Off
Option Explicit On

Partial Public Class clrParametrosGerais
	Inherits SULibrary.SUControlador
	
	
	''' <summary>
	''' Each field is declared WithEvents, so assigning a new control detaches this class's handlers
	''' from the old object and attaches them to the new one. Until it is assigned, a field is
	''' Nothing, and using it throws a NullReferenceException.
	''' </summary>
	Public WithEvents chkProcessoLicitatorio As SUControls.ISUCheckBox
	''' <summary>
	''' Option buttons are held through the ISUOptionButton interface, so any implementing object
	''' can be assigned. Because the fields are Public, outside code can swap them too.
	''' </summary>
	Public WithEvents optFormataRequisicao As SUControls.ISUOptionButton
	Public WithEvents optFormataRecibo As SUControls.ISUOptionButton
	Public WithEvents optFormataAcerto As SUControls.ISUOptionButton
	Public WithEvents optImprimeDevolucaoReq As SUControls.ISUOptionButton
	Public WithEvents optFormataDevolucaoReq As SUControls.ISUOptionButton
	Public WithEvents optImprimeDevolucaoNota As SUControls.ISUOptionButton
	Public WithEvents optFormataDevolucaoNota As SUControls.ISUOptionButton
	Public WithEvents optFormataTransferencia As SUControls.ISUOptionButton
	Public WithEvents optFormataPedido As SUControls.ISUOptionButton
	Public WithEvents optImprimeReqAp As SUControls.ISUOptionButton
	Public WithEvents optFormataRequisicaoAp As SUControls.ISUOptionButton
	Public WithEvents optImprimeReciboAp As SUControls.ISUOptionButton
	Public WithEvents optFormataReciboAp As SUControls.ISUOptionButton
	Public WithEvents optImprimeNotaCompraAp As SUControls.ISUOptionButton
	Public WithEvents optNaoImprimeNotaCompraAp As SUControls.ISUOptionButton
	Public WithEvents optOrgaoAno As SUControls.ISUOptionButton
	''' <summary>
	''' Unlike txtFoco, these two fields are typed ISUMask, so callers work through the mask
	''' interface rather than ISUTextBox.
	''' </summary>
	Public WithEvents txtMunicipio As SUControls.ISUMask
	Public WithEvents txtEndereco As SUControls.ISUMask
	''' <summary>
	''' These are three separate fields, not an array, so code that picks one of them by number has
	''' to name each field explicitly.
	''' </summary>
	Public WithEvents optNovoMaterial_000 As SUControls.ISUOptionButton
	Public WithEvents optNovoMaterial_001 As SUControls.ISUOptionButton
	Public WithEvents optNovoMaterial_002 As SUControls.ISUOptionButton
	Public WithEvents optFantasia As SUControls.ISUOptionButton
	Public WithEvents optRazao As SUControls.ISUOptionButton
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so references to ChkPermiteClassificacaoDif and
    ''' OptPedidoCompra written with any casing resolve to these fields.
    ''' </summary>
    Public WithEvents ChkPermiteClassificacaoDif As SUControls.ISUCheckBox
	Public WithEvents OptPedidoCompra As SUControls.ISUOptionButton
	Public WithEvents optAutorizacaoCompra As SUControls.ISUOptionButton
	Public WithEvents optNaoOrgaoAno As SUControls.ISUOptionButton
    ''' <summary>
    ''' The frames are numbered 12 through 18 as separate fields, so a loop over them must name each
    ''' one.
    ''' </summary>
    Public WithEvents Frame12 As SUControls.ISUFrame
    Public WithEvents Frame13 As SUControls.ISUFrame
    Public WithEvents Frame14 As SUControls.ISUFrame
    Public WithEvents Frame15 As SUControls.ISUFrame
    Public WithEvents Frame16 As SUControls.ISUFrame
    Public WithEvents Frame17 As SUControls.ISUFrame
    Public WithEvents Frame18 As SUControls.ISUFrame
	Public WithEvents txtFoco As SUControls.ISUTextBox
	Public WithEvents lblnmAcerto As SUControls.ISULabel
	Public WithEvents lbldsAlmoxarifado As SUControls.ISULabel
	Public WithEvents lblnmDevNota As SUControls.ISULabel
	Public WithEvents lblnmDevRequisicao As SUControls.ISULabel
	Public WithEvents lblnmEtiquetaMaterial As SUControls.ISULabel
	Public WithEvents lblDsOrgao As SUControls.ISULabel
	Public WithEvents lblnmPedido As SUControls.ISULabel
	Public WithEvents lblnmPedidoBens As SUControls.ISULabel
	Public WithEvents lblnmPedidoObras As SUControls.ISULabel
	Public WithEvents lblDsProjeto As SUControls.ISULabel
	Public WithEvents lblnmRecibo As SUControls.ISULabel
	''' <summary>
	''' This frame sits outside the numbered Frame12 to Frame18 set, so code walking those numbered
	''' frames never reaches it unless it is named directly.
	''' </summary>
	Public WithEvents FraSelecaoAutorizacaoCompra As SUControls.ISUFrame
	''' <summary>
	''' These fields are declared apart from the other option buttons on the screen. Declaration
	''' order does not group them with any other option or make them exclusive of it.
	''' </summary>
	Public WithEvents optNaoImprimeDevolucaoReq As SUControls.ISUOptionButton
	Public WithEvents optNaoImprimeDevolucaoNota As SUControls.ISUOptionButton
	Public WithEvents optNaoImprimeReqAp As SUControls.ISUOptionButton
	''' <summary>
	''' With Option Strict Off, assigning an Object-typed value to any of these fields compiles. The
	''' cast is checked only at run time, where a wrong type raises InvalidCastException.
	''' </summary>
	Public WithEvents optNaoImprimeReciboAp As SUControls.ISUOptionButton
End Class
