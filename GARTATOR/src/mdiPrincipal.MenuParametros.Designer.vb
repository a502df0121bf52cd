Partial Class mdiPrincipal
    Inherits SUControls.SUMdiForm

    Public WithEvents mnuEquivalenciaFontes As SUControls.SUMenu
    Public WithEvents mnuVisualizacaoRelatorios As SUControls.SUMenu
    Public WithEvents mnuHifenSuporte02 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuSuporteFormatacaoDocumentos As SUControls.SUMenu
    Public WithEvents mnuTraco3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuProgramasExternos As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_000 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_001 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuProgramaExterno_002 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_003 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_004 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_005 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_006 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_007 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_008 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_009 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_010 As SUControls.SUMenu
    Public WithEvents mnuProgramaExterno_011 As SUControls.SUMenu
    Public WithEvents mnuHifenProgramasExternos As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuConexaoServidorDados As SUControls.SUMenu
    Public WithEvents mnuHifenSuporte05 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuParametros As SUControls.SUMenu
    Public WithEvents mnuHifenParametros As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuParametrosGartaTor As SUControls.SUMenu
    Public WithEvents mnuParametrosGerais As SUControls.SUMenu
    Public WithEvents mnuParametroF As SUControls.SUMenu
    Public WithEvents mnuRequisicaoF As SUControls.SUMenu
    Public WithEvents mnuParametroE As SUControls.SUMenu
    Public WithEvents mnuEntregaF As SUControls.SUMenu
    Public WithEvents mnuDevolucaoF As SUControls.SUMenu
    Public WithEvents mnuTransferenciaF As SUControls.SUMenu
    Public WithEvents mnuAcertoF As SUControls.SUMenu
    Public WithEvents mnuPedidoF As SUControls.SUMenu
    Public WithEvents mnuEtiquetaF As SUControls.SUMenu
    Public WithEvents mnuParNotaRecebimento As SUControls.SUMenu
    Public WithEvents mnuIntegraCP As SUControls.SUMenu
    Public WithEvents mnuIntegraSP As SUControls.SUMenu
    Public WithEvents mnuRecalculo As SUControls.SUMenu
    Public WithEvents mnuAgendamento As SUControls.SUMenu
    Public WithEvents mnuVirada As SUControls.SUMenu
    Public WithEvents mnuCopiaOrgao As SUControls.SUMenu
    Public WithEvents mnuPermissaoAcesso As SUControls.SUMenu
    Public WithEvents mnuUsuarioOrgao As SUControls.SUMenu
    Public WithEvents mnuBloqueio As SUControls.SUMenu
    Public WithEvents mnuLimpeza As SUControls.SUMenu
    Public WithEvents mnuCalculadora As SUControls.SUMenu

End Class
