<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mdiPrincipal

    Private components As System.ComponentModel.IContainer
    Public WithEvents imlIcone16 As SUControls.SUImageList
    Public WithEvents stbMDI As SUControls.SUStatusBar
    Public stbMDI_P01 As SUControls.SUStatusBarPanel
    Public stbMDI_P02 As SUControls.SUStatusBarPanel
    Public stbMDI_P03 As SUControls.SUStatusBarPanel
    Public stbMDI_P04 As SUControls.SUStatusBarPanel
    Public stbMDI_P05 As SUControls.SUStatusBarPanel
    Public stbMDI_P06 As SUControls.SUStatusBarPanel
    Public stbMDI_P07 As SUControls.SUStatusBarPanel
    Public stbMDI_P08 As SUControls.SUStatusBarPanel
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B05 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B06 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B07 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B08 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B09 As SUControls.SUButtonBarButton
    Public WithEvents MenuStrip1 As SUControls.SUMainMenu
    Public WithEvents mnuMovimento As SUControls.SUMenu
    Public WithEvents mnuImplantaSaldo As SUControls.SUMenu
    Public WithEvents mnuPedido As SUControls.SUMenu
    Public WithEvents mnuPedMaterial As SUControls.SUMenu
    Public WithEvents mnuPedBens As SUControls.SUMenu
    Public WithEvents mnuPedObras As SUControls.SUMenu
    Public WithEvents mnuRecepcao As SUControls.SUMenu
    Public WithEvents mnuDigNota As SUControls.SUMenu
    Public WithEvents mnuRecepcaoBens As SUControls.SUMenu
    Public WithEvents mnuRecepcaoObras As SUControls.SUMenu
    Public WithEvents mnuConferencia As SUControls.SUMenu
    Public WithEvents mnuDoacao As SUControls.SUMenu
    Public WithEvents mnuDevNota As SUControls.SUMenu
    Public WithEvents mnuTransf As SUControls.SUMenu
    Public WithEvents mnuSolicitaTransf As SUControls.SUMenu
    Public WithEvents mnuTransfere As SUControls.SUMenu
    Public WithEvents mnuTransfereGlobal As SUControls.SUMenu
    Public WithEvents mnuTransfereLocalFisico As SUControls.SUMenu
    Public WithEvents mnuRecebeTransferencia As SUControls.SUMenu
    Public WithEvents mnuAcerto As SUControls.SUMenu
    Public WithEvents mnuInventarioAlmoxarifado As SUControls.SUMenu
    Public WithEvents mnuBaixaInservivel As SUControls.SUMenu
    Public WithEvents mnuGerNF As SUControls.SUMenu
    Public WithEvents mnuTracoVoltar As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuVoltar As SUControls.SUMenu
    Public WithEvents mnuRequisicao As SUControls.SUMenu
    Public WithEvents mnuDRequisicao As SUControls.SUMenu
    Public WithEvents mnuDReqMaterial As SUControls.SUMenu
    Public WithEvents mnuDReqBens As SUControls.SUMenu
    Public WithEvents mnuDReqObras As SUControls.SUMenu
    Public WithEvents mnuEntrega As SUControls.SUMenu
    Public WithEvents mnuAltReqPen As SUControls.SUMenu
    Public WithEvents mnuAFcetil As SUControls.SUMenu
    Public WithEvents mnuDReqAFcetil As SUControls.SUMenu
    Public WithEvents mnuEntregaAFcetil As SUControls.SUMenu
    Public WithEvents mnuDevRequisicao As SUControls.SUMenu
    Public WithEvents mnuSuporte As SUControls.SUMenu
    Public WithEvents mnuDefinicaoRelatorios As SUControls.SUMenu
    Public WithEvents mnuEquivalenciaFontes As SUControls.SUMenu
    Public WithEvents mnuVisualizacaoRelatorios As SUControls.SUMenu
    Public WithEvents mnuHifenSuporte01 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuManutValor As SUControls.SUMenu
    Public WithEvents mnuTraçoManutValor As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuAcertoData As SUControls.SUMenu
    Public WithEvents mnuHifenSuporte02 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuCalculadora As SUControls.SUMenu
    Public WithEvents mnuAjuda As SUControls.SUMenu
    Public WithEvents mnuAjudaSistema As SUControls.SUMenu
    Public WithEvents mnuHifenAjuda01 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuSobre As SUControls.SUMenu
    Public WithEvents imlIcone16_Control As System.Windows.Forms.ImageList
    Friend WithEvents pMenuLateral As System.Windows.Forms.Panel
    Friend WithEvents sebMenuLateral As SUControls.SUExplorerBar
    Friend WithEvents pMenuBotoes As System.Windows.Forms.Panel
    Friend WithEvents ptbObrasServicos As System.Windows.Forms.PictureBox
    Friend WithEvents ptbBensPatrimoniais As System.Windows.Forms.PictureBox
    Friend WithEvents ptbMaterialConsumo As System.Windows.Forms.PictureBox
    Friend WithEvents pMenuT As System.Windows.Forms.Panel
    Public WithEvents mnuCancelRecebeTr As SUControls.SUMenu

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiPrincipal))
        Dim SuStatusBarPanel1 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel2 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel3 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel4 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel5 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel6 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel7 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel8 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel9 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton5 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton6 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton7 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton8 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton9 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.imlIcone16 = New SUControls.SUImageList()
        Me.imlIcone16_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.stbMDI = New SUControls.SUStatusBar()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.MenuStrip1 = New SUControls.SUMainMenu()
        Me.mnuMovimento = New SUControls.SUMenu()
        Me.mnuImplantaSaldo = New SUControls.SUMenu()
        Me.mnuPedido = New SUControls.SUMenu()
        Me.mnuPedMaterial = New SUControls.SUMenu()
        Me.mnuPedBens = New SUControls.SUMenu()
        Me.mnuPedObras = New SUControls.SUMenu()
        Me.mnuRecepcao = New SUControls.SUMenu()
        Me.mnuDigNota = New SUControls.SUMenu()
        Me.mnuRecepcaoBens = New SUControls.SUMenu()
        Me.mnuRecepcaoObras = New SUControls.SUMenu()
        Me.mnuConferencia = New SUControls.SUMenu()
        Me.mnuDoacao = New SUControls.SUMenu()
        Me.mnuDevNota = New SUControls.SUMenu()
        Me.mnuTransf = New SUControls.SUMenu()
        Me.mnuSolicitaTransf = New SUControls.SUMenu()
        Me.mnuTransfere = New SUControls.SUMenu()
        Me.mnuTransfereGlobal = New SUControls.SUMenu()
        Me.mnuTransfereLocalFisico = New SUControls.SUMenu()
        Me.mnuRecebeTransferencia = New SUControls.SUMenu()
        Me.mnuCancelRecebeTr = New SUControls.SUMenu()
        Me.mnuAcerto = New SUControls.SUMenu()
        Me.mnuInventarioAlmoxarifado = New SUControls.SUMenu()
        Me.mnuBaixaInservivel = New SUControls.SUMenu()
        Me.mnuGerNF = New SUControls.SUMenu()
        Me.mnuTracoVoltar = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVoltar = New SUControls.SUMenu()
        Me.mnuRequisicao = New SUControls.SUMenu()
        Me.mnuDRequisicao = New SUControls.SUMenu()
        Me.mnuDReqMaterial = New SUControls.SUMenu()
        Me.mnuDReqBens = New SUControls.SUMenu()
        Me.mnuDReqObras = New SUControls.SUMenu()
        Me.mnuEntrega = New SUControls.SUMenu()
        Me.mnuAltReqPen = New SUControls.SUMenu()
        Me.mnuAFcetil = New SUControls.SUMenu()
        Me.mnuDReqAFcetil = New SUControls.SUMenu()
        Me.mnuEntregaAFcetil = New SUControls.SUMenu()
        Me.mnuDevRequisicao = New SUControls.SUMenu()
        Me.mnuSuporte = New SUControls.SUMenu()
        Me.mnuDefinicaoRelatorios = New SUControls.SUMenu()
        Me.mnuEquivalenciaFontes = New SUControls.SUMenu()
        Me.mnuVisualizacaoRelatorios = New SUControls.SUMenu()
        Me.mnuHifenSuporte01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuManutValor = New SUControls.SUMenu()
        Me.mnuTraçoManutValor = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAcertoData = New SUControls.SUMenu()
        Me.mnuHifenSuporte02 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCalculadora = New SUControls.SUMenu()
        Me.mnuAjuda = New SUControls.SUMenu()
        Me.mnuAjudaSistema = New SUControls.SUMenu()
        Me.mnuHifenAjuda01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSobre = New SUControls.SUMenu()
        Me.pMenuLateral = New System.Windows.Forms.Panel()
        Me.sebMenuLateral = New SUControls.SUExplorerBar()
        Me.pMenuBotoes = New System.Windows.Forms.Panel()
        Me.ptbObrasServicos = New System.Windows.Forms.PictureBox()
        Me.ptbBensPatrimoniais = New System.Windows.Forms.PictureBox()
        Me.ptbMaterialConsumo = New System.Windows.Forms.PictureBox()
        Me.pMenuT = New System.Windows.Forms.Panel()
        CType(Me.imlIcone16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.stbMDI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.pMenuLateral.SuspendLayout()
        CType(Me.sebMenuLateral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pMenuBotoes.SuspendLayout()
        CType(Me.ptbObrasServicos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ptbBensPatrimoniais, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ptbMaterialConsumo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imlIcone16
        '
        Me.imlIcone16.ImageList = Me.imlIcone16_Control
        Me.imlIcone16.MaskColor = System.Drawing.Color.Silver
        Me.imlIcone16.Name = "imlIcone16"
        Me.imlIcone16.Name6 = "imlIcone16"
        Me.imlIcone16.ParentForm = Me
        '
        'imlIcone16_Control
        '
        Me.imlIcone16_Control.ImageStream = CType(resources.GetObject("imlIcone16_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlIcone16_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlIcone16_Control.Images.SetKeyName(0, "")
        '
        'stbMDI
        '
        Me.stbMDI.Align = VBLibrary.VBRUN.AlignConstants.vbAlignBottom
        Me.stbMDI.AutoRedraw = True
        Me.stbMDI.BackColor = System.Drawing.SystemColors.Control
        Me.stbMDI.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.stbMDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.stbMDI.Location = New System.Drawing.Point(0, 725)
        Me.stbMDI.Name = "stbMDI"
        SuStatusBarPanel1.HasBorder = False
        SuStatusBarPanel1.Name = "Descrição"
        SuStatusBarPanel1.Width = 3000
        SuStatusBarPanel2.AutoSize = True
        SuStatusBarPanel2.Name = "Almox"
        SuStatusBarPanel2.RightOriented = True
        SuStatusBarPanel2.Text = "Almoxarifado:"
        SuStatusBarPanel2.ToolTipText = "Almoxarifado Padrão"
        SuStatusBarPanel2.Width = 1065
        SuStatusBarPanel3.AutoSize = True
        SuStatusBarPanel3.Name = "OrgaoPadrao"
        SuStatusBarPanel3.RightOriented = True
        SuStatusBarPanel3.Text = "Órgão:"
        SuStatusBarPanel3.ToolTipText = "Órgão Padrão"
        SuStatusBarPanel3.Width = 585
        SuStatusBarPanel4.AutoSize = True
        SuStatusBarPanel4.Name = "Usuário"
        SuStatusBarPanel4.Picture = CType(resources.GetObject("SuStatusBarPanel4.Picture"), System.Drawing.Image)
        SuStatusBarPanel4.RightOriented = True
        SuStatusBarPanel4.Width = 106
        SuStatusBarPanel5.AutoSize = True
        SuStatusBarPanel5.Name = "Enter+Tab"
        SuStatusBarPanel5.Picture = CType(resources.GetObject("SuStatusBarPanel5.Picture"), System.Drawing.Image)
        SuStatusBarPanel5.RightOriented = True
        SuStatusBarPanel5.Text = "Enter+Tab"
        SuStatusBarPanel5.Width = 871
        SuStatusBarPanel6.AutoSize = True
        SuStatusBarPanel6.Name = "Plataforma"
        SuStatusBarPanel6.Picture = CType(resources.GetObject("SuStatusBarPanel6.Picture"), System.Drawing.Image)
        SuStatusBarPanel6.RightOriented = True
        SuStatusBarPanel6.Width = 106
        SuStatusBarPanel7.AutoSize = True
        SuStatusBarPanel7.Name = "Versão"
        SuStatusBarPanel7.Picture = CType(resources.GetObject("SuStatusBarPanel7.Picture"), System.Drawing.Image)
        SuStatusBarPanel7.RightOriented = True
        SuStatusBarPanel7.Width = 106
        SuStatusBarPanel8.AutoSize = True
        SuStatusBarPanel8.Name = "Surotinas"
        SuStatusBarPanel8.Picture = CType(resources.GetObject("SuStatusBarPanel8.Picture"), System.Drawing.Image)
        SuStatusBarPanel8.RightOriented = True
        SuStatusBarPanel8.ToolTipText = "Versão Surotinas"
        SuStatusBarPanel8.Width = 106
        SuStatusBarPanel9.AutoSize = True
        SuStatusBarPanel9.Name = "Executavel"
        SuStatusBarPanel9.Picture = CType(resources.GetObject("SuStatusBarPanel9.Picture"), System.Drawing.Image)
        SuStatusBarPanel9.RightOriented = True
        SuStatusBarPanel9.ToolTipText = "Data do executável"
        SuStatusBarPanel9.Width = 106
        Me.stbMDI.Panels.Add(SuStatusBarPanel1)
        Me.stbMDI.Panels.Add(SuStatusBarPanel2)
        Me.stbMDI.Panels.Add(SuStatusBarPanel3)
        Me.stbMDI.Panels.Add(SuStatusBarPanel4)
        Me.stbMDI.Panels.Add(SuStatusBarPanel5)
        Me.stbMDI.Panels.Add(SuStatusBarPanel6)
        Me.stbMDI.Panels.Add(SuStatusBarPanel7)
        Me.stbMDI.Panels.Add(SuStatusBarPanel8)
        Me.stbMDI.Panels.Add(SuStatusBarPanel9)
        Me.stbMDI.Size = New System.Drawing.Size(817, 21)
        Me.stbMDI.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.Picture = CType(resources.GetObject("SuButtonBarButton1.Picture"), System.Drawing.Image)
        SuButtonBarButton1.SeparatorAfter = True
        SuButtonBarButton1.Tag = "005"
        SuButtonBarButton1.Text = "Retorna ao Módulo Principal"
        SuButtonBarButton2.AccessKey = "D"
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Digitação da Requisição"
        SuButtonBarButton3.AccessKey = "E"
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Tag = "Req"
        SuButtonBarButton3.Text = "Entrega de Materiais"
        SuButtonBarButton4.AccessKey = "N"
        SuButtonBarButton4.Picture = CType(resources.GetObject("SuButtonBarButton4.Picture"), System.Drawing.Image)
        SuButtonBarButton4.SeparatorAfter = True
        SuButtonBarButton4.Tag = "Ent"
        SuButtonBarButton4.Text = "Digitação da Nota Fiscal"
        SuButtonBarButton5.AccessKey = "T"
        SuButtonBarButton5.Picture = CType(resources.GetObject("SuButtonBarButton5.Picture"), System.Drawing.Image)
        SuButtonBarButton5.Tag = "NF"
        SuButtonBarButton5.Text = "Transferência de Almoxarifados"
        SuButtonBarButton6.Picture = CType(resources.GetObject("SuButtonBarButton6.Picture"), System.Drawing.Image)
        SuButtonBarButton6.Tag = "Tra"
        SuButtonBarButton6.Text = "Acerto do Inventário"
        SuButtonBarButton7.AccessKey = "P"
        SuButtonBarButton7.Picture = CType(resources.GetObject("SuButtonBarButton7.Picture"), System.Drawing.Image)
        SuButtonBarButton7.SeparatorAfter = True
        SuButtonBarButton7.Tag = "Ace"
        SuButtonBarButton7.Text = "Pedido de Compra"
        SuButtonBarButton8.Picture = CType(resources.GetObject("SuButtonBarButton8.Picture"), System.Drawing.Image)
        SuButtonBarButton8.SeparatorAfter = True
        SuButtonBarButton8.Tag = "Pe"
        SuButtonBarButton8.Text = "Calculadora"
        SuButtonBarButton9.Picture = CType(resources.GetObject("SuButtonBarButton9.Picture"), System.Drawing.Image)
        SuButtonBarButton9.Text = "Sobre"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton7)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton8)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton9)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(817, 33)
        Me.sbbButtonBar.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMovimento, Me.mnuRequisicao, Me.mnuSuporte, Me.mnuAjuda})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(817, 24)
        Me.MenuStrip1.TabIndex = 2
        '
        'mnuMovimento
        '
        Me.mnuMovimento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImplantaSaldo, Me.mnuPedido, Me.mnuRecepcao, Me.mnuDoacao, Me.mnuDevNota, Me.mnuTransf, Me.mnuAcerto, Me.mnuInventarioAlmoxarifado, Me.mnuBaixaInservivel, Me.mnuGerNF, Me.mnuTracoVoltar, Me.mnuVoltar})
        Me.mnuMovimento.Name = "mnuMovimento"
        Me.mnuMovimento.Size = New System.Drawing.Size(71, 20)
        Me.mnuMovimento.Tag = "mnuMovimento"
        Me.mnuMovimento.Text = "&Movimento"
        '
        'mnuImplantaSaldo
        '
        Me.mnuImplantaSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuImplantaSaldo.HelpContextID = 201000000
        Me.mnuImplantaSaldo.Name = "mnuImplantaSaldo"
        Me.mnuImplantaSaldo.Size = New System.Drawing.Size(222, 22)
        Me.mnuImplantaSaldo.Tag = "mnuImplantaSaldo"
        Me.mnuImplantaSaldo.Text = "&Implantação do Saldo"
        '
        'mnuPedido
        '
        Me.mnuPedido.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPedMaterial, Me.mnuPedBens, Me.mnuPedObras})
        Me.mnuPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPedido.Name = "mnuPedido"
        Me.mnuPedido.Size = New System.Drawing.Size(222, 22)
        Me.mnuPedido.Tag = "mnuPedido"
        Me.mnuPedido.Text = "&Pedido de Compra"
        '
        'mnuPedMaterial
        '
        Me.mnuPedMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPedMaterial.HelpContextID = 206000000
        Me.mnuPedMaterial.Name = "mnuPedMaterial"
        Me.mnuPedMaterial.Size = New System.Drawing.Size(178, 22)
        Me.mnuPedMaterial.Tag = "mnuPedMaterial"
        Me.mnuPedMaterial.Text = "&Materiais de Consumo"
        '
        'mnuPedBens
        '
        Me.mnuPedBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPedBens.HelpContextID = 206020000
        Me.mnuPedBens.Name = "mnuPedBens"
        Me.mnuPedBens.Size = New System.Drawing.Size(178, 22)
        Me.mnuPedBens.Tag = "mnuPedBens"
        Me.mnuPedBens.Text = "&Bens Patrimoniais"
        '
        'mnuPedObras
        '
        Me.mnuPedObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPedObras.HelpContextID = 206030000
        Me.mnuPedObras.Name = "mnuPedObras"
        Me.mnuPedObras.Size = New System.Drawing.Size(178, 22)
        Me.mnuPedObras.Tag = "mnuPedObras"
        Me.mnuPedObras.Text = "&Obras e Serviços"
        '
        'mnuRecepcao
        '
        Me.mnuRecepcao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDigNota, Me.mnuRecepcaoBens, Me.mnuRecepcaoObras, Me.mnuConferencia})
        Me.mnuRecepcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRecepcao.Name = "mnuRecepcao"
        Me.mnuRecepcao.Size = New System.Drawing.Size(222, 22)
        Me.mnuRecepcao.Tag = "mnuRecepcao"
        Me.mnuRecepcao.Text = "Nota de &Compra"
        '
        'mnuDigNota
        '
        Me.mnuDigNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDigNota.HelpContextID = 203010000
        Me.mnuDigNota.Name = "mnuDigNota"
        Me.mnuDigNota.Size = New System.Drawing.Size(178, 22)
        Me.mnuDigNota.Tag = "mnuDigNota"
        Me.mnuDigNota.Text = "&Materiais de Consumo"
        '
        'mnuRecepcaoBens
        '
        Me.mnuRecepcaoBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRecepcaoBens.HelpContextID = 203010200
        Me.mnuRecepcaoBens.Name = "mnuRecepcaoBens"
        Me.mnuRecepcaoBens.Size = New System.Drawing.Size(178, 22)
        Me.mnuRecepcaoBens.Tag = "mnuRecepcaoBens"
        Me.mnuRecepcaoBens.Text = "&Bens Patrimoniais"
        '
        'mnuRecepcaoObras
        '
        Me.mnuRecepcaoObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRecepcaoObras.HelpContextID = 203010300
        Me.mnuRecepcaoObras.Name = "mnuRecepcaoObras"
        Me.mnuRecepcaoObras.Size = New System.Drawing.Size(178, 22)
        Me.mnuRecepcaoObras.Tag = "mnuRecepcaoObras"
        Me.mnuRecepcaoObras.Text = "&Obras e Serviços"
        '
        'mnuConferencia
        '
        Me.mnuConferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuConferencia.Name = "mnuConferencia"
        Me.mnuConferencia.Size = New System.Drawing.Size(178, 22)
        Me.mnuConferencia.Tag = "mnuConferencia"
        Me.mnuConferencia.Text = "Co&nferência da Nota"
        '
        'mnuDoacao
        '
        Me.mnuDoacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDoacao.HelpContextID = 203050000
        Me.mnuDoacao.Name = "mnuDoacao"
        Me.mnuDoacao.Size = New System.Drawing.Size(222, 22)
        Me.mnuDoacao.Tag = "mnuDoacao"
        Me.mnuDoacao.Text = "&Entrada por Doação"
        '
        'mnuDevNota
        '
        Me.mnuDevNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDevNota.HelpContextID = 203020000
        Me.mnuDevNota.Name = "mnuDevNota"
        Me.mnuDevNota.Size = New System.Drawing.Size(222, 22)
        Me.mnuDevNota.Tag = "mnuDevNota"
        Me.mnuDevNota.Text = "&Devolução da Nota de Compra"
        '
        'mnuTransf
        '
        Me.mnuTransf.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSolicitaTransf, Me.mnuTransfere, Me.mnuTransfereGlobal, Me.mnuTransfereLocalFisico, Me.mnuRecebeTransferencia, Me.mnuCancelRecebeTr})
        Me.mnuTransf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTransf.Name = "mnuTransf"
        Me.mnuTransf.Size = New System.Drawing.Size(222, 22)
        Me.mnuTransf.Tag = "mnuTransfere"
        Me.mnuTransf.Text = "&Transferências"
        '
        'mnuSolicitaTransf
        '
        Me.mnuSolicitaTransf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSolicitaTransf.HelpContextID = 204010000
        Me.mnuSolicitaTransf.Name = "mnuSolicitaTransf"
        Me.mnuSolicitaTransf.Size = New System.Drawing.Size(306, 22)
        Me.mnuSolicitaTransf.Tag = "mnuSolicitaTransf"
        Me.mnuSolicitaTransf.Text = "&Solicitação de Transferência"
        '
        'mnuTransfere
        '
        Me.mnuTransfere.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTransfere.HelpContextID = 204000000
        Me.mnuTransfere.Name = "mnuTransfere"
        Me.mnuTransfere.Size = New System.Drawing.Size(306, 22)
        Me.mnuTransfere.Tag = "mnuTransfereAlmox"
        Me.mnuTransfere.Text = "Transferência de &Almoxarifado"
        '
        'mnuTransfereGlobal
        '
        Me.mnuTransfereGlobal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTransfereGlobal.HelpContextID = 204100000
        Me.mnuTransfereGlobal.Name = "mnuTransfereGlobal"
        Me.mnuTransfereGlobal.Size = New System.Drawing.Size(306, 22)
        Me.mnuTransfereGlobal.Tag = "mnuTransfereGlobal"
        Me.mnuTransfereGlobal.Text = "Transferência de Almoxarifado - &Global"
        '
        'mnuTransfereLocalFisico
        '
        Me.mnuTransfereLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuTransfereLocalFisico.HelpContextID = 204020000
        Me.mnuTransfereLocalFisico.Name = "mnuTransfereLocalFisico"
        Me.mnuTransfereLocalFisico.Size = New System.Drawing.Size(306, 22)
        Me.mnuTransfereLocalFisico.Tag = "mnuTransfereLocalFi"
        Me.mnuTransfereLocalFisico.Text = "Transferência de &Local Físico"
        '
        'mnuRecebeTransferencia
        '
        Me.mnuRecebeTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuRecebeTransferencia.HelpContextID = 208000000
        Me.mnuRecebeTransferencia.Name = "mnuRecebeTransferencia"
        Me.mnuRecebeTransferencia.Size = New System.Drawing.Size(306, 22)
        Me.mnuRecebeTransferencia.Tag = "mnuRecebeTrans"
        Me.mnuRecebeTransferencia.Text = "&Recebimento da Transferência"
        '
        'mnuCancelRecebeTr
        '
        Me.mnuCancelRecebeTr.Name = "mnuCancelRecebeTr"
        Me.mnuCancelRecebeTr.Size = New System.Drawing.Size(306, 22)
        Me.mnuCancelRecebeTr.Tag = "mnuCancelRecebeTr"
        Me.mnuCancelRecebeTr.Text = "Cancelamento do Recebimento da Transferência"
        '
        'mnuAcerto
        '
        Me.mnuAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAcerto.HelpContextID = 205000000
        Me.mnuAcerto.Name = "mnuAcerto"
        Me.mnuAcerto.Size = New System.Drawing.Size(222, 22)
        Me.mnuAcerto.Tag = "mnuAcerto"
        Me.mnuAcerto.Text = "&Acerto do Inventário"
        '
        'mnuInventarioAlmoxarifado
        '
        Me.mnuInventarioAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuInventarioAlmoxarifado.HelpContextID = 207000000
        Me.mnuInventarioAlmoxarifado.Name = "mnuInventarioAlmoxarifado"
        Me.mnuInventarioAlmoxarifado.Size = New System.Drawing.Size(222, 22)
        Me.mnuInventarioAlmoxarifado.Tag = "mnuInventarioAlm"
        Me.mnuInventarioAlmoxarifado.Text = "I&nventário de Almoxarifado"
        '
        'mnuBaixaInservivel
        '
        Me.mnuBaixaInservivel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuBaixaInservivel.Name = "mnuBaixaInservivel"
        Me.mnuBaixaInservivel.Size = New System.Drawing.Size(222, 22)
        Me.mnuBaixaInservivel.Tag = "mnuBaixaInservivel"
        Me.mnuBaixaInservivel.Text = "&Baixa de Inservível"
        '
        'mnuGerNF
        '
        Me.mnuGerNF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuGerNF.HelpContextID = 414016000
        Me.mnuGerNF.Name = "mnuGerNF"
        Me.mnuGerNF.Size = New System.Drawing.Size(222, 22)
        Me.mnuGerNF.Tag = "mnuGerNF"
        Me.mnuGerNF.Text = "&Gerenciamento de NF-e/NFS-e"
        '
        'mnuTracoVoltar
        '
        Me.mnuTracoVoltar.Name = "mnuTracoVoltar"
        Me.mnuTracoVoltar.Size = New System.Drawing.Size(219, 6)
        '
        'mnuVoltar
        '
        Me.mnuVoltar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuVoltar.Name = "mnuVoltar"
        Me.mnuVoltar.Size = New System.Drawing.Size(222, 22)
        Me.mnuVoltar.Tag = "mnuVoltar-mov"
        Me.mnuVoltar.Text = "&Voltar"
        '
        'mnuRequisicao
        '
        Me.mnuRequisicao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDRequisicao, Me.mnuEntrega, Me.mnuAltReqPen, Me.mnuAFcetil, Me.mnuDevRequisicao})
        Me.mnuRequisicao.Name = "mnuRequisicao"
        Me.mnuRequisicao.Size = New System.Drawing.Size(77, 20)
        Me.mnuRequisicao.Tag = "mnuRequisicao"
        Me.mnuRequisicao.Text = "&Requisições"
        '
        'mnuDRequisicao
        '
        Me.mnuDRequisicao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDReqMaterial, Me.mnuDReqBens, Me.mnuDReqObras})
        Me.mnuDRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDRequisicao.Name = "mnuDRequisicao"
        Me.mnuDRequisicao.Size = New System.Drawing.Size(241, 22)
        Me.mnuDRequisicao.Tag = "mnuDRequisicao"
        Me.mnuDRequisicao.Text = "&Digitação de Requisições"
        '
        'mnuDReqMaterial
        '
        Me.mnuDReqMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDReqMaterial.HelpContextID = 202010000
        Me.mnuDReqMaterial.Name = "mnuDReqMaterial"
        Me.mnuDReqMaterial.Size = New System.Drawing.Size(249, 22)
        Me.mnuDReqMaterial.Tag = "mnuDReqMaterial"
        Me.mnuDReqMaterial.Text = "Requisição de &Materiais de Consumo"
        '
        'mnuDReqBens
        '
        Me.mnuDReqBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDReqBens.HelpContextID = 202010200
        Me.mnuDReqBens.Name = "mnuDReqBens"
        Me.mnuDReqBens.Size = New System.Drawing.Size(249, 22)
        Me.mnuDReqBens.Tag = "mnuDReqBens"
        Me.mnuDReqBens.Text = "Requisição de &Bens Patrimoniais"
        '
        'mnuDReqObras
        '
        Me.mnuDReqObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDReqObras.HelpContextID = 202010300
        Me.mnuDReqObras.Name = "mnuDReqObras"
        Me.mnuDReqObras.Size = New System.Drawing.Size(249, 22)
        Me.mnuDReqObras.Tag = "mnuDReqObras"
        Me.mnuDReqObras.Text = "Requisição de &Obras e Serviços"
        '
        'mnuEntrega
        '
        Me.mnuEntrega.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuEntrega.HelpContextID = 202020000
        Me.mnuEntrega.Name = "mnuEntrega"
        Me.mnuEntrega.Size = New System.Drawing.Size(241, 22)
        Me.mnuEntrega.Tag = "mnuEntrega"
        Me.mnuEntrega.Text = "&Entrega de Materiais"
        '
        'mnuAltReqPen
        '
        Me.mnuAltReqPen.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAltReqPen.HelpContextID = 202040000
        Me.mnuAltReqPen.Name = "mnuAltReqPen"
        Me.mnuAltReqPen.Size = New System.Drawing.Size(241, 22)
        Me.mnuAltReqPen.Tag = "mnuAltReqPen"
        Me.mnuAltReqPen.Text = "Alteração de Requisição &Pendente"
        '
        'mnuAFcetil
        '
        Me.mnuAFcetil.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDReqAFcetil, Me.mnuEntregaAFcetil})
        Me.mnuAFcetil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAFcetil.Name = "mnuAFcetil"
        Me.mnuAFcetil.Size = New System.Drawing.Size(241, 22)
        Me.mnuAFcetil.Tag = "mnuAFcetil"
        Me.mnuAFcetil.Text = "GOVBR AF"
        '
        'mnuDReqAFcetil
        '
        Me.mnuDReqAFcetil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDReqAFcetil.HelpContextID = 202010000
        Me.mnuDReqAFcetil.Name = "mnuDReqAFcetil"
        Me.mnuDReqAFcetil.Size = New System.Drawing.Size(190, 22)
        Me.mnuDReqAFcetil.Tag = "mnuDReqAFcetil"
        Me.mnuDReqAFcetil.Text = "&Digitação da Requisição"
        '
        'mnuEntregaAFcetil
        '
        Me.mnuEntregaAFcetil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuEntregaAFcetil.HelpContextID = 202020000
        Me.mnuEntregaAFcetil.Name = "mnuEntregaAFcetil"
        Me.mnuEntregaAFcetil.Size = New System.Drawing.Size(190, 22)
        Me.mnuEntregaAFcetil.Tag = "mnuEntregaAFcetil"
        Me.mnuEntregaAFcetil.Text = "&Entrega de Materiais"
        '
        'mnuDevRequisicao
        '
        Me.mnuDevRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDevRequisicao.HelpContextID = 202030000
        Me.mnuDevRequisicao.Name = "mnuDevRequisicao"
        Me.mnuDevRequisicao.Size = New System.Drawing.Size(241, 22)
        Me.mnuDevRequisicao.Tag = "mnuDevRequisicao"
        Me.mnuDevRequisicao.Text = "Devolução da Entrega de &Materiais"
        '
        'mnuSuporte
        '
        Me.mnuSuporte.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDefinicaoRelatorios, Me.mnuEquivalenciaFontes, Me.mnuVisualizacaoRelatorios, Me.mnuHifenSuporte01, Me.mnuManutValor, Me.mnuTraçoManutValor, Me.mnuAcertoData, Me.mnuHifenSuporte02, Me.mnuCalculadora})
        Me.mnuSuporte.Name = "mnuSuporte"
        Me.mnuSuporte.Size = New System.Drawing.Size(56, 20)
        Me.mnuSuporte.Tag = "mnuSuporte"
        Me.mnuSuporte.Text = "&Suporte"
        '
        'mnuDefinicaoRelatorios
        '
        Me.mnuDefinicaoRelatorios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDefinicaoRelatorios.HelpContextID = 990070000
        Me.mnuDefinicaoRelatorios.Name = "mnuDefinicaoRelatorios"
        Me.mnuDefinicaoRelatorios.Size = New System.Drawing.Size(230, 22)
        Me.mnuDefinicaoRelatorios.Tag = "mnuDefinicaoRel"
        Me.mnuDefinicaoRelatorios.Text = "&Definição de Relatórios"
        '
        'mnuEquivalenciaFontes
        '
        Me.mnuEquivalenciaFontes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuEquivalenciaFontes.HelpContextID = 990080000
        Me.mnuEquivalenciaFontes.Name = "mnuEquivalenciaFontes"
        Me.mnuEquivalenciaFontes.Size = New System.Drawing.Size(230, 22)
        Me.mnuEquivalenciaFontes.Tag = "mnuEquivFontes"
        Me.mnuEquivalenciaFontes.Text = "&Equivalência de Fontes"
        '
        'mnuVisualizacaoRelatorios
        '
        Me.mnuVisualizacaoRelatorios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuVisualizacaoRelatorios.HelpContextID = 990060000
        Me.mnuVisualizacaoRelatorios.Name = "mnuVisualizacaoRelatorios"
        Me.mnuVisualizacaoRelatorios.Size = New System.Drawing.Size(230, 22)
        Me.mnuVisualizacaoRelatorios.Tag = "mnuVisualizacaoRel"
        Me.mnuVisualizacaoRelatorios.Text = "&Visualização de Relatórios"
        '
        'mnuHifenSuporte01
        '
        Me.mnuHifenSuporte01.Name = "mnuHifenSuporte01"
        Me.mnuHifenSuporte01.Size = New System.Drawing.Size(227, 6)
        '
        'mnuManutValor
        '
        Me.mnuManutValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuManutValor.HelpContextID = 205010000
        Me.mnuManutValor.Name = "mnuManutValor"
        Me.mnuManutValor.Size = New System.Drawing.Size(230, 22)
        Me.mnuManutValor.Tag = "mnuManutValor"
        Me.mnuManutValor.Text = "&Manutenção de Valor de Compra"
        '
        'mnuTraçoManutValor
        '
        Me.mnuTraçoManutValor.Name = "mnuTraçoManutValor"
        Me.mnuTraçoManutValor.Size = New System.Drawing.Size(227, 6)
        '
        'mnuAcertoData
        '
        Me.mnuAcertoData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAcertoData.HelpContextID = 211000000
        Me.mnuAcertoData.Name = "mnuAcertoData"
        Me.mnuAcertoData.Size = New System.Drawing.Size(230, 22)
        Me.mnuAcertoData.Tag = "mnuAcertoVencimento"
        Me.mnuAcertoData.Text = "M&anutenção de Lote"
        '
        'mnuHifenSuporte02
        '
        Me.mnuHifenSuporte02.Name = "mnuHifenSuporte02"
        Me.mnuHifenSuporte02.Size = New System.Drawing.Size(227, 6)
        '
        'mnuCalculadora
        '
        Me.mnuCalculadora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuCalculadora.HelpContextID = 123456789
        Me.mnuCalculadora.Name = "mnuCalculadora"
        Me.mnuCalculadora.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuCalculadora.Size = New System.Drawing.Size(230, 22)
        Me.mnuCalculadora.Tag = "mnuCalculadora-MOV"
        Me.mnuCalculadora.Text = "&Calculadora"
        '
        'mnuAjuda
        '
        Me.mnuAjuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAjudaSistema, Me.mnuHifenAjuda01, Me.mnuSobre})
        Me.mnuAjuda.Name = "mnuAjuda"
        Me.mnuAjuda.Size = New System.Drawing.Size(46, 20)
        Me.mnuAjuda.Tag = "Menu25-5-1-MOV"
        Me.mnuAjuda.Text = "A&juda"
        '
        'mnuAjudaSistema
        '
        Me.mnuAjudaSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAjudaSistema.Name = "mnuAjudaSistema"
        Me.mnuAjudaSistema.Size = New System.Drawing.Size(135, 22)
        Me.mnuAjudaSistema.Tag = "Menu25-5-MOV"
        Me.mnuAjudaSistema.Text = "&Ajuda do CM"
        '
        'mnuHifenAjuda01
        '
        Me.mnuHifenAjuda01.Name = "mnuHifenAjuda01"
        Me.mnuHifenAjuda01.Size = New System.Drawing.Size(132, 6)
        '
        'mnuSobre
        '
        Me.mnuSobre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuSobre.HelpContextID = 991040000
        Me.mnuSobre.Name = "mnuSobre"
        Me.mnuSobre.Size = New System.Drawing.Size(135, 22)
        Me.mnuSobre.Tag = "Menu20-20-1"
        Me.mnuSobre.Text = "&Sobre"
        '
        'pMenuLateral
        '
        Me.pMenuLateral.Controls.Add(Me.sebMenuLateral)
        Me.pMenuLateral.Controls.Add(Me.pMenuBotoes)
        Me.pMenuLateral.Dock = System.Windows.Forms.DockStyle.Left
        Me.pMenuLateral.Location = New System.Drawing.Point(0, 57)
        Me.pMenuLateral.Margin = New System.Windows.Forms.Padding(0)
        Me.pMenuLateral.Name = "pMenuLateral"
        Me.pMenuLateral.Size = New System.Drawing.Size(230, 668)
        Me.pMenuLateral.TabIndex = 20
        '
        'sebMenuLateral
        '
        Me.sebMenuLateral.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sebMenuLateral.AutoScroll = True
        Me.sebMenuLateral.BackColor = System.Drawing.SystemColors.Control
        Me.sebMenuLateral.ImageList = Nothing
        Me.sebMenuLateral.Location = New System.Drawing.Point(24, 0)
        Me.sebMenuLateral.Margin = New System.Windows.Forms.Padding(0)
        Me.sebMenuLateral.Name = "sebMenuLateral"
        Me.sebMenuLateral.Padding = New System.Windows.Forms.Padding(1)
        Me.sebMenuLateral.Size = New System.Drawing.Size(206, 668)
        Me.sebMenuLateral.TabIndex = 15
        '
        'pMenuBotoes
        '
        Me.pMenuBotoes.BackColor = System.Drawing.SystemColors.Control
        Me.pMenuBotoes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pMenuBotoes.Controls.Add(Me.ptbObrasServicos)
        Me.pMenuBotoes.Controls.Add(Me.ptbBensPatrimoniais)
        Me.pMenuBotoes.Controls.Add(Me.ptbMaterialConsumo)
        Me.pMenuBotoes.Dock = System.Windows.Forms.DockStyle.Left
        Me.pMenuBotoes.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.pMenuBotoes.Location = New System.Drawing.Point(0, 0)
        Me.pMenuBotoes.Margin = New System.Windows.Forms.Padding(1)
        Me.pMenuBotoes.Name = "pMenuBotoes"
        Me.pMenuBotoes.Size = New System.Drawing.Size(24, 668)
        Me.pMenuBotoes.TabIndex = 2
        '
        'ptbObrasServicos
        '
        Me.ptbObrasServicos.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.ptbObrasServicos.Dock = System.Windows.Forms.DockStyle.Top
        Me.ptbObrasServicos.Image = CType(resources.GetObject("ptbObrasServicos.Image"), System.Drawing.Image)
        Me.ptbObrasServicos.Location = New System.Drawing.Point(0, 300)
        Me.ptbObrasServicos.Name = "ptbObrasServicos"
        Me.ptbObrasServicos.Size = New System.Drawing.Size(24, 150)
        Me.ptbObrasServicos.TabIndex = 28
        Me.ptbObrasServicos.TabStop = False
        '
        'ptbBensPatrimoniais
        '
        Me.ptbBensPatrimoniais.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.ptbBensPatrimoniais.Dock = System.Windows.Forms.DockStyle.Top
        Me.ptbBensPatrimoniais.Image = CType(resources.GetObject("ptbBensPatrimoniais.Image"), System.Drawing.Image)
        Me.ptbBensPatrimoniais.Location = New System.Drawing.Point(0, 150)
        Me.ptbBensPatrimoniais.Name = "ptbBensPatrimoniais"
        Me.ptbBensPatrimoniais.Size = New System.Drawing.Size(24, 150)
        Me.ptbBensPatrimoniais.TabIndex = 27
        Me.ptbBensPatrimoniais.TabStop = False
        '
        'ptbMaterialConsumo
        '
        Me.ptbMaterialConsumo.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.ptbMaterialConsumo.Dock = System.Windows.Forms.DockStyle.Top
        Me.ptbMaterialConsumo.Image = CType(resources.GetObject("ptbMaterialConsumo.Image"), System.Drawing.Image)
        Me.ptbMaterialConsumo.Location = New System.Drawing.Point(0, 0)
        Me.ptbMaterialConsumo.Name = "ptbMaterialConsumo"
        Me.ptbMaterialConsumo.Size = New System.Drawing.Size(24, 150)
        Me.ptbMaterialConsumo.TabIndex = 26
        Me.ptbMaterialConsumo.TabStop = False
        '
        'pMenuT
        '
        Me.pMenuT.Location = New System.Drawing.Point(24, 57)
        Me.pMenuT.Name = "pMenuT"
        Me.pMenuT.Size = New System.Drawing.Size(206, 668)
        Me.pMenuT.TabIndex = 22
        '
        'mdiPrincipal
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(817, 746)
        Me.Controls.Add(Me.pMenuT)
        Me.Controls.Add(Me.pMenuLateral)
        Me.Controls.Add(Me.stbMDI)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LinkMode = 1
        Me.LinkTopic = "MDIForm1"
        Me.Location = New System.Drawing.Point(275, 233)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "mdiPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "mdiMovimentacoes"
        Me.Text = "CM - Movimentações"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        Me.Controls.SetChildIndex(Me.stbMDI, 0)
        Me.Controls.SetChildIndex(Me.pMenuLateral, 0)
        Me.Controls.SetChildIndex(Me.pMenuT, 0)
        CType(Me.imlIcone16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.stbMDI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.pMenuLateral.ResumeLayout(False)
        CType(Me.sebMenuLateral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pMenuBotoes.ResumeLayout(False)
        CType(Me.ptbObrasServicos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ptbBensPatrimoniais, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ptbMaterialConsumo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
