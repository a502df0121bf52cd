Partial Class mdiPrincipal
    Inherits SUControls.SUMdiForm

    Public WithEvents mnuConsultaSLocalFisico As SUControls.SUMenu

    Public WithEvents mnuCEstoqueMaximo As SUControls.SUMenu
    Public WithEvents mnuCMateriais As SUControls.SUMenu
    Public WithEvents mnuConsultaMaterialFornecedor As SUControls.SUMenu
    Public WithEvents mnuConsultaFabricanteProduto As SUControls.SUMenu
    Public WithEvents mnuConsultaFornecedorMaterial As SUControls.SUMenu
    Public WithEvents mnuConsultaMaterialVencimento As SUControls.SUMenu
    Public WithEvents mnuConsultaMaterialExclusivo As SUControls.SUMenu
    Public WithEvents mnuConsultaHistoricoPreco As SUControls.SUMenu
    Public WithEvents mnuCProdutoSemMovimento As SUControls.SUMenu
    Public WithEvents mnuCMovimento As SUControls.SUMenu
    Public WithEvents mnuCPedido As SUControls.SUMenu
    Public WithEvents mnuCPedidoMaterial As SUControls.SUMenu
    Public WithEvents mnuConsultaRequisicao As SUControls.SUMenu
    Public WithEvents mnuCNota As SUControls.SUMenu
    Public WithEvents mnuCDevolucao As SUControls.SUMenu
    Public WithEvents mnuCTransferencia As SUControls.SUMenu
    Public WithEvents mnuConsultaMovimentoRequisitante As SUControls.SUMenu
    Public WithEvents mnuConsultaMovimentoMaterial As SUControls.SUMenu
    Public WithEvents mnuConsultaMovimento As SUControls.SUMenu
    Public WithEvents mnuConsumos As SUControls.SUMenu
    Public WithEvents mnuCConsumoRequisitante As SUControls.SUMenu
    Public WithEvents mnuConsumoPr As SUControls.SUMenu
    Public WithEvents mnuCSaldoMedio As SUControls.SUMenu
    Public WithEvents mnuDemandaReprimida As SUControls.SUMenu
    Public WithEvents mnuCSugestao As SUControls.SUMenu
    Public WithEvents mnuCFases As SUControls.SUMenu
    Public WithEvents tracoVolta As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuModuloTributario As SUControls.SUMenu
    Public WithEvents mnuTracoVolta As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuVoltar As SUControls.SUMenu
    Public WithEvents mnuRelatórios As SUControls.SUMenu
    Public WithEvents mnuRTabelas As SUControls.SUMenu
    Public WithEvents mnuRAlmoxarifado As SUControls.SUMenu
    Public WithEvents mnuRClassificacao As SUControls.SUMenu
    Public WithEvents mnuRCMaterial As SUControls.SUMenu
    Public WithEvents mnuRCBens As SUControls.SUMenu
    Public WithEvents mnuRCObras As SUControls.SUMenu
    Public WithEvents mnuRLocalizacao As SUControls.SUMenu
End Class
