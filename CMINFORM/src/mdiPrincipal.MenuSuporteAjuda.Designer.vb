Partial Class mdiPrincipal
    Inherits SUControls.SUMdiForm

    Public WithEvents mnuTCEES_Geracao As SUControls.SUMenu
    Public WithEvents mnuTCERO As SUControls.SUMenu
    Public WithEvents MenuGeraSup20 As SUControls.SUMenu
    Public WithEvents mnuDefinicaoRelatorios As SUControls.SUMenu
    Public WithEvents mnuEquivalenciaFontes As SUControls.SUMenu
    Public WithEvents mnuVisualizacaoRelatorios As SUControls.SUMenu
    Public WithEvents mnuHifenSuporte02 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuCalculadora As SUControls.SUMenu
    Public WithEvents mnuTracoCalc As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuAjuda As SUControls.SUMenu
    Public WithEvents mnuAjudaSistema As SUControls.SUMenu
    Public WithEvents mnuHifenAjuda01 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuSobre As SUControls.SUMenu
    Public WithEvents imlIcone16_Control As System.Windows.Forms.ImageList
    Public WithEvents mnuTCERJ_revogada As SUControls.SUMenu
    Public WithEvents mnu20TCERJ As SUControls.SUMenu
    Public WithEvents mnu21TCERJ As SUControls.SUMenu
    Public WithEvents mnu22_26TCERJ As SUControls.SUMenu
    Public WithEvents mnuTCERJ_2017 As SUControls.SUMenu
    Public WithEvents mnuAnexosTCERJ_2017 As SUControls.SUMenu
    Public WithEvents mnuRelConsumoCentroC As SUControls.SUMenu
End Class
