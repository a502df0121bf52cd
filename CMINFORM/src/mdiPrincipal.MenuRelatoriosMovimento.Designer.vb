Partial Class mdiPrincipal
    Inherits SUControls.SUMdiForm

    Public WithEvents mnuRelRequisiAgrupada As SUControls.SUMenu
    Public WithEvents mnuHistoricoRequisicao As SUControls.SUMenu
    Public WithEvents mnuRPeriodo As SUControls.SUMenu
    Public WithEvents mnuRPedido As SUControls.SUMenu
    Public WithEvents mnuRPedidoMaterial As SUControls.SUMenu
    Public WithEvents mnuRNota As SUControls.SUMenu
    Public WithEvents mnuRBalancete As SUControls.SUMenu
    Public WithEvents mnuRBalanceteAnual As SUControls.SUMenu
    Public WithEvents mnuRBalancetePeriodo As SUControls.SUMenu
    Public WithEvents mnuRInventario As SUControls.SUMenu
    Public WithEvents mnuRInventarioAnual As SUControls.SUMenu
    Public WithEvents mnuSolicitacaoTransf As SUControls.SUMenu
    Public WithEvents mnuRBaixaInservivel As SUControls.SUMenu
    Public WithEvents mnuConsumo As SUControls.SUMenu
    Public WithEvents mnuRConsumo As SUControls.SUMenu
    Public WithEvents mnuConsumoPrR As SUControls.SUMenu
    Public WithEvents mnuRelConsumoLote As SUControls.SUMenu
    Public WithEvents mnuRConsumoMensal As SUControls.SUMenu
    Public WithEvents mnuRConsumoMensalAlmox As SUControls.SUMenu
    Public WithEvents mnuRSaldoMedio As SUControls.SUMenu
    Public WithEvents mnuRDemandaReprimida As SUControls.SUMenu
    Public WithEvents mnuCurvaABC As SUControls.SUMenu
    Public WithEvents mnuRSugestao As SUControls.SUMenu
    Public WithEvents mnuRFolha As SUControls.SUMenu
    Public WithEvents mnuLivroRazao As SUControls.SUMenu
    Public WithEvents mnuFormularioR As SUControls.SUMenu
    Public WithEvents mnuRequisicaoR As SUControls.SUMenu
    Public WithEvents mnuReciboR As SUControls.SUMenu
    Public WithEvents mnuEntregaR As SUControls.SUMenu
    Public WithEvents mnuDevolucaoR As SUControls.SUMenu
    Public WithEvents mnuTransferenciaR As SUControls.SUMenu
    Public WithEvents mnuAcertoR As SUControls.SUMenu
    Public WithEvents mnuPedidoR As SUControls.SUMenu
    Public WithEvents mnuReeNotaRecebimento As SUControls.SUMenu
    Public WithEvents mnuTracoGera As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuPrestacaoDeContas As SUControls.SUMenu
    Public WithEvents mnuFichaMovimentacaoTCMCE As SUControls.SUMenu
    Public WithEvents mnuTCEES_Configura As SUControls.SUMenu
End Class
