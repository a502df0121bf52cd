Partial Class mdiPrincipal
    Inherits SUControls.SUMdiForm

    Public WithEvents mnuAjuda As SUControls.SUMenu
    Public WithEvents mnuAjudaSistema As SUControls.SUMenu
    Public WithEvents mnuHifenAjuda01 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuSobre As SUControls.SUMenu
    Public WithEvents imlIcone16_Control As System.Windows.Forms.ImageList
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNovidades As SUControls.SUMenu
    Friend WithEvents mnuRelCustomizados As SUControls.SUMenu
    Friend WithEvents mnuCentroCustoPai As SUControls.SUMenu
    Friend WithEvents mnuCentroCMascara As SUControls.SUMenu
    Friend WithEvents mnuCentroCusto As SUControls.SUMenu
    Public WithEvents mnuCopiaCentroCusto As SUControls.SUMenu
    Public WithEvents mnuExclusaoFornecedor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCSeparador As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMenuComissao As SUControls.SUMenu
    Friend WithEvents mnuCargo As SUControls.SUMenu
    Friend WithEvents mnuIntegrante As SUControls.SUMenu
    Friend WithEvents mnuComissaoInvetario As SUControls.SUMenu
End Class
