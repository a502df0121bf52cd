Partial Class mdiPrincipal
    Inherits SUControls.SUMdiForm

    Public WithEvents mnuRLocalFisico As SUControls.SUMenu
    Public WithEvents mnuRUnidadeMedida As SUControls.SUMenu
    Public WithEvents mnuRMotivoMovimentacao As SUControls.SUMenu
    Public WithEvents mnuRProjeto As SUControls.SUMenu
    Public WithEvents mnuREndereco As SUControls.SUMenu
    Public WithEvents mnuRPais As SUControls.SUMenu
    Public WithEvents mnuRUnidadeFederacao As SUControls.SUMenu
    Public WithEvents mnuRMunicipio As SUControls.SUMenu
    Public WithEvents mnuRBairro As SUControls.SUMenu
    Public WithEvents mnuRLogradouro As SUControls.SUMenu
    Public WithEvents mnuRTipoLogradouro As SUControls.SUMenu
    Public WithEvents mnuRPosicaoLogradouro As SUControls.SUMenu
    Public WithEvents mnuRelatorioBanco As SUControls.SUMenu
    Public WithEvents mnuRelatorioAgencia As SUControls.SUMenu
    Public WithEvents mnuRTraco1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuRProduto As SUControls.SUMenu
    Public WithEvents mnuRMaterial As SUControls.SUMenu
    Public WithEvents mnuRBens As SUControls.SUMenu
    Public WithEvents mnuRObras As SUControls.SUMenu
    Public WithEvents mnuRFornecedores As SUControls.SUMenu
    Public WithEvents mnuRCategoria As SUControls.SUMenu
    Public WithEvents mnuRFornecedor As SUControls.SUMenu
    Public WithEvents mnuRSaldos As SUControls.SUMenu
    Public WithEvents mnuRSMaterial As SUControls.SUMenu
    Public WithEvents mnuRSAlmoxarifado As SUControls.SUMenu
    Public WithEvents mnuRSVirtual As SUControls.SUMenu
    Public WithEvents mnuRSaldoLocalFisico As SUControls.SUMenu
    Public WithEvents mnuREstoqueMaximo As SUControls.SUMenu
    Public WithEvents mnuRMateriais As SUControls.SUMenu
    Public WithEvents mnuRMaterialF As SUControls.SUMenu
    Public WithEvents mnuRForMaterial As SUControls.SUMenu
    Public WithEvents mnuRMaterialVenc As SUControls.SUMenu
    Public WithEvents mnuRValLocal As SUControls.SUMenu
    Public WithEvents mnuRHistoricoPreco As SUControls.SUMenu
    Public WithEvents mnuRProdutoSMovimento As SUControls.SUMenu
    Public WithEvents mnuRMaterialEtiqueta As SUControls.SUMenu
    Public WithEvents mnuEtqNF As SUControls.SUMenu
    Public WithEvents mnuEtqCad As SUControls.SUMenu
    Public WithEvents mnuRMovimento As SUControls.SUMenu
    Public WithEvents mnuRelRequisicao As SUControls.SUMenu
End Class
