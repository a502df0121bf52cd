Partial Class mdiPrincipal
  Inherits SUControls.SUMdiForm

  'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
  'Pode ser modificado usando o Windows Form Designer.  
  'Não o modifique usando o editor de códigos.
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
    Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim SuButtonBarButton5 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim SuButtonBarButton6 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Me.imlIcone16 = New SUControls.SUImageList()
    Me.imlIcone16_Control = New System.Windows.Forms.ImageList(Me.components)
    Me.stbMDI = New SUControls.SUStatusBar()
    Me.sbbButtonBar = New SUControls.SUButtonBar()
    Me.MenuStrip1 = New SUControls.SUMainMenu()
    Me.mnuTabelas = New SUControls.SUMenu()
    Me.mnuUnidadeGestora = New SUControls.SUMenu()
    Me.mnuAlmoxarifado = New SUControls.SUMenu()
    Me.mnuClassificacao = New SUControls.SUMenu()
    Me.mnuClasseMaterial = New SUControls.SUMenu()
    Me.mnuClasseBem = New SUControls.SUMenu()
    Me.mnuClasseObra = New SUControls.SUMenu()
    Me.mnuOrgao = New SUControls.SUMenu()
    Me.mnuLocalizacao = New SUControls.SUMenu()
    Me.mnuCotasConsumo = New SUControls.SUMenu()
    Me.mnuCentroCustoPai = New SUControls.SUMenu()
    Me.mnuCentroCusto = New SUControls.SUMenu()
    Me.mnuCentroCMascara = New SUControls.SUMenu()
    Me.mnuLocalFisico = New SUControls.SUMenu()
    Me.mnuUnidadeMedida = New SUControls.SUMenu()
    Me.mnuProduto = New SUControls.SUMenu()
    Me.mnuMaterial = New SUControls.SUMenu()
    Me.mnuBens = New SUControls.SUMenu()
    Me.mnuObras = New SUControls.SUMenu()
    Me.mnuTracaCont = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuControle = New SUControls.SUMenu()
    Me.mnuMotivoMovimentacao = New SUControls.SUMenu()
    Me.mnuProjeto = New SUControls.SUMenu()
    Me.mnuOperacaoFiscal = New SUControls.SUMenu()
    Me.mnuFabricante = New SUControls.SUMenu()
    Me.mnuCSeparador = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuMenuComissao = New SUControls.SUMenu()
    Me.mnuCargo = New SUControls.SUMenu()
    Me.mnuIntegrante = New SUControls.SUMenu()
    Me.mnuComissaoInvetario = New SUControls.SUMenu()
    Me.mnuModulos = New SUControls.SUMenu()
    Me.mnuModuloMovimentacao = New SUControls.SUMenu()
    Me.mnuModuloInformacoes = New SUControls.SUMenu()
    Me.mnuModuloGeral = New SUControls.SUMenu()
    Me.mnuSuporte = New SUControls.SUMenu()
    Me.mnuGruposUsuarios = New SUControls.SUMenu()
    Me.mnuAutTemporaria = New SUControls.SUMenu()
    Me.mnuReinicializa = New SUControls.SUMenu()
    Me.mnuHistoricoAcessos = New SUControls.SUMenu()
    Me.mnuHifenSuporte2 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuLicencaUso = New SUControls.SUMenu()
    Me.mnuHifenSuporte01 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuDefinicaoRelatorios = New SUControls.SUMenu()
    Me.mnuEquivalenciaFontes = New SUControls.SUMenu()
    Me.mnuVisualizacaoRelatorios = New SUControls.SUMenu()
    Me.mnuRelCustomizados = New SUControls.SUMenu()
    Me.mnuHifenSuporte02 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuSuporteFormatacaoDocumentos = New SUControls.SUMenu()
    Me.mnuTraco3 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuProgramasExternos = New SUControls.SUMenu()
    Me.mnuProgramaExterno_000 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_001 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuProgramaExterno_002 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_003 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_004 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_005 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_006 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_007 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_008 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_009 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_010 = New SUControls.SUMenu()
    Me.mnuProgramaExterno_011 = New SUControls.SUMenu()
    Me.mnuHifenProgramasExternos = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuConexaoServidorDados = New SUControls.SUMenu()
    Me.mnuHifenSuporte05 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuParametros = New SUControls.SUMenu()
    Me.mnuHifenParametros = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuParametrosGartaTor = New SUControls.SUMenu()
    Me.mnuParametrosGerais = New SUControls.SUMenu()
    Me.mnuParametroF = New SUControls.SUMenu()
    Me.mnuRequisicaoF = New SUControls.SUMenu()
    Me.mnuParametroE = New SUControls.SUMenu()
    Me.mnuEntregaF = New SUControls.SUMenu()
    Me.mnuDevolucaoF = New SUControls.SUMenu()
    Me.mnuTransferenciaF = New SUControls.SUMenu()
    Me.mnuAcertoF = New SUControls.SUMenu()
    Me.mnuPedidoF = New SUControls.SUMenu()
    Me.mnuEtiquetaF = New SUControls.SUMenu()
    Me.mnuParNotaRecebimento = New SUControls.SUMenu()
    Me.mnuIntegraCP = New SUControls.SUMenu()
    Me.mnuIntegraSP = New SUControls.SUMenu()
    Me.mnuRecalculo = New SUControls.SUMenu()
    Me.mnuAgendamento = New SUControls.SUMenu()
    Me.mnuVirada = New SUControls.SUMenu()
    Me.mnuCopiaOrgao = New SUControls.SUMenu()
    Me.mnuCopiaCentroCusto = New SUControls.SUMenu()
    Me.mnuPermissaoAcesso = New SUControls.SUMenu()
    Me.mnuUsuarioOrgao = New SUControls.SUMenu()
    Me.mnuBloqueio = New SUControls.SUMenu()
    Me.mnuLimpeza = New SUControls.SUMenu()
    Me.mnuCalculadora = New SUControls.SUMenu()
    Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuExclusaoFornecedor = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuAjuda = New SUControls.SUMenu()
    Me.mnuAjudaSistema = New SUControls.SUMenu()
    Me.mnuNovidades = New SUControls.SUMenu()
    Me.mnuHifenAjuda01 = New System.Windows.Forms.ToolStripSeparator()
    Me.mnuSobre = New SUControls.SUMenu()
    DirectCast(Me.imlIcone16, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.stbMDI, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.MenuStrip1.SuspendLayout()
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
    Me.stbMDI.Location = New System.Drawing.Point(0, 491)
    Me.stbMDI.Name = "stbMDI"
    SuStatusBarPanel1.HasBorder = False
    SuStatusBarPanel1.Name = "Logomarca"
    SuStatusBarPanel1.Picture = CType(resources.GetObject("SuStatusBarPanel1.Picture"), System.Drawing.Image)
    SuStatusBarPanel1.Visible = False
    SuStatusBarPanel1.Width = 1230
    SuStatusBarPanel2.HasBorder = False
    SuStatusBarPanel2.Name = "Descrição"
    SuStatusBarPanel2.Width = 3000
    SuStatusBarPanel3.AutoSize = True
    SuStatusBarPanel3.Name = "Usuário"
    SuStatusBarPanel3.Picture = CType(resources.GetObject("SuStatusBarPanel3.Picture"), System.Drawing.Image)
    SuStatusBarPanel3.RightOriented = True
    SuStatusBarPanel3.Width = 106
    SuStatusBarPanel4.AutoSize = True
    SuStatusBarPanel4.Name = "Enter+Tab"
    SuStatusBarPanel4.Picture = CType(resources.GetObject("SuStatusBarPanel4.Picture"), System.Drawing.Image)
    SuStatusBarPanel4.RightOriented = True
    SuStatusBarPanel4.Text = "Enter+Tab"
    SuStatusBarPanel4.Width = 871
    SuStatusBarPanel5.AutoSize = True
    SuStatusBarPanel5.Name = "Plataforma"
    SuStatusBarPanel5.Picture = CType(resources.GetObject("SuStatusBarPanel5.Picture"), System.Drawing.Image)
    SuStatusBarPanel5.RightOriented = True
    SuStatusBarPanel5.Width = 106
    SuStatusBarPanel6.AutoSize = True
    SuStatusBarPanel6.Name = "Versão"
    SuStatusBarPanel6.Picture = CType(resources.GetObject("SuStatusBarPanel6.Picture"), System.Drawing.Image)
    SuStatusBarPanel6.RightOriented = True
    SuStatusBarPanel6.Width = 106
    SuStatusBarPanel7.AutoSize = True
    SuStatusBarPanel7.Name = "Surotinas"
    SuStatusBarPanel7.Picture = CType(resources.GetObject("SuStatusBarPanel7.Picture"), System.Drawing.Image)
    SuStatusBarPanel7.RightOriented = True
    SuStatusBarPanel7.ToolTipText = "Versão Surotinas"
    SuStatusBarPanel7.Width = 106
    SuStatusBarPanel8.AutoSize = True
    SuStatusBarPanel8.Name = "Executavel"
    SuStatusBarPanel8.Picture = CType(resources.GetObject("SuStatusBarPanel8.Picture"), System.Drawing.Image)
    SuStatusBarPanel8.RightOriented = True
    SuStatusBarPanel8.ToolTipText = "Data do executável"
    SuStatusBarPanel8.Width = 106
    Me.stbMDI.Panels.Add(SuStatusBarPanel1)
    Me.stbMDI.Panels.Add(SuStatusBarPanel2)
    Me.stbMDI.Panels.Add(SuStatusBarPanel3)
    Me.stbMDI.Panels.Add(SuStatusBarPanel4)
    Me.stbMDI.Panels.Add(SuStatusBarPanel5)
    Me.stbMDI.Panels.Add(SuStatusBarPanel6)
    Me.stbMDI.Panels.Add(SuStatusBarPanel7)
    Me.stbMDI.Panels.Add(SuStatusBarPanel8)
    Me.stbMDI.Size = New System.Drawing.Size(529, 21)
    Me.stbMDI.TabIndex = 1
    '
    'sbbButtonBar
    '
    Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
    Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
    SuButtonBarButton1.AccessKey = "C"
    SuButtonBarButton1.Picture = CType(resources.GetObject("SuButtonBarButton1.Picture"), System.Drawing.Image)
    SuButtonBarButton1.Text = "Cadastro de Materiais"
    SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
    SuButtonBarButton2.Text = "Recálculo"
    SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
    SuButtonBarButton3.SeparatorAfter = True
    SuButtonBarButton3.Text = "Calculadora"
    SuButtonBarButton4.Picture = CType(resources.GetObject("SuButtonBarButton4.Picture"), System.Drawing.Image)
    SuButtonBarButton4.Text = "Troca de Usuário"
    SuButtonBarButton5.Picture = CType(resources.GetObject("SuButtonBarButton5.Picture"), System.Drawing.Image)
    SuButtonBarButton5.Text = "Visualização de Relatórios"
    SuButtonBarButton6.Picture = CType(resources.GetObject("SuButtonBarButton6.Picture"), System.Drawing.Image)
    SuButtonBarButton6.Text = "Sobre"
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
    Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
    Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
    Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.sbbButtonBar.KeyPreview = True
    Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
    Me.sbbButtonBar.Name = "sbbButtonBar"
    Me.sbbButtonBar.Size = New System.Drawing.Size(529, 33)
    Me.sbbButtonBar.TabIndex = 0
    '
    'MenuStrip1
    '
    Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTabelas, Me.mnuModulos, Me.mnuSuporte, Me.mnuAjuda})
    Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
    Me.MenuStrip1.Name = "MenuStrip1"
    Me.MenuStrip1.Size = New System.Drawing.Size(529, 24)
    Me.MenuStrip1.TabIndex = 2
    '
    'mnuTabelas
    '
    Me.mnuTabelas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUnidadeGestora, Me.mnuAlmoxarifado, Me.mnuClassificacao, Me.mnuOrgao, Me.mnuCentroCustoPai, Me.mnuLocalFisico, Me.mnuUnidadeMedida, Me.mnuProduto, Me.mnuMotivoMovimentacao, Me.mnuProjeto, Me.mnuOperacaoFiscal, Me.mnuFabricante, Me.mnuCSeparador, Me.mnuMenuComissao})
    Me.mnuTabelas.Name = "mnuTabelas"
    Me.mnuTabelas.Size = New System.Drawing.Size(57, 20)
    Me.mnuTabelas.Tag = "Menu05"
    Me.mnuTabelas.Text = "&Tabelas"
    '
    'mnuUnidadeGestora
    '
    Me.mnuUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuUnidadeGestora.HelpContextID = 405090000
    Me.mnuUnidadeGestora.Image = CType(resources.GetObject("mnuUnidadeGestora.Image"), System.Drawing.Image)
    Me.mnuUnidadeGestora.Name = "mnuUnidadeGestora"
    Me.mnuUnidadeGestora.Size = New System.Drawing.Size(194, 22)
    Me.mnuUnidadeGestora.Tag = "mnuUnidadeGestora"
    Me.mnuUnidadeGestora.Text = "Un&idade Gestora"
    '
    'mnuAlmoxarifado
    '
    Me.mnuAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuAlmoxarifado.HelpContextID = 101000000
    Me.mnuAlmoxarifado.Image = CType(resources.GetObject("mnuAlmoxarifado.Image"), System.Drawing.Image)
    Me.mnuAlmoxarifado.Name = "mnuAlmoxarifado"
    Me.mnuAlmoxarifado.Size = New System.Drawing.Size(194, 22)
    Me.mnuAlmoxarifado.Tag = "mnuAlmoxarifado"
    Me.mnuAlmoxarifado.Text = "&Almoxarifado"
    '
    'mnuClassificacao
    '
    Me.mnuClassificacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuClasseMaterial, Me.mnuClasseBem, Me.mnuClasseObra})
    Me.mnuClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuClassificacao.Name = "mnuClassificacao"
    Me.mnuClassificacao.Size = New System.Drawing.Size(194, 22)
    Me.mnuClassificacao.Tag = "mnuClassificacao"
    Me.mnuClassificacao.Text = "&Classificação"
    '
    'mnuClasseMaterial
    '
    Me.mnuClasseMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuClasseMaterial.HelpContextID = 102010000
    Me.mnuClasseMaterial.Name = "mnuClasseMaterial"
    Me.mnuClasseMaterial.Size = New System.Drawing.Size(178, 22)
    Me.mnuClasseMaterial.Tag = "mnuClasseMaterial"
    Me.mnuClasseMaterial.Text = "&Materiais de Consumo"
    '
    'mnuClasseBem
    '
    Me.mnuClasseBem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuClasseBem.HelpContextID = 102020000
    Me.mnuClasseBem.Name = "mnuClasseBem"
    Me.mnuClasseBem.Size = New System.Drawing.Size(178, 22)
    Me.mnuClasseBem.Tag = "mnuClasseBem"
    Me.mnuClasseBem.Text = "&Bens Patrimoniais"
    '
    'mnuClasseObra
    '
    Me.mnuClasseObra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuClasseObra.HelpContextID = 102030000
    Me.mnuClasseObra.Name = "mnuClasseObra"
    Me.mnuClasseObra.Size = New System.Drawing.Size(178, 22)
    Me.mnuClasseObra.Tag = "mnuClasseObra"
    Me.mnuClasseObra.Text = "&Obras e Serviços"
    '
    'mnuOrgao
    '
    Me.mnuOrgao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLocalizacao, Me.mnuCotasConsumo})
    Me.mnuOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuOrgao.HelpContextID = 103000000
    Me.mnuOrgao.Name = "mnuOrgao"
    Me.mnuOrgao.Size = New System.Drawing.Size(194, 22)
    Me.mnuOrgao.Tag = "mnuOrgao"
    Me.mnuOrgao.Text = "Órgão &Requisitante"
    '
    'mnuLocalizacao
    '
    Me.mnuLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuLocalizacao.Name = "mnuLocalizacao"
    Me.mnuLocalizacao.Size = New System.Drawing.Size(165, 22)
    Me.mnuLocalizacao.Tag = "mnuLocalizacao"
    Me.mnuLocalizacao.Text = "Órgão &Requisitante"
    '
    'mnuCotasConsumo
    '
    Me.mnuCotasConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuCotasConsumo.Name = "mnuCotasConsumo"
    Me.mnuCotasConsumo.Size = New System.Drawing.Size(165, 22)
    Me.mnuCotasConsumo.Tag = "mnuCotasConsumo"
    Me.mnuCotasConsumo.Text = "&Cotas de Consumo"
    '
    'mnuCentroCustoPai
    '
    Me.mnuCentroCustoPai.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCentroCusto, Me.mnuCentroCMascara})
    Me.mnuCentroCustoPai.Name = "mnuCentroCustoPai"
    Me.mnuCentroCustoPai.Size = New System.Drawing.Size(194, 22)
    Me.mnuCentroCustoPai.Tag = "mnuCentroCustoPai"
    Me.mnuCentroCustoPai.Text = "Centro de Cu&sto"
    '
    'mnuCentroCusto
    '
    Me.mnuCentroCusto.HelpContextID = 994000002
    Me.mnuCentroCusto.Name = "mnuCentroCusto"
    Me.mnuCentroCusto.Size = New System.Drawing.Size(209, 22)
    Me.mnuCentroCusto.Tag = "mnuCentroCusto"
    Me.mnuCentroCusto.Text = "&Centro de Custo"
    '
    'mnuCentroCMascara
    '
    Me.mnuCentroCMascara.HelpContextID = 994000001
    Me.mnuCentroCMascara.Name = "mnuCentroCMascara"
    Me.mnuCentroCMascara.Size = New System.Drawing.Size(209, 22)
    Me.mnuCentroCMascara.Tag = "mnuCentroCMascara"
    Me.mnuCentroCMascara.Text = "&Máscara de Centro de Custo"
    '
    'mnuLocalFisico
    '
    Me.mnuLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuLocalFisico.HelpContextID = 104000000
    Me.mnuLocalFisico.Name = "mnuLocalFisico"
    Me.mnuLocalFisico.Size = New System.Drawing.Size(194, 22)
    Me.mnuLocalFisico.Tag = "mnuLocalFisico"
    Me.mnuLocalFisico.Text = "&Local Físico"
    '
    'mnuUnidadeMedida
    '
    Me.mnuUnidadeMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuUnidadeMedida.HelpContextID = 105000000
    Me.mnuUnidadeMedida.Image = CType(resources.GetObject("mnuUnidadeMedida.Image"), System.Drawing.Image)
    Me.mnuUnidadeMedida.Name = "mnuUnidadeMedida"
    Me.mnuUnidadeMedida.Size = New System.Drawing.Size(194, 22)
    Me.mnuUnidadeMedida.Tag = "mnuUnidadeMedida"
    Me.mnuUnidadeMedida.Text = "&Unidade de Medida"
    '
    'mnuProduto
    '
    Me.mnuProduto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuMaterial, Me.mnuBens, Me.mnuObras, Me.mnuTracaCont, Me.mnuControle})
    Me.mnuProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProduto.Name = "mnuProduto"
    Me.mnuProduto.Size = New System.Drawing.Size(194, 22)
    Me.mnuProduto.Tag = "mnuProduto"
    Me.mnuProduto.Text = "Pr&oduto"
    '
    'mnuMaterial
    '
    Me.mnuMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuMaterial.HelpContextID = 106010000
    Me.mnuMaterial.Name = "mnuMaterial"
    Me.mnuMaterial.Size = New System.Drawing.Size(241, 22)
    Me.mnuMaterial.Tag = "mnuMaterial"
    Me.mnuMaterial.Text = "&Materiais de Consumo"
    '
    'mnuBens
    '
    Me.mnuBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuBens.HelpContextID = 106020000
    Me.mnuBens.Name = "mnuBens"
    Me.mnuBens.Size = New System.Drawing.Size(241, 22)
    Me.mnuBens.Tag = "mnuBens"
    Me.mnuBens.Text = "&Bens Patrimoniais"
    '
    'mnuObras
    '
    Me.mnuObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuObras.HelpContextID = 106030000
    Me.mnuObras.Name = "mnuObras"
    Me.mnuObras.Size = New System.Drawing.Size(241, 22)
    Me.mnuObras.Tag = "mnuObras"
    Me.mnuObras.Text = "&Obras e Serviços"
    '
    'mnuTracaCont
    '
    Me.mnuTracaCont.Name = "mnuTracaCont"
    Me.mnuTracaCont.Size = New System.Drawing.Size(238, 6)
    '
    'mnuControle
    '
    Me.mnuControle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuControle.Name = "mnuControle"
    Me.mnuControle.Size = New System.Drawing.Size(241, 22)
    Me.mnuControle.Tag = "mnuControle"
    Me.mnuControle.Text = "&Parâmetros de Controle do Estoque"
    '
    'mnuMotivoMovimentacao
    '
    Me.mnuMotivoMovimentacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuMotivoMovimentacao.HelpContextID = 107000000
    Me.mnuMotivoMovimentacao.Name = "mnuMotivoMovimentacao"
    Me.mnuMotivoMovimentacao.Size = New System.Drawing.Size(194, 22)
    Me.mnuMotivoMovimentacao.Tag = "mnuMotivoM"
    Me.mnuMotivoMovimentacao.Text = "Motivo da &Movimentação"
    '
    'mnuProjeto
    '
    Me.mnuProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProjeto.HelpContextID = 108000000
    Me.mnuProjeto.Name = "mnuProjeto"
    Me.mnuProjeto.Size = New System.Drawing.Size(194, 22)
    Me.mnuProjeto.Tag = "mnuProjeto"
    Me.mnuProjeto.Text = "&Projeto"
    '
    'mnuOperacaoFiscal
    '
    Me.mnuOperacaoFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuOperacaoFiscal.HelpContextID = 140000000
    Me.mnuOperacaoFiscal.Name = "mnuOperacaoFiscal"
    Me.mnuOperacaoFiscal.Size = New System.Drawing.Size(194, 22)
    Me.mnuOperacaoFiscal.Tag = "mnuOperacaoFiscal"
    Me.mnuOperacaoFiscal.Text = "Op&eração Fiscal"
    '
    'mnuFabricante
    '
    Me.mnuFabricante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuFabricante.HelpContextID = 160000000
    Me.mnuFabricante.Name = "mnuFabricante"
    Me.mnuFabricante.Size = New System.Drawing.Size(194, 22)
    Me.mnuFabricante.Tag = "mnuFabricante"
    Me.mnuFabricante.Text = "&Fabricante"
    '
    'mnuCSeparador
    '
    Me.mnuCSeparador.Name = "mnuCSeparador"
    Me.mnuCSeparador.Size = New System.Drawing.Size(191, 6)
    Me.mnuCSeparador.Tag = "mnuCSeparador"
    '
    'mnuMenuComissao
    '
    Me.mnuMenuComissao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCargo, Me.mnuIntegrante, Me.mnuComissaoInvetario})
    Me.mnuMenuComissao.Name = "mnuMenuComissao"
    Me.mnuMenuComissao.Size = New System.Drawing.Size(194, 22)
    Me.mnuMenuComissao.Tag = "mnuMComissao"
    Me.mnuMenuComissao.Text = "Comissão de &Inventário"
    '
    'mnuCargo
    '
    Me.mnuCargo.Name = "mnuCargo"
    Me.mnuCargo.Size = New System.Drawing.Size(184, 22)
    Me.mnuCargo.Tag = "mnuCargo"
    Me.mnuCargo.Text = "&Cargo"
    '
    'mnuIntegrante
    '
    Me.mnuIntegrante.Name = "mnuIntegrante"
    Me.mnuIntegrante.Size = New System.Drawing.Size(184, 22)
    Me.mnuIntegrante.Tag = "mnuIntegrante"
    Me.mnuIntegrante.Text = "&Integrante"
    '
    'mnuComissaoInvetario
    '
    Me.mnuComissaoInvetario.Name = "mnuComissaoInvetario"
    Me.mnuComissaoInvetario.Size = New System.Drawing.Size(184, 22)
    Me.mnuComissaoInvetario.Tag = "mnuCInvetario"
    Me.mnuComissaoInvetario.Text = "Comissão &de Inventário"
    '
    'mnuModulos
    '
    Me.mnuModulos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuModuloMovimentacao, Me.mnuModuloInformacoes, Me.mnuModuloGeral})
    Me.mnuModulos.Name = "mnuModulos"
    Me.mnuModulos.Size = New System.Drawing.Size(59, 20)
    Me.mnuModulos.Tag = "mnuModulos"
    Me.mnuModulos.Text = "&Módulos"
    '
    'mnuModuloMovimentacao
    '
    Me.mnuModuloMovimentacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuModuloMovimentacao.HelpContextID = 610000000
    Me.mnuModuloMovimentacao.Name = "mnuModuloMovimentacao"
    Me.mnuModuloMovimentacao.Size = New System.Drawing.Size(149, 22)
    Me.mnuModuloMovimentacao.Tag = "mnuModMovto"
    Me.mnuModuloMovimentacao.Text = "&Movimentações"
    '
    'mnuModuloInformacoes
    '
    Me.mnuModuloInformacoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuModuloInformacoes.Name = "mnuModuloInformacoes"
    Me.mnuModuloInformacoes.Size = New System.Drawing.Size(149, 22)
    Me.mnuModuloInformacoes.Tag = "mnuModuloInf"
    Me.mnuModuloInformacoes.Text = "&Informações"
    '
    'mnuModuloGeral
    '
    Me.mnuModuloGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuModuloGeral.Name = "mnuModuloGeral"
    Me.mnuModuloGeral.Size = New System.Drawing.Size(149, 22)
    Me.mnuModuloGeral.Tag = "mnuModuloGeral"
    Me.mnuModuloGeral.Text = "&Cadastros"
    '
    'mnuSuporte
    '
    Me.mnuSuporte.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGruposUsuarios, Me.mnuAutTemporaria, Me.mnuReinicializa, Me.mnuHistoricoAcessos, Me.mnuHifenSuporte2, Me.mnuLicencaUso, Me.mnuHifenSuporte01, Me.mnuDefinicaoRelatorios, Me.mnuEquivalenciaFontes, Me.mnuVisualizacaoRelatorios, Me.mnuRelCustomizados, Me.mnuHifenSuporte02, Me.mnuSuporteFormatacaoDocumentos, Me.mnuTraco3, Me.mnuProgramasExternos, Me.mnuHifenProgramasExternos, Me.mnuConexaoServidorDados, Me.mnuHifenSuporte05, Me.mnuParametros, Me.mnuHifenParametros, Me.mnuParametrosGartaTor, Me.mnuRecalculo, Me.mnuAgendamento, Me.mnuVirada, Me.mnuCopiaOrgao, Me.mnuCopiaCentroCusto, Me.mnuPermissaoAcesso, Me.mnuUsuarioOrgao, Me.mnuBloqueio, Me.mnuLimpeza, Me.mnuCalculadora, Me.ToolStripMenuItem1, Me.mnuExclusaoFornecedor})
    Me.mnuSuporte.Name = "mnuSuporte"
    Me.mnuSuporte.Size = New System.Drawing.Size(56, 20)
    Me.mnuSuporte.Tag = "@Menu20"
    Me.mnuSuporte.Text = "&Suporte"
    '
    'mnuGruposUsuarios
    '
    Me.mnuGruposUsuarios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuGruposUsuarios.HelpContextID = 990260000
    Me.mnuGruposUsuarios.Name = "mnuGruposUsuarios"
    Me.mnuGruposUsuarios.Size = New System.Drawing.Size(279, 22)
    Me.mnuGruposUsuarios.Tag = "GruposUsuarios"
    Me.mnuGruposUsuarios.Text = "Grupos de &Usuários"
    '
    'mnuAutTemporaria
    '
    Me.mnuAutTemporaria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuAutTemporaria.HelpContextID = 990260015
    Me.mnuAutTemporaria.Name = "mnuAutTemporaria"
    Me.mnuAutTemporaria.Size = New System.Drawing.Size(279, 22)
    Me.mnuAutTemporaria.Tag = "mnuAutTemporaria"
    Me.mnuAutTemporaria.Text = "Autori&zação Temporária"
    Me.mnuAutTemporaria.Visible = False
    '
    'mnuReinicializa
    '
    Me.mnuReinicializa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuReinicializa.HelpContextID = 990240000
    Me.mnuReinicializa.Name = "mnuReinicializa"
    Me.mnuReinicializa.ShortcutKeys = System.Windows.Forms.Keys.F9
    Me.mnuReinicializa.Size = New System.Drawing.Size(279, 22)
    Me.mnuReinicializa.Tag = "mnuReinicializa"
    Me.mnuReinicializa.Text = "&Troca de Usuário"
    '
    'mnuHistoricoAcessos
    '
    Me.mnuHistoricoAcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuHistoricoAcessos.HelpContextID = 990120000
    Me.mnuHistoricoAcessos.Name = "mnuHistoricoAcessos"
    Me.mnuHistoricoAcessos.Size = New System.Drawing.Size(279, 22)
    Me.mnuHistoricoAcessos.Tag = "Menu20-30"
    Me.mnuHistoricoAcessos.Text = "Eve&ntos"
    '
    'mnuHifenSuporte2
    '
    Me.mnuHifenSuporte2.Name = "mnuHifenSuporte2"
    Me.mnuHifenSuporte2.Size = New System.Drawing.Size(276, 6)
    '
    'mnuLicencaUso
    '
    Me.mnuLicencaUso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuLicencaUso.HelpContextID = 990040000
    Me.mnuLicencaUso.Name = "mnuLicencaUso"
    Me.mnuLicencaUso.Size = New System.Drawing.Size(279, 22)
    Me.mnuLicencaUso.Tag = "Menu20-25"
    Me.mnuLicencaUso.Text = "&Licença de Uso"
    '
    'mnuHifenSuporte01
    '
    Me.mnuHifenSuporte01.Name = "mnuHifenSuporte01"
    Me.mnuHifenSuporte01.Size = New System.Drawing.Size(276, 6)
    '
    'mnuDefinicaoRelatorios
    '
    Me.mnuDefinicaoRelatorios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuDefinicaoRelatorios.HelpContextID = 990070000
    Me.mnuDefinicaoRelatorios.Name = "mnuDefinicaoRelatorios"
    Me.mnuDefinicaoRelatorios.Size = New System.Drawing.Size(279, 22)
    Me.mnuDefinicaoRelatorios.Tag = "Menu20-15"
    Me.mnuDefinicaoRelatorios.Text = "&Definição de Relatórios"
    '
    'mnuEquivalenciaFontes
    '
    Me.mnuEquivalenciaFontes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuEquivalenciaFontes.HelpContextID = 990080000
    Me.mnuEquivalenciaFontes.Name = "mnuEquivalenciaFontes"
    Me.mnuEquivalenciaFontes.Size = New System.Drawing.Size(279, 22)
    Me.mnuEquivalenciaFontes.Tag = "Menu20-13"
    Me.mnuEquivalenciaFontes.Text = "&Equivalência de Fontes"
    '
    'mnuVisualizacaoRelatorios
    '
    Me.mnuVisualizacaoRelatorios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuVisualizacaoRelatorios.HelpContextID = 990080000
    Me.mnuVisualizacaoRelatorios.Name = "mnuVisualizacaoRelatorios"
    Me.mnuVisualizacaoRelatorios.Size = New System.Drawing.Size(279, 22)
    Me.mnuVisualizacaoRelatorios.Tag = "Menu20-10"
    Me.mnuVisualizacaoRelatorios.Text = "&Visualização de Relatórios"
    '
    'mnuRelCustomizados
    '
    Me.mnuRelCustomizados.Name = "mnuRelCustomizados"
    Me.mnuRelCustomizados.Size = New System.Drawing.Size(279, 22)
    Me.mnuRelCustomizados.Tag = "mnuRelCustomizados"
    Me.mnuRelCustomizados.Text = "Relatórios Custo&mizados"
    '
    'mnuHifenSuporte02
    '
    Me.mnuHifenSuporte02.Name = "mnuHifenSuporte02"
    Me.mnuHifenSuporte02.Size = New System.Drawing.Size(276, 6)
    '
    'mnuSuporteFormatacaoDocumentos
    '
    Me.mnuSuporteFormatacaoDocumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuSuporteFormatacaoDocumentos.HelpContextID = 990130000
    Me.mnuSuporteFormatacaoDocumentos.Name = "mnuSuporteFormatacaoDocumentos"
    Me.mnuSuporteFormatacaoDocumentos.Size = New System.Drawing.Size(279, 22)
    Me.mnuSuporteFormatacaoDocumentos.Tag = "mnuSuporteFormat"
    Me.mnuSuporteFormatacaoDocumentos.Text = "&Formatação de Documentos"
    '
    'mnuTraco3
    '
    Me.mnuTraco3.Name = "mnuTraco3"
    Me.mnuTraco3.Size = New System.Drawing.Size(276, 6)
    '
    'mnuProgramasExternos
    '
    Me.mnuProgramasExternos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProgramaExterno_000, Me.mnuProgramaExterno_001, Me.mnuProgramaExterno_002, Me.mnuProgramaExterno_003, Me.mnuProgramaExterno_004, Me.mnuProgramaExterno_005, Me.mnuProgramaExterno_006, Me.mnuProgramaExterno_007, Me.mnuProgramaExterno_008, Me.mnuProgramaExterno_009, Me.mnuProgramaExterno_010, Me.mnuProgramaExterno_011})
    Me.mnuProgramasExternos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramasExternos.HelpContextID = 990250000
    Me.mnuProgramasExternos.Name = "mnuProgramasExternos"
    Me.mnuProgramasExternos.Size = New System.Drawing.Size(279, 22)
    Me.mnuProgramasExternos.Tag = "ProgramasExternos"
    Me.mnuProgramasExternos.Text = "Programas E&xternos"
    '
    'mnuProgramaExterno_000
    '
    Me.mnuProgramaExterno_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_000.HelpContextID = 990250000
    Me.mnuProgramaExterno_000.Name = "mnuProgramaExterno_000"
    Me.mnuProgramaExterno_000.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_000.Tag = "AdicionarPrograma"
    Me.mnuProgramaExterno_000.Text = "&Adicionar programa"
    '
    'mnuProgramaExterno_001
    '
    Me.mnuProgramaExterno_001.Name = "mnuProgramaExterno_001"
    Me.mnuProgramaExterno_001.Size = New System.Drawing.Size(162, 6)
    '
    'mnuProgramaExterno_002
    '
    Me.mnuProgramaExterno_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_002.HelpContextID = 990250000
    Me.mnuProgramaExterno_002.Name = "mnuProgramaExterno_002"
    Me.mnuProgramaExterno_002.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_002.Tag = "ProgramaExterno1"
    Me.mnuProgramaExterno_002.Text = "&1"
    Me.mnuProgramaExterno_002.Visible = False
    '
    'mnuProgramaExterno_003
    '
    Me.mnuProgramaExterno_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_003.HelpContextID = 990250000
    Me.mnuProgramaExterno_003.Name = "mnuProgramaExterno_003"
    Me.mnuProgramaExterno_003.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_003.Tag = "ProgramaExterno2"
    Me.mnuProgramaExterno_003.Text = "&2"
    Me.mnuProgramaExterno_003.Visible = False
    '
    'mnuProgramaExterno_004
    '
    Me.mnuProgramaExterno_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_004.HelpContextID = 990250000
    Me.mnuProgramaExterno_004.Name = "mnuProgramaExterno_004"
    Me.mnuProgramaExterno_004.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_004.Tag = "ProgramaExterno3"
    Me.mnuProgramaExterno_004.Text = "&3"
    Me.mnuProgramaExterno_004.Visible = False
    '
    'mnuProgramaExterno_005
    '
    Me.mnuProgramaExterno_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_005.HelpContextID = 990250000
    Me.mnuProgramaExterno_005.Name = "mnuProgramaExterno_005"
    Me.mnuProgramaExterno_005.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_005.Tag = "ProgramaExterno4"
    Me.mnuProgramaExterno_005.Text = "&4"
    Me.mnuProgramaExterno_005.Visible = False
    '
    'mnuProgramaExterno_006
    '
    Me.mnuProgramaExterno_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_006.HelpContextID = 990250000
    Me.mnuProgramaExterno_006.Name = "mnuProgramaExterno_006"
    Me.mnuProgramaExterno_006.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_006.Tag = "ProgramaExterno5"
    Me.mnuProgramaExterno_006.Text = "&5"
    Me.mnuProgramaExterno_006.Visible = False
    '
    'mnuProgramaExterno_007
    '
    Me.mnuProgramaExterno_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_007.HelpContextID = 990250000
    Me.mnuProgramaExterno_007.Name = "mnuProgramaExterno_007"
    Me.mnuProgramaExterno_007.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_007.Tag = "ProgramaExterno6"
    Me.mnuProgramaExterno_007.Text = "&6"
    Me.mnuProgramaExterno_007.Visible = False
    '
    'mnuProgramaExterno_008
    '
    Me.mnuProgramaExterno_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_008.HelpContextID = 990250000
    Me.mnuProgramaExterno_008.Name = "mnuProgramaExterno_008"
    Me.mnuProgramaExterno_008.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_008.Tag = "ProgramaExterno7"
    Me.mnuProgramaExterno_008.Text = "&7"
    Me.mnuProgramaExterno_008.Visible = False
    '
    'mnuProgramaExterno_009
    '
    Me.mnuProgramaExterno_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_009.HelpContextID = 990250000
    Me.mnuProgramaExterno_009.Name = "mnuProgramaExterno_009"
    Me.mnuProgramaExterno_009.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_009.Tag = "ProgramaExterno8"
    Me.mnuProgramaExterno_009.Text = "&8"
    Me.mnuProgramaExterno_009.Visible = False
    '
    'mnuProgramaExterno_010
    '
    Me.mnuProgramaExterno_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_010.HelpContextID = 990250000
    Me.mnuProgramaExterno_010.Name = "mnuProgramaExterno_010"
    Me.mnuProgramaExterno_010.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_010.Tag = "ProgramaExterno9"
    Me.mnuProgramaExterno_010.Text = "&9"
    Me.mnuProgramaExterno_010.Visible = False
    '
    'mnuProgramaExterno_011
    '
    Me.mnuProgramaExterno_011.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuProgramaExterno_011.HelpContextID = 990250000
    Me.mnuProgramaExterno_011.Name = "mnuProgramaExterno_011"
    Me.mnuProgramaExterno_011.Size = New System.Drawing.Size(165, 22)
    Me.mnuProgramaExterno_011.Tag = "MaisProgramas"
    Me.mnuProgramaExterno_011.Text = "&Mais Programas..."
    Me.mnuProgramaExterno_011.Visible = False
    '
    'mnuHifenProgramasExternos
    '
    Me.mnuHifenProgramasExternos.Name = "mnuHifenProgramasExternos"
    Me.mnuHifenProgramasExternos.Size = New System.Drawing.Size(276, 6)
    '
    'mnuConexaoServidorDados
    '
    Me.mnuConexaoServidorDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuConexaoServidorDados.HelpContextID = 990260018
    Me.mnuConexaoServidorDados.Name = "mnuConexaoServidorDados"
    Me.mnuConexaoServidorDados.Size = New System.Drawing.Size(279, 22)
    Me.mnuConexaoServidorDados.Tag = "mnuConServDad"
    Me.mnuConexaoServidorDados.Text = "Conexões &ao Servidor de Dados"
    '
    'mnuHifenSuporte05
    '
    Me.mnuHifenSuporte05.Name = "mnuHifenSuporte05"
    Me.mnuHifenSuporte05.Size = New System.Drawing.Size(276, 6)
    '
    'mnuParametros
    '
    Me.mnuParametros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuParametros.HelpContextID = 991010000
    Me.mnuParametros.Name = "mnuParametros"
    Me.mnuParametros.Size = New System.Drawing.Size(279, 22)
    Me.mnuParametros.Tag = "mnuParametros"
    Me.mnuParametros.Text = "&Parâmetros"
    '
    'mnuHifenParametros
    '
    Me.mnuHifenParametros.Name = "mnuHifenParametros"
    Me.mnuHifenParametros.Size = New System.Drawing.Size(276, 6)
    '
    'mnuParametrosGartaTor
    '
    Me.mnuParametrosGartaTor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuParametrosGerais, Me.mnuParametroF, Me.mnuIntegraCP, Me.mnuIntegraSP})
    Me.mnuParametrosGartaTor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuParametrosGartaTor.Name = "mnuParametrosGartaTor"
    Me.mnuParametrosGartaTor.Size = New System.Drawing.Size(279, 22)
    Me.mnuParametrosGartaTor.Tag = "mnuParametrosGARTATOR"
    Me.mnuParametrosGartaTor.Text = "Parâ&metros do CM"
    '
    'mnuParametrosGerais
    '
    Me.mnuParametrosGerais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuParametrosGerais.HelpContextID = 505000000
    Me.mnuParametrosGerais.Name = "mnuParametrosGerais"
    Me.mnuParametrosGerais.Size = New System.Drawing.Size(218, 22)
    Me.mnuParametrosGerais.Tag = "mnuParametrosG"
    Me.mnuParametrosGerais.Text = "Parâmetros &Gerais"
    '
    'mnuParametroF
    '
    Me.mnuParametroF.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRequisicaoF, Me.mnuParametroE, Me.mnuEntregaF, Me.mnuDevolucaoF, Me.mnuTransferenciaF, Me.mnuAcertoF, Me.mnuPedidoF, Me.mnuEtiquetaF, Me.mnuParNotaRecebimento})
    Me.mnuParametroF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuParametroF.Name = "mnuParametroF"
    Me.mnuParametroF.Size = New System.Drawing.Size(218, 22)
    Me.mnuParametroF.Tag = "mnuParametroF"
    Me.mnuParametroF.Text = "&Parametrização de Formulários"
    '
    'mnuRequisicaoF
    '
    Me.mnuRequisicaoF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuRequisicaoF.HelpContextID = 504011000
    Me.mnuRequisicaoF.Name = "mnuRequisicaoF"
    Me.mnuRequisicaoF.Size = New System.Drawing.Size(217, 22)
    Me.mnuRequisicaoF.Tag = "mnuParametroR"
    Me.mnuRequisicaoF.Text = "&Requisição"
    '
    'mnuParametroE
    '
    Me.mnuParametroE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuParametroE.HelpContextID = 504012000
    Me.mnuParametroE.Name = "mnuParametroE"
    Me.mnuParametroE.Size = New System.Drawing.Size(217, 22)
    Me.mnuParametroE.Tag = "mnuParametroE"
    Me.mnuParametroE.Text = "Recibo de &Entrega"
    '
    'mnuEntregaF
    '
    Me.mnuEntregaF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuEntregaF.HelpContextID = 504013000
    Me.mnuEntregaF.Name = "mnuEntregaF"
    Me.mnuEntregaF.Size = New System.Drawing.Size(217, 22)
    Me.mnuEntregaF.Tag = "mnuEntregaF"
    Me.mnuEntregaF.Text = "&Devolução de Entrega"
    '
    'mnuDevolucaoF
    '
    Me.mnuDevolucaoF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuDevolucaoF.HelpContextID = 504014000
    Me.mnuDevolucaoF.Name = "mnuDevolucaoF"
    Me.mnuDevolucaoF.Size = New System.Drawing.Size(217, 22)
    Me.mnuDevolucaoF.Tag = "mnuDevolucaoF"
    Me.mnuDevolucaoF.Text = "Devolução da &Nota"
    '
    'mnuTransferenciaF
    '
    Me.mnuTransferenciaF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuTransferenciaF.HelpContextID = 504015000
    Me.mnuTransferenciaF.Name = "mnuTransferenciaF"
    Me.mnuTransferenciaF.Size = New System.Drawing.Size(217, 22)
    Me.mnuTransferenciaF.Tag = "mnuTransferenciaF"
    Me.mnuTransferenciaF.Text = "&Transferência de Almoxarifado"
    '
    'mnuAcertoF
    '
    Me.mnuAcertoF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuAcertoF.HelpContextID = 504017000
    Me.mnuAcertoF.Name = "mnuAcertoF"
    Me.mnuAcertoF.Size = New System.Drawing.Size(217, 22)
    Me.mnuAcertoF.Tag = "mnuAcertoF"
    Me.mnuAcertoF.Text = "&Acerto do Inventário"
    '
    'mnuPedidoF
    '
    Me.mnuPedidoF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuPedidoF.HelpContextID = 504016000
    Me.mnuPedidoF.Name = "mnuPedidoF"
    Me.mnuPedidoF.Size = New System.Drawing.Size(217, 22)
    Me.mnuPedidoF.Tag = "mnuPedidoF"
    Me.mnuPedidoF.Text = "&Pedido de Compra"
    '
    'mnuEtiquetaF
    '
    Me.mnuEtiquetaF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuEtiquetaF.HelpContextID = 504018000
    Me.mnuEtiquetaF.Name = "mnuEtiquetaF"
    Me.mnuEtiquetaF.Size = New System.Drawing.Size(217, 22)
    Me.mnuEtiquetaF.Tag = "mnuEtiquetaF"
    Me.mnuEtiquetaF.Text = "Etiqueta de &Material"
    '
    'mnuParNotaRecebimento
    '
    Me.mnuParNotaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuParNotaRecebimento.HelpContextID = 504019000
    Me.mnuParNotaRecebimento.Name = "mnuParNotaRecebimento"
    Me.mnuParNotaRecebimento.Size = New System.Drawing.Size(217, 22)
    Me.mnuParNotaRecebimento.Tag = "mnuParNotaRe"
    Me.mnuParNotaRecebimento.Text = "N&ota de Recebimento"
    '
    'mnuIntegraCP
    '
    Me.mnuIntegraCP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuIntegraCP.HelpContextID = 508010000
    Me.mnuIntegraCP.Name = "mnuIntegraCP"
    Me.mnuIntegraCP.Size = New System.Drawing.Size(218, 22)
    Me.mnuIntegraCP.Tag = "mnuintegra"
    Me.mnuIntegraCP.Text = "Integração GARMETIX &CP"
    '
    'mnuIntegraSP
    '
    Me.mnuIntegraSP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuIntegraSP.HelpContextID = 513000000
    Me.mnuIntegraSP.Name = "mnuIntegraSP"
    Me.mnuIntegraSP.Size = New System.Drawing.Size(218, 22)
    Me.mnuIntegraSP.Tag = "mnuIntegraSP"
    Me.mnuIntegraSP.Text = "Integração GARMETIX &SP"
    '
    'mnuRecalculo
    '
    Me.mnuRecalculo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuRecalculo.HelpContextID = 506000000
    Me.mnuRecalculo.Name = "mnuRecalculo"
    Me.mnuRecalculo.Size = New System.Drawing.Size(279, 22)
    Me.mnuRecalculo.Tag = "mnuRecalculo"
    Me.mnuRecalculo.Text = "&Recálculo do Movimento"
    '
    'mnuAgendamento
    '
    Me.mnuAgendamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuAgendamento.HelpContextID = 150000000
    Me.mnuAgendamento.Name = "mnuAgendamento"
    Me.mnuAgendamento.Size = New System.Drawing.Size(279, 22)
    Me.mnuAgendamento.Tag = "mnuAgendamento"
    Me.mnuAgendamento.Text = "A&gendamento de Recálculo"
    '
    'mnuVirada
    '
    Me.mnuVirada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuVirada.HelpContextID = 511000000
    Me.mnuVirada.Name = "mnuVirada"
    Me.mnuVirada.Size = New System.Drawing.Size(279, 22)
    Me.mnuVirada.Tag = "mnuVirada"
    Me.mnuVirada.Text = "Virada Men&sal"
    '
    'mnuCopiaOrgao
    '
    Me.mnuCopiaOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuCopiaOrgao.HelpContextID = 514000000
    Me.mnuCopiaOrgao.Name = "mnuCopiaOrgao"
    Me.mnuCopiaOrgao.Size = New System.Drawing.Size(279, 22)
    Me.mnuCopiaOrgao.Tag = "mnuCopiaOrgao"
    Me.mnuCopiaOrgao.Text = "Cópia de Órgãos Re&quisitantes"
    '
    'mnuCopiaCentroCusto
    '
    Me.mnuCopiaCentroCusto.HelpContextID = 994000004
    Me.mnuCopiaCentroCusto.Name = "mnuCopiaCentroCusto"
    Me.mnuCopiaCentroCusto.Size = New System.Drawing.Size(279, 22)
    Me.mnuCopiaCentroCusto.Tag = "mnuCopiaCentroCusto"
    Me.mnuCopiaCentroCusto.Text = "Cópia de Centro de Cus&to"
    '
    'mnuPermissaoAcesso
    '
    Me.mnuPermissaoAcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuPermissaoAcesso.HelpContextID = 507000000
    Me.mnuPermissaoAcesso.Name = "mnuPermissaoAcesso"
    Me.mnuPermissaoAcesso.Size = New System.Drawing.Size(279, 22)
    Me.mnuPermissaoAcesso.Tag = "mnuPermissaoAcesso"
    Me.mnuPermissaoAcesso.Text = "Permissão de Acesso aos Almoxarifad&os"
    '
    'mnuUsuarioOrgao
    '
    Me.mnuUsuarioOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuUsuarioOrgao.Name = "mnuUsuarioOrgao"
    Me.mnuUsuarioOrgao.Size = New System.Drawing.Size(279, 22)
    Me.mnuUsuarioOrgao.Tag = "mnuUsuarioOrgao"
    Me.mnuUsuarioOrgao.Text = "Usuário X Órgão Requis&itante"
    '
    'mnuBloqueio
    '
    Me.mnuBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuBloqueio.HelpContextID = 510000000
    Me.mnuBloqueio.Name = "mnuBloqueio"
    Me.mnuBloqueio.Size = New System.Drawing.Size(279, 22)
    Me.mnuBloqueio.Tag = "mnuBloqueio"
    Me.mnuBloqueio.Text = "&Bloqueio de Movimentação"
    '
    'mnuLimpeza
    '
    Me.mnuLimpeza.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuLimpeza.HelpContextID = 512000000
    Me.mnuLimpeza.Name = "mnuLimpeza"
    Me.mnuLimpeza.Size = New System.Drawing.Size(279, 22)
    Me.mnuLimpeza.Tag = "mnuLimpeza"
    Me.mnuLimpeza.Text = "&Limpeza de Movimentação"
    '
    'mnuCalculadora
    '
    Me.mnuCalculadora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuCalculadora.HelpContextID = 504000000
    Me.mnuCalculadora.Name = "mnuCalculadora"
    Me.mnuCalculadora.ShortcutKeys = System.Windows.Forms.Keys.F8
    Me.mnuCalculadora.Size = New System.Drawing.Size(279, 22)
    Me.mnuCalculadora.Tag = "mnuCalculadora"
    Me.mnuCalculadora.Text = "&Calculadora"
    '
    'ToolStripMenuItem1
    '
    Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
    Me.ToolStripMenuItem1.Size = New System.Drawing.Size(276, 6)
    '
    'mnuExclusaoFornecedor
    '
    Me.mnuExclusaoFornecedor.Name = "mnuExclusaoFornecedor"
    Me.mnuExclusaoFornecedor.Size = New System.Drawing.Size(279, 22)
    Me.mnuExclusaoFornecedor.Tag = "mnuExclusaoFornecedor"
    Me.mnuExclusaoFornecedor.Text = "Exclusão de Fornecedores Sem CPF&/CNPJ"
    Me.mnuExclusaoFornecedor.Visible = False
    '
    'mnuAjuda
    '
    Me.mnuAjuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAjudaSistema, Me.mnuNovidades, Me.mnuHifenAjuda01, Me.mnuSobre})
    Me.mnuAjuda.Name = "mnuAjuda"
    Me.mnuAjuda.Size = New System.Drawing.Size(46, 20)
    Me.mnuAjuda.Tag = "Menu25"
    Me.mnuAjuda.Text = "A&juda"
    '
    'mnuAjudaSistema
    '
    Me.mnuAjudaSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mnuAjudaSistema.Image = CType(resources.GetObject("mnuAjudaSistema.Image"), System.Drawing.Image)
    Me.mnuAjudaSistema.Name = "mnuAjudaSistema"
    Me.mnuAjudaSistema.Size = New System.Drawing.Size(135, 22)
    Me.mnuAjudaSistema.Tag = "Menu25-5"
    Me.mnuAjudaSistema.Text = "&Ajuda do CM"
    '
    'mnuNovidades
    '
    Me.mnuNovidades.Name = "mnuNovidades"
    Me.mnuNovidades.Size = New System.Drawing.Size(135, 22)
    Me.mnuNovidades.Tag = "Novidades"
    Me.mnuNovidades.Text = "&Novidades"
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
    Me.mnuSobre.Image = CType(resources.GetObject("mnuSobre.Image"), System.Drawing.Image)
    Me.mnuSobre.Name = "mnuSobre"
    Me.mnuSobre.Size = New System.Drawing.Size(135, 22)
    Me.mnuSobre.Tag = "MenuSobre"
    Me.mnuSobre.Text = "&Sobre"
    '
    'mdiPrincipal
    '
    Me.BackColor = System.Drawing.SystemColors.AppWorkspace
    Me.CancelButton = Me.sbbButtonBar
    Me.ClientSize = New System.Drawing.Size(529, 512)
    Me.Controls.Add(Me.stbMDI)
    Me.Controls.Add(Me.sbbButtonBar)
    Me.Controls.Add(Me.MenuStrip1)
    Me.Enabled = False
    Me.LinkMode = CType(1, Short)
    Me.LinkTopic = "MDIForm1"
    Me.Location = New System.Drawing.Point(118, 158)
    Me.MainMenuStrip = Me.MenuStrip1
    Me.Name = "mdiPrincipal"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Tag = "mdiPrincipal"
    Me.Text = "CM - Principal"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
    Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
    Me.Controls.SetChildIndex(Me.stbMDI, 0)
    DirectCast(Me.imlIcone16, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.stbMDI, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.MenuStrip1.ResumeLayout(False)
    Me.MenuStrip1.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
