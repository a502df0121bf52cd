Partial Class frmParametrosGerais
    Inherits SUControls.SUForm

#Region "Windows Form Designer generated code "
    Public WithEvents SSTab_TabPage6 As TabPage
    Public WithEvents picPagina6 As SUControls.SUPictureBox
    Public WithEvents fraImportacao As SUControls.SUFrame
    Public WithEvents chkValidaNFe As SUControls.SUCheckBox
    Public WithEvents fraPastaArmazenamento As SUControls.SUFrame
    Public WithEvents mskNFe As SUControls.SUMask
    Public WithEvents mskNFSe As SUControls.SUMask
    Public WithEvents SSTab_TabPage7 As TabPage
    Public WithEvents fraControleUsuarioOrgao As SUControls.SUFrame
    Public WithEvents chkControlaUsuarioOrgao As SUControls.SUCheckBox
    Public WithEvents Frame11 As SUControls.SUFrame
    Public WithEvents ChkPermiteClassificacaoDif As SUControls.SUCheckBox
    Public WithEvents FraSelecaoAutorizacaoCompra As SUControls.SUFrame
    Public WithEvents OptPedidoCompra As SUControls.SUOptionButton
    Public WithEvents optAutorizacaoCompra As SUControls.SUOptionButton
    Public WithEvents Frame20 As SUControls.SUFrame
    Public WithEvents chkProcessoLicitatorio As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents ocxTabAssist1 As SUControls.SUTabAssist
    Public WithEvents SuTabAssist1 As SUControls.SUTabAssist
    Public WithEvents SuTabAssist2 As SUControls.SUTabAssist
    Public WithEvents SuTabAssist3 As SUControls.SUTabAssist
    Public WithEvents SuTabAssist4 As SUControls.SUTabAssist
    Public WithEvents SuTabAssist5 As SUControls.SUTabAssist
    Public WithEvents SuTabAssist6 As SUControls.SUTabAssist
    Public WithEvents chkExigeMaterialComSaldo As SUControls.SUCheckBox
    Public WithEvents SuFrame1 As SUControls.SUFrame
    Public WithEvents optImprimeNotaCompraAp As SUControls.SUOptionButton
    Public WithEvents optNaoImprimeNotaCompraAp As SUControls.SUOptionButton
#End Region
End Class
