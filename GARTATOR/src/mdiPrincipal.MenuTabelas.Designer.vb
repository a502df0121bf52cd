Partial Friend Class mdiPrincipal
    Inherits SUControls.SUMdiForm
    Implements SULibrary.ISUFormControlado(Of clrMdiPrincipal)

    Public WithEvents imlIcone16 As SUControls.SUImageList
    Public WithEvents stbMDI As SUControls.SUStatusBar
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B05 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B06 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B07 As SUControls.SUButtonBarButton
    Public WithEvents MenuStrip1 As SUControls.SUMainMenu
    Public WithEvents mnuTabelas As SUControls.SUMenu
    Public WithEvents mnuUnidadeGestora As SUControls.SUMenu
    Public WithEvents mnuAlmoxarifado As SUControls.SUMenu
    Public WithEvents mnuClassificacao As SUControls.SUMenu
    Public WithEvents mnuClasseMaterial As SUControls.SUMenu
    Public WithEvents mnuClasseBem As SUControls.SUMenu
    Public WithEvents mnuClasseObra As SUControls.SUMenu
    Public WithEvents mnuOrgao As SUControls.SUMenu
    Public WithEvents mnuLocalizacao As SUControls.SUMenu
    Public WithEvents mnuCotasConsumo As SUControls.SUMenu
    Public WithEvents mnuLocalFisico As SUControls.SUMenu
    Public WithEvents mnuUnidadeMedida As SUControls.SUMenu
    Public WithEvents mnuProduto As SUControls.SUMenu
    Public WithEvents mnuMaterial As SUControls.SUMenu
    Public WithEvents mnuBens As SUControls.SUMenu
    Public WithEvents mnuObras As SUControls.SUMenu
    Public WithEvents mnuTracaCont As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuControle As SUControls.SUMenu
    Public WithEvents mnuMotivoMovimentacao As SUControls.SUMenu
    Public WithEvents mnuProjeto As SUControls.SUMenu
    Public WithEvents mnuOperacaoFiscal As SUControls.SUMenu
    Public WithEvents mnuFabricante As SUControls.SUMenu
    Public WithEvents mnuModulos As SUControls.SUMenu
    Public WithEvents mnuModuloMovimentacao As SUControls.SUMenu
    Public WithEvents mnuModuloInformacoes As SUControls.SUMenu
    Public WithEvents mnuModuloGeral As SUControls.SUMenu
    Public WithEvents mnuSuporte As SUControls.SUMenu
    Public WithEvents mnuGruposUsuarios As SUControls.SUMenu
    Public WithEvents mnuAutTemporaria As SUControls.SUMenu
    Public WithEvents mnuReinicializa As SUControls.SUMenu
    Public WithEvents mnuHistoricoAcessos As SUControls.SUMenu
    Public WithEvents mnuHifenSuporte2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuLicencaUso As SUControls.SUMenu
    Public WithEvents mnuHifenSuporte01 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuDefinicaoRelatorios As SUControls.SUMenu
End Class
