Partial Class mdiPrincipal
    Inherits SUControls.SUMdiForm

    'OBSERVAçãO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mdiPrincipal))
        Dim SuStatusBarPanel9 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel10 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel11 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel12 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel13 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel14 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel15 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuStatusBarPanel16 As SUControls.SUStatusBarPanel = New SUControls.SUStatusBarPanel()
        Dim SuButtonBarButton10 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton11 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton12 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton13 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton14 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton15 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton16 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton17 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton18 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.imlIcone16 = New SUControls.SUImageList()
        Me.imlIcone16_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.stbMDI = New SUControls.SUStatusBar()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.dlgCaminhoArquivo = New SUControls.SUCommonDialog()
        Me.MenuStrip1 = New SUControls.SUMainMenu()
        Me.mnuConsultaS = New SUControls.SUMenu()
        Me.mnuConsultasTabelas = New SUControls.SUMenu()
        Me.mnuCAlmoxarifado = New SUControls.SUMenu()
        Me.mnuCClassificacao = New SUControls.SUMenu()
        Me.mnuCCMaterial = New SUControls.SUMenu()
        Me.mnuCCBens = New SUControls.SUMenu()
        Me.mnuCCObras = New SUControls.SUMenu()
        Me.mnuCLocalizacao = New SUControls.SUMenu()
        Me.mnuCLocalFisico = New SUControls.SUMenu()
        Me.mnuCUnidadeMedida = New SUControls.SUMenu()
        Me.mnuCMotivoMovimentacao = New SUControls.SUMenu()
        Me.mnuCProjeto = New SUControls.SUMenu()
        Me.mnuCEndereco = New SUControls.SUMenu()
        Me.mnuCPais = New SUControls.SUMenu()
        Me.mnuCUnidadeFederacao = New SUControls.SUMenu()
        Me.mnuCMunicipio = New SUControls.SUMenu()
        Me.mnuCBairro = New SUControls.SUMenu()
        Me.mnuCLogradouro = New SUControls.SUMenu()
        Me.mnuCTipoLogradouro = New SUControls.SUMenu()
        Me.mnuCPosicaoLogradouro = New SUControls.SUMenu()
        Me.mnuCProduto = New SUControls.SUMenu()
        Me.mnuCMaterial = New SUControls.SUMenu()
        Me.mnuCBens = New SUControls.SUMenu()
        Me.mnuCObras = New SUControls.SUMenu()
        Me.mnuFornecedores = New SUControls.SUMenu()
        Me.mnuCCategoria = New SUControls.SUMenu()
        Me.mnuConsultaFornecedor = New SUControls.SUMenu()
        Me.mnuCSaldos = New SUControls.SUMenu()
        Me.mnuConsultaSaldoMaterial = New SUControls.SUMenu()
        Me.mnuConsultaSaldoAlmoxarifado = New SUControls.SUMenu()
        Me.mnuConsultaMaterialAlmoxarifado = New SUControls.SUMenu()
        Me.mnuConsultaSaldoVirtual = New SUControls.SUMenu()
        Me.mnuConsultaSLocalFisico = New SUControls.SUMenu()
        Me.mnuCEstoqueMaximo = New SUControls.SUMenu()
        Me.mnuCMateriais = New SUControls.SUMenu()
        Me.mnuConsultaMaterialFornecedor = New SUControls.SUMenu()
        Me.mnuConsultaFabricanteProduto = New SUControls.SUMenu()
        Me.mnuConsultaFornecedorMaterial = New SUControls.SUMenu()
        Me.mnuConsultaMaterialVencimento = New SUControls.SUMenu()
        Me.mnuConsultaMaterialExclusivo = New SUControls.SUMenu()
        Me.mnuConsultaHistoricoPreco = New SUControls.SUMenu()
        Me.mnuCProdutoSemMovimento = New SUControls.SUMenu()
        Me.mnuCMovimento = New SUControls.SUMenu()
        Me.mnuCPedido = New SUControls.SUMenu()
        Me.mnuCPedidoMaterial = New SUControls.SUMenu()
        Me.mnuConsultaRequisicao = New SUControls.SUMenu()
        Me.mnuCNota = New SUControls.SUMenu()
        Me.mnuCDevolucao = New SUControls.SUMenu()
        Me.mnuCTransferencia = New SUControls.SUMenu()
        Me.mnuConsultaMovimentoRequisitante = New SUControls.SUMenu()
        Me.mnuConsultaMovimentoMaterial = New SUControls.SUMenu()
        Me.mnuConsultaMovimento = New SUControls.SUMenu()
        Me.mnuConsumos = New SUControls.SUMenu()
        Me.mnuCConsumoRequisitante = New SUControls.SUMenu()
        Me.mnuConsumoPr = New SUControls.SUMenu()
        Me.mnuCSaldoMedio = New SUControls.SUMenu()
        Me.mnuDemandaReprimida = New SUControls.SUMenu()
        Me.mnuCSugestao = New SUControls.SUMenu()
        Me.mnuCFases = New SUControls.SUMenu()
        Me.tracoVolta = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuModuloTributario = New SUControls.SUMenu()
        Me.mnuTracoVolta = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuVoltar = New SUControls.SUMenu()
        Me.mnuRelatórios = New SUControls.SUMenu()
        Me.mnuRTabelas = New SUControls.SUMenu()
        Me.mnuRAlmoxarifado = New SUControls.SUMenu()
        Me.mnuRClassificacao = New SUControls.SUMenu()
        Me.mnuRCMaterial = New SUControls.SUMenu()
        Me.mnuRCBens = New SUControls.SUMenu()
        Me.mnuRCObras = New SUControls.SUMenu()
        Me.mnuRLocalizacao = New SUControls.SUMenu()
        Me.mnuRLocalFisico = New SUControls.SUMenu()
        Me.mnuRUnidadeMedida = New SUControls.SUMenu()
        Me.mnuRMotivoMovimentacao = New SUControls.SUMenu()
        Me.mnuRProjeto = New SUControls.SUMenu()
        Me.mnuREndereco = New SUControls.SUMenu()
        Me.mnuRPais = New SUControls.SUMenu()
        Me.mnuRUnidadeFederacao = New SUControls.SUMenu()
        Me.mnuRMunicipio = New SUControls.SUMenu()
        Me.mnuRBairro = New SUControls.SUMenu()
        Me.mnuRLogradouro = New SUControls.SUMenu()
        Me.mnuRTipoLogradouro = New SUControls.SUMenu()
        Me.mnuRPosicaoLogradouro = New SUControls.SUMenu()
        Me.mnuRelatorioBanco = New SUControls.SUMenu()
        Me.mnuRelatorioAgencia = New SUControls.SUMenu()
        Me.mnuRTraco1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRProduto = New SUControls.SUMenu()
        Me.mnuRMaterial = New SUControls.SUMenu()
        Me.mnuRBens = New SUControls.SUMenu()
        Me.mnuRObras = New SUControls.SUMenu()
        Me.mnuRFornecedores = New SUControls.SUMenu()
        Me.mnuRCategoria = New SUControls.SUMenu()
        Me.mnuRFornecedor = New SUControls.SUMenu()
        Me.mnuRSaldos = New SUControls.SUMenu()
        Me.mnuRSMaterial = New SUControls.SUMenu()
        Me.mnuRSAlmoxarifado = New SUControls.SUMenu()
        Me.mnuRSVirtual = New SUControls.SUMenu()
        Me.mnuRSaldoLocalFisico = New SUControls.SUMenu()
        Me.mnuREstoqueMaximo = New SUControls.SUMenu()
        Me.mnuRMateriais = New SUControls.SUMenu()
        Me.mnuRMaterialF = New SUControls.SUMenu()
        Me.mnuRForMaterial = New SUControls.SUMenu()
        Me.mnuRMaterialVenc = New SUControls.SUMenu()
        Me.mnuRValLocal = New SUControls.SUMenu()
        Me.mnuRHistoricoPreco = New SUControls.SUMenu()
        Me.mnuRProdutoSMovimento = New SUControls.SUMenu()
        Me.mnuRMaterialEtiqueta = New SUControls.SUMenu()
        Me.mnuEtqNF = New SUControls.SUMenu()
        Me.mnuEtqCad = New SUControls.SUMenu()
        Me.mnuRMovimento = New SUControls.SUMenu()
        Me.mnuRelRequisicao = New SUControls.SUMenu()
        Me.mnuRelRequisiAgrupada = New SUControls.SUMenu()
        Me.mnuHistoricoRequisicao = New SUControls.SUMenu()
        Me.mnuRPeriodo = New SUControls.SUMenu()
        Me.mnuRPedido = New SUControls.SUMenu()
        Me.mnuRPedidoMaterial = New SUControls.SUMenu()
        Me.mnuRNota = New SUControls.SUMenu()
        Me.mnuRBalancete = New SUControls.SUMenu()
        Me.mnuRBalanceteAnual = New SUControls.SUMenu()
        Me.mnuRBalancetePeriodo = New SUControls.SUMenu()
        Me.mnuRInventario = New SUControls.SUMenu()
        Me.mnuRInventarioAnual = New SUControls.SUMenu()
        Me.mnuSolicitacaoTransf = New SUControls.SUMenu()
        Me.mnuRBaixaInservivel = New SUControls.SUMenu()
        Me.mnuConsumo = New SUControls.SUMenu()
        Me.mnuRConsumo = New SUControls.SUMenu()
        Me.mnuConsumoPrR = New SUControls.SUMenu()
        Me.mnuRelConsumoLote = New SUControls.SUMenu()
        Me.mnuRelConsumoCentroC = New SUControls.SUMenu()
        Me.mnuRConsumoMensal = New SUControls.SUMenu()
        Me.mnuRConsumoMensalAlmox = New SUControls.SUMenu()
        Me.mnuRSaldoMedio = New SUControls.SUMenu()
        Me.mnuRDemandaReprimida = New SUControls.SUMenu()
        Me.mnuCurvaABC = New SUControls.SUMenu()
        Me.mnuRSugestao = New SUControls.SUMenu()
        Me.mnuRFolha = New SUControls.SUMenu()
        Me.mnuLivroRazao = New SUControls.SUMenu()
        Me.mnuFormularioR = New SUControls.SUMenu()
        Me.mnuRequisicaoR = New SUControls.SUMenu()
        Me.mnuReciboR = New SUControls.SUMenu()
        Me.mnuEntregaR = New SUControls.SUMenu()
        Me.mnuDevolucaoR = New SUControls.SUMenu()
        Me.mnuTransferenciaR = New SUControls.SUMenu()
        Me.mnuAcertoR = New SUControls.SUMenu()
        Me.mnuPedidoR = New SUControls.SUMenu()
        Me.mnuReeNotaRecebimento = New SUControls.SUMenu()
        Me.mnuTracoGera = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrestacaoDeContas = New SUControls.SUMenu()
        Me.mnuFichaMovimentacaoTCMCE = New SUControls.SUMenu()
        Me.mnuTCERJ_revogada = New SUControls.SUMenu()
        Me.mnu20TCERJ = New SUControls.SUMenu()
        Me.mnu21TCERJ = New SUControls.SUMenu()
        Me.mnu22_26TCERJ = New SUControls.SUMenu()
        Me.mnuTCERJ_2017 = New SUControls.SUMenu()
        Me.mnuAnexosTCERJ_2017 = New SUControls.SUMenu()
        Me.mnuTCEES_Configura = New SUControls.SUMenu()
        Me.mnuTCEES_Geracao = New SUControls.SUMenu()
        Me.mnuTCERO = New SUControls.SUMenu()
        Me.MenuGeraSup20 = New SUControls.SUMenu()
        Me.mnuDefinicaoRelatorios = New SUControls.SUMenu()
        Me.mnuEquivalenciaFontes = New SUControls.SUMenu()
        Me.mnuVisualizacaoRelatorios = New SUControls.SUMenu()
        Me.mnuHifenSuporte02 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCalculadora = New SUControls.SUMenu()
        Me.mnuTracoCalc = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAjuda = New SUControls.SUMenu()
        Me.mnuAjudaSistema = New SUControls.SUMenu()
        Me.mnuHifenAjuda01 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSobre = New SUControls.SUMenu()
        CType(Me.imlIcone16,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.stbMDI,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
        Me.MenuStrip1.SuspendLayout
        Me.SuspendLayout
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
        Me.imlIcone16_Control.ImageStream = CType(resources.GetObject("imlIcone16_Control.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.imlIcone16_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imlIcone16_Control.Images.SetKeyName(0, "")
        '
        'stbMDI
        '
        Me.stbMDI.Align = VBLibrary.VBRUN.AlignConstants.vbAlignBottom
        Me.stbMDI.AutoRedraw = true
        Me.stbMDI.BackColor = System.Drawing.SystemColors.Control
        Me.stbMDI.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.stbMDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.stbMDI.Location = New System.Drawing.Point(0, 323)
        Me.stbMDI.Name = "stbMDI"
        SuStatusBarPanel9.HasBorder = false
        SuStatusBarPanel9.Name = "Logomarca"
        SuStatusBarPanel9.Picture = CType(resources.GetObject("SuStatusBarPanel9.Picture"),System.Drawing.Image)
        SuStatusBarPanel9.Visible = false
        SuStatusBarPanel9.Width = 1230
        SuStatusBarPanel10.HasBorder = false
        SuStatusBarPanel10.Name = "Descrição"
        SuStatusBarPanel10.Width = 3000
        SuStatusBarPanel11.AutoSize = true
        SuStatusBarPanel11.Name = "Usuário"
        SuStatusBarPanel11.Picture = CType(resources.GetObject("SuStatusBarPanel11.Picture"),System.Drawing.Image)
        SuStatusBarPanel11.RightOriented = true
        SuStatusBarPanel11.Width = 106
        SuStatusBarPanel12.AutoSize = true
        SuStatusBarPanel12.Name = "Enter+Tab"
        SuStatusBarPanel12.Picture = CType(resources.GetObject("SuStatusBarPanel12.Picture"),System.Drawing.Image)
        SuStatusBarPanel12.RightOriented = true
        SuStatusBarPanel12.Text = "Enter+Tab"
        SuStatusBarPanel12.Width = 871
        SuStatusBarPanel13.AutoSize = true
        SuStatusBarPanel13.Name = "Plataforma"
        SuStatusBarPanel13.Picture = CType(resources.GetObject("SuStatusBarPanel13.Picture"),System.Drawing.Image)
        SuStatusBarPanel13.RightOriented = true
        SuStatusBarPanel13.Width = 106
        SuStatusBarPanel14.AutoSize = true
        SuStatusBarPanel14.Name = "Versão"
        SuStatusBarPanel14.Picture = CType(resources.GetObject("SuStatusBarPanel14.Picture"),System.Drawing.Image)
        SuStatusBarPanel14.RightOriented = true
        SuStatusBarPanel14.Width = 106
        SuStatusBarPanel15.AutoSize = true
        SuStatusBarPanel15.Name = "Surotinas"
        SuStatusBarPanel15.Picture = CType(resources.GetObject("SuStatusBarPanel15.Picture"),System.Drawing.Image)
        SuStatusBarPanel15.RightOriented = true
        SuStatusBarPanel15.ToolTipText = "Versão Surotinas"
        SuStatusBarPanel15.Width = 106
        SuStatusBarPanel16.AutoSize = true
        SuStatusBarPanel16.Name = "Executavel"
        SuStatusBarPanel16.Picture = CType(resources.GetObject("SuStatusBarPanel16.Picture"),System.Drawing.Image)
        SuStatusBarPanel16.RightOriented = true
        SuStatusBarPanel16.ToolTipText = "Data do executável"
        SuStatusBarPanel16.Width = 106
        Me.stbMDI.Panels.Add(SuStatusBarPanel9)
        Me.stbMDI.Panels.Add(SuStatusBarPanel10)
        Me.stbMDI.Panels.Add(SuStatusBarPanel11)
        Me.stbMDI.Panels.Add(SuStatusBarPanel12)
        Me.stbMDI.Panels.Add(SuStatusBarPanel13)
        Me.stbMDI.Panels.Add(SuStatusBarPanel14)
        Me.stbMDI.Panels.Add(SuStatusBarPanel15)
        Me.stbMDI.Panels.Add(SuStatusBarPanel16)
        Me.stbMDI.Size = New System.Drawing.Size(543, 21)
        Me.stbMDI.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton10.Picture = CType(resources.GetObject("SuButtonBarButton10.Picture"),System.Drawing.Image)
        SuButtonBarButton10.SeparatorAfter = true
        SuButtonBarButton10.Text = "Retorna ao Módulo Principal"
        SuButtonBarButton11.Picture = CType(resources.GetObject("SuButtonBarButton11.Picture"),System.Drawing.Image)
        SuButtonBarButton11.Text = "Balancete Mensal"
        SuButtonBarButton12.Picture = CType(resources.GetObject("SuButtonBarButton12.Picture"),System.Drawing.Image)
        SuButtonBarButton12.Text = "Movimento por Período"
        SuButtonBarButton13.Picture = CType(resources.GetObject("SuButtonBarButton13.Picture"),System.Drawing.Image)
        SuButtonBarButton13.Text = "Consumo por Requisitante"
        SuButtonBarButton14.Picture = CType(resources.GetObject("SuButtonBarButton14.Picture"),System.Drawing.Image)
        SuButtonBarButton14.Text = "Consulta o Saldo dos Materiais"
        SuButtonBarButton15.Picture = CType(resources.GetObject("SuButtonBarButton15.Picture"),System.Drawing.Image)
        SuButtonBarButton15.SeparatorAfter = true
        SuButtonBarButton15.Text = "Consulta o Saldo por Almoxarifado"
        SuButtonBarButton16.Picture = CType(resources.GetObject("SuButtonBarButton16.Picture"),System.Drawing.Image)
        SuButtonBarButton16.Text = "Calculadora"
        SuButtonBarButton17.Picture = CType(resources.GetObject("SuButtonBarButton17.Picture"),System.Drawing.Image)
        SuButtonBarButton17.SeparatorAfter = true
        SuButtonBarButton17.Text = "Visualização de Relatórios"
        SuButtonBarButton18.Picture = CType(resources.GetObject("SuButtonBarButton18.Picture"),System.Drawing.Image)
        SuButtonBarButton18.Text = "Sobre"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton10)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton11)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton12)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton13)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton14)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton15)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton16)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton17)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton18)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.sbbButtonBar.KeyPreview = true
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(543, 33)
        Me.sbbButtonBar.TabIndex = 0
        '
        'dlgCaminhoArquivo
        '
        Me.dlgCaminhoArquivo.ColorDialog = Nothing
        Me.dlgCaminhoArquivo.FontDialog = Nothing
        Me.dlgCaminhoArquivo.FontSize = 8!
        Me.dlgCaminhoArquivo.Name = "dlgCaminhoArquivo"
        Me.dlgCaminhoArquivo.Name6 = "dlgCaminhoArquivo"
        Me.dlgCaminhoArquivo.OpenFileDialog = Nothing
        Me.dlgCaminhoArquivo.ParentForm = Me
        Me.dlgCaminhoArquivo.PrintDialog = Nothing
        Me.dlgCaminhoArquivo.SaveFileDialog = Nothing
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConsultaS, Me.mnuRelatórios, Me.MenuGeraSup20, Me.mnuAjuda})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(543, 24)
        Me.MenuStrip1.TabIndex = 2
        '
        'mnuConsultaS
        '
        Me.mnuConsultaS.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConsultasTabelas, Me.mnuCSaldos, Me.mnuCMateriais, Me.mnuCMovimento, Me.mnuConsumos, Me.mnuCSugestao, Me.mnuCFases, Me.tracoVolta, Me.mnuModuloTributario, Me.mnuTracoVolta, Me.mnuVoltar})
        Me.mnuConsultaS.Name = "mnuConsultaS"
        Me.mnuConsultaS.Size = New System.Drawing.Size(65, 20)
        Me.mnuConsultaS.Tag = "menu07"
        Me.mnuConsultaS.Text = "&Consultas"
        '
        'mnuConsultasTabelas
        '
        Me.mnuConsultasTabelas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCAlmoxarifado, Me.mnuCClassificacao, Me.mnuCLocalizacao, Me.mnuCLocalFisico, Me.mnuCUnidadeMedida, Me.mnuCMotivoMovimentacao, Me.mnuCProjeto, Me.mnuCEndereco, Me.mnuCProduto, Me.mnuFornecedores})
        Me.mnuConsultasTabelas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultasTabelas.Name = "mnuConsultasTabelas"
        Me.mnuConsultasTabelas.Size = New System.Drawing.Size(173, 22)
        Me.mnuConsultasTabelas.Tag = "mnuCTabelas"
        Me.mnuConsultasTabelas.Text = "&Tabelas"
        '
        'mnuCAlmoxarifado
        '
        Me.mnuCAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCAlmoxarifado.HelpContextID = CType(301010000,Long)
        Me.mnuCAlmoxarifado.Name = "mnuCAlmoxarifado"
        Me.mnuCAlmoxarifado.Size = New System.Drawing.Size(194, 22)
        Me.mnuCAlmoxarifado.Tag = "mnuCAlmoxarifado"
        Me.mnuCAlmoxarifado.Text = "&Almoxarifado"
        '
        'mnuCClassificacao
        '
        Me.mnuCClassificacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCCMaterial, Me.mnuCCBens, Me.mnuCCObras})
        Me.mnuCClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCClassificacao.Name = "mnuCClassificacao"
        Me.mnuCClassificacao.Size = New System.Drawing.Size(194, 22)
        Me.mnuCClassificacao.Tag = "mnuCClassificacao"
        Me.mnuCClassificacao.Text = "&Classificação"
        '
        'mnuCCMaterial
        '
        Me.mnuCCMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCCMaterial.HelpContextID = CType(301020100,Long)
        Me.mnuCCMaterial.Name = "mnuCCMaterial"
        Me.mnuCCMaterial.Size = New System.Drawing.Size(178, 22)
        Me.mnuCCMaterial.Tag = "mnuCCMaterial"
        Me.mnuCCMaterial.Text = "&Materiais de Consumo"
        '
        'mnuCCBens
        '
        Me.mnuCCBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCCBens.HelpContextID = CType(301020200,Long)
        Me.mnuCCBens.Name = "mnuCCBens"
        Me.mnuCCBens.Size = New System.Drawing.Size(178, 22)
        Me.mnuCCBens.Tag = "mnuCCBens"
        Me.mnuCCBens.Text = "&Bens Patrimoniais"
        '
        'mnuCCObras
        '
        Me.mnuCCObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCCObras.HelpContextID = CType(301020300,Long)
        Me.mnuCCObras.Name = "mnuCCObras"
        Me.mnuCCObras.Size = New System.Drawing.Size(178, 22)
        Me.mnuCCObras.Tag = "mnuCCObras"
        Me.mnuCCObras.Text = "&Obras e Serviços"
        '
        'mnuCLocalizacao
        '
        Me.mnuCLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCLocalizacao.HelpContextID = CType(301030000,Long)
        Me.mnuCLocalizacao.Name = "mnuCLocalizacao"
        Me.mnuCLocalizacao.Size = New System.Drawing.Size(194, 22)
        Me.mnuCLocalizacao.Tag = "mnuCLocalizacao"
        Me.mnuCLocalizacao.Text = "Órgão &Requisitante"
        '
        'mnuCLocalFisico
        '
        Me.mnuCLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCLocalFisico.HelpContextID = CType(301040000,Long)
        Me.mnuCLocalFisico.Name = "mnuCLocalFisico"
        Me.mnuCLocalFisico.Size = New System.Drawing.Size(194, 22)
        Me.mnuCLocalFisico.Tag = "mnuCLocalFisico"
        Me.mnuCLocalFisico.Text = "&Local Físico"
        '
        'mnuCUnidadeMedida
        '
        Me.mnuCUnidadeMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCUnidadeMedida.HelpContextID = CType(301050000,Long)
        Me.mnuCUnidadeMedida.Name = "mnuCUnidadeMedida"
        Me.mnuCUnidadeMedida.Size = New System.Drawing.Size(194, 22)
        Me.mnuCUnidadeMedida.Tag = "mnuCUnidadeM"
        Me.mnuCUnidadeMedida.Text = "&Unidade de Medida"
        '
        'mnuCMotivoMovimentacao
        '
        Me.mnuCMotivoMovimentacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCMotivoMovimentacao.HelpContextID = CType(301060000,Long)
        Me.mnuCMotivoMovimentacao.Name = "mnuCMotivoMovimentacao"
        Me.mnuCMotivoMovimentacao.Size = New System.Drawing.Size(194, 22)
        Me.mnuCMotivoMovimentacao.Tag = "mnuCMotivoM"
        Me.mnuCMotivoMovimentacao.Text = "&Motivo da Movimentação"
        '
        'mnuCProjeto
        '
        Me.mnuCProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCProjeto.HelpContextID = CType(301070000,Long)
        Me.mnuCProjeto.Name = "mnuCProjeto"
        Me.mnuCProjeto.Size = New System.Drawing.Size(194, 22)
        Me.mnuCProjeto.Tag = "mnuCProjeto"
        Me.mnuCProjeto.Text = "&Projeto"
        '
        'mnuCEndereco
        '
        Me.mnuCEndereco.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCPais, Me.mnuCUnidadeFederacao, Me.mnuCMunicipio, Me.mnuCBairro, Me.mnuCLogradouro, Me.mnuCTipoLogradouro, Me.mnuCPosicaoLogradouro})
        Me.mnuCEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCEndereco.Name = "mnuCEndereco"
        Me.mnuCEndereco.Size = New System.Drawing.Size(194, 22)
        Me.mnuCEndereco.Tag = "mnu2CEnde"
        Me.mnuCEndereco.Text = "&Endereço"
        '
        'mnuCPais
        '
        Me.mnuCPais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCPais.HelpContextID = CType(301091000,Long)
        Me.mnuCPais.Name = "mnuCPais"
        Me.mnuCPais.Size = New System.Drawing.Size(184, 22)
        Me.mnuCPais.Tag = "mnuCPais"
        Me.mnuCPais.Text = "&País"
        '
        'mnuCUnidadeFederacao
        '
        Me.mnuCUnidadeFederacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCUnidadeFederacao.HelpContextID = CType(301092000,Long)
        Me.mnuCUnidadeFederacao.Name = "mnuCUnidadeFederacao"
        Me.mnuCUnidadeFederacao.Size = New System.Drawing.Size(184, 22)
        Me.mnuCUnidadeFederacao.Tag = "mnuCUnidadeF"
        Me.mnuCUnidadeFederacao.Text = "&Unidade Federativa"
        '
        'mnuCMunicipio
        '
        Me.mnuCMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCMunicipio.HelpContextID = CType(301093000,Long)
        Me.mnuCMunicipio.Name = "mnuCMunicipio"
        Me.mnuCMunicipio.Size = New System.Drawing.Size(184, 22)
        Me.mnuCMunicipio.Tag = "mnuCMunicipio"
        Me.mnuCMunicipio.Text = "&Município"
        '
        'mnuCBairro
        '
        Me.mnuCBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCBairro.HelpContextID = CType(301094000,Long)
        Me.mnuCBairro.Name = "mnuCBairro"
        Me.mnuCBairro.Size = New System.Drawing.Size(184, 22)
        Me.mnuCBairro.Tag = "mnuCBairro"
        Me.mnuCBairro.Text = "&Bairro"
        '
        'mnuCLogradouro
        '
        Me.mnuCLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCLogradouro.HelpContextID = CType(301095000,Long)
        Me.mnuCLogradouro.Name = "mnuCLogradouro"
        Me.mnuCLogradouro.Size = New System.Drawing.Size(184, 22)
        Me.mnuCLogradouro.Tag = "mnuCLogradouro"
        Me.mnuCLogradouro.Text = "&Logradouro"
        '
        'mnuCTipoLogradouro
        '
        Me.mnuCTipoLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCTipoLogradouro.HelpContextID = CType(301097000,Long)
        Me.mnuCTipoLogradouro.Name = "mnuCTipoLogradouro"
        Me.mnuCTipoLogradouro.Size = New System.Drawing.Size(184, 22)
        Me.mnuCTipoLogradouro.Tag = "mnuCTipoL"
        Me.mnuCTipoLogradouro.Text = "&Tipo do Logradouro"
        '
        'mnuCPosicaoLogradouro
        '
        Me.mnuCPosicaoLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCPosicaoLogradouro.HelpContextID = CType(301096000,Long)
        Me.mnuCPosicaoLogradouro.Name = "mnuCPosicaoLogradouro"
        Me.mnuCPosicaoLogradouro.Size = New System.Drawing.Size(184, 22)
        Me.mnuCPosicaoLogradouro.Tag = "mnuCPosicaoL"
        Me.mnuCPosicaoLogradouro.Text = "P&osição do Logradouro"
        '
        'mnuCProduto
        '
        Me.mnuCProduto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCMaterial, Me.mnuCBens, Me.mnuCObras})
        Me.mnuCProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCProduto.Name = "mnuCProduto"
        Me.mnuCProduto.Size = New System.Drawing.Size(194, 22)
        Me.mnuCProduto.Tag = "mnuCProduto"
        Me.mnuCProduto.Text = "Pr&oduto"
        '
        'mnuCMaterial
        '
        Me.mnuCMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCMaterial.HelpContextID = CType(301100000,Long)
        Me.mnuCMaterial.Name = "mnuCMaterial"
        Me.mnuCMaterial.Size = New System.Drawing.Size(178, 22)
        Me.mnuCMaterial.Tag = "mnuCMaterial"
        Me.mnuCMaterial.Text = "&Materiais de Consumo"
        '
        'mnuCBens
        '
        Me.mnuCBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCBens.HelpContextID = CType(301100200,Long)
        Me.mnuCBens.Name = "mnuCBens"
        Me.mnuCBens.Size = New System.Drawing.Size(178, 22)
        Me.mnuCBens.Tag = "mnuCBens"
        Me.mnuCBens.Text = "&Bens Patrimoniais"
        '
        'mnuCObras
        '
        Me.mnuCObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCObras.HelpContextID = CType(301100300,Long)
        Me.mnuCObras.Name = "mnuCObras"
        Me.mnuCObras.Size = New System.Drawing.Size(178, 22)
        Me.mnuCObras.Tag = "mnuCObras"
        Me.mnuCObras.Text = "&Obras e Serviços"
        '
        'mnuFornecedores
        '
        Me.mnuFornecedores.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCCategoria, Me.mnuConsultaFornecedor})
        Me.mnuFornecedores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuFornecedores.Name = "mnuFornecedores"
        Me.mnuFornecedores.Size = New System.Drawing.Size(194, 22)
        Me.mnuFornecedores.Tag = "mnuFornecedores"
        Me.mnuFornecedores.Text = "&Fornecedor"
        '
        'mnuCCategoria
        '
        Me.mnuCCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCCategoria.HelpContextID = CType(301080000,Long)
        Me.mnuCCategoria.Name = "mnuCCategoria"
        Me.mnuCCategoria.Size = New System.Drawing.Size(128, 22)
        Me.mnuCCategoria.Tag = "mnuCCategoria"
        Me.mnuCCategoria.Text = "&Categoria"
        '
        'mnuConsultaFornecedor
        '
        Me.mnuConsultaFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaFornecedor.HelpContextID = CType(301110000,Long)
        Me.mnuConsultaFornecedor.Name = "mnuConsultaFornecedor"
        Me.mnuConsultaFornecedor.Size = New System.Drawing.Size(128, 22)
        Me.mnuConsultaFornecedor.Tag = "mnuCFornecedor"
        Me.mnuConsultaFornecedor.Text = "&Fornecedor"
        '
        'mnuCSaldos
        '
        Me.mnuCSaldos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConsultaSaldoMaterial, Me.mnuConsultaSaldoAlmoxarifado, Me.mnuConsultaMaterialAlmoxarifado, Me.mnuConsultaSaldoVirtual, Me.mnuConsultaSLocalFisico, Me.mnuCEstoqueMaximo})
        Me.mnuCSaldos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCSaldos.Name = "mnuCSaldos"
        Me.mnuCSaldos.Size = New System.Drawing.Size(173, 22)
        Me.mnuCSaldos.Tag = "mnuCSaldos"
        Me.mnuCSaldos.Text = "S&aldos"
        '
        'mnuConsultaSaldoMaterial
        '
        Me.mnuConsultaSaldoMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaSaldoMaterial.HelpContextID = CType(302010000,Long)
        Me.mnuConsultaSaldoMaterial.Name = "mnuConsultaSaldoMaterial"
        Me.mnuConsultaSaldoMaterial.Size = New System.Drawing.Size(242, 22)
        Me.mnuConsultaSaldoMaterial.Tag = "mnuCSaldoM"
        Me.mnuConsultaSaldoMaterial.Text = "&Saldo de Materiais"
        '
        'mnuConsultaSaldoAlmoxarifado
        '
        Me.mnuConsultaSaldoAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaSaldoAlmoxarifado.HelpContextID = CType(302020000,Long)
        Me.mnuConsultaSaldoAlmoxarifado.Name = "mnuConsultaSaldoAlmoxarifado"
        Me.mnuConsultaSaldoAlmoxarifado.Size = New System.Drawing.Size(242, 22)
        Me.mnuConsultaSaldoAlmoxarifado.Tag = "mnuCSaldoA"
        Me.mnuConsultaSaldoAlmoxarifado.Text = "Saldo por &Almoxarifado"
        '
        'mnuConsultaMaterialAlmoxarifado
        '
        Me.mnuConsultaMaterialAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaMaterialAlmoxarifado.HelpContextID = CType(302030000,Long)
        Me.mnuConsultaMaterialAlmoxarifado.Name = "mnuConsultaMaterialAlmoxarifado"
        Me.mnuConsultaMaterialAlmoxarifado.Size = New System.Drawing.Size(242, 22)
        Me.mnuConsultaMaterialAlmoxarifado.Tag = "mnuCMaterialA"
        Me.mnuConsultaMaterialAlmoxarifado.Text = "Saldo de &Materiais por Almoxarifado"
        '
        'mnuConsultaSaldoVirtual
        '
        Me.mnuConsultaSaldoVirtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaSaldoVirtual.HelpContextID = CType(302040000,Long)
        Me.mnuConsultaSaldoVirtual.Name = "mnuConsultaSaldoVirtual"
        Me.mnuConsultaSaldoVirtual.Size = New System.Drawing.Size(242, 22)
        Me.mnuConsultaSaldoVirtual.Tag = "mnuConsultaSaldoV"
        Me.mnuConsultaSaldoVirtual.Text = "Saldo &Virtual de Produtos"
        '
        'mnuConsultaSLocalFisico
        '
        Me.mnuConsultaSLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaSLocalFisico.HelpContextID = CType(302050000,Long)
        Me.mnuConsultaSLocalFisico.Name = "mnuConsultaSLocalFisico"
        Me.mnuConsultaSLocalFisico.Size = New System.Drawing.Size(242, 22)
        Me.mnuConsultaSLocalFisico.Tag = "mnuConsultaSLocalF"
        Me.mnuConsultaSLocalFisico.Text = "Saldo por &Local Físico"
        '
        'mnuCEstoqueMaximo
        '
        Me.mnuCEstoqueMaximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCEstoqueMaximo.HelpContextID = CType(308000000,Long)
        Me.mnuCEstoqueMaximo.Name = "mnuCEstoqueMaximo"
        Me.mnuCEstoqueMaximo.Size = New System.Drawing.Size(242, 22)
        Me.mnuCEstoqueMaximo.Tag = "mnuCEstoqueMaximo"
        Me.mnuCEstoqueMaximo.Text = "&Pontos de Controle do Estoque"
        '
        'mnuCMateriais
        '
        Me.mnuCMateriais.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConsultaMaterialFornecedor, Me.mnuConsultaFabricanteProduto, Me.mnuConsultaFornecedorMaterial, Me.mnuConsultaMaterialVencimento, Me.mnuConsultaMaterialExclusivo, Me.mnuConsultaHistoricoPreco, Me.mnuCProdutoSemMovimento})
        Me.mnuCMateriais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCMateriais.Name = "mnuCMateriais"
        Me.mnuCMateriais.Size = New System.Drawing.Size(173, 22)
        Me.mnuCMateriais.Tag = "mnuCMateriais"
        Me.mnuCMateriais.Text = "&Produtos"
        '
        'mnuConsultaMaterialFornecedor
        '
        Me.mnuConsultaMaterialFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaMaterialFornecedor.HelpContextID = CType(303010000,Long)
        Me.mnuConsultaMaterialFornecedor.Name = "mnuConsultaMaterialFornecedor"
        Me.mnuConsultaMaterialFornecedor.Size = New System.Drawing.Size(211, 22)
        Me.mnuConsultaMaterialFornecedor.Tag = "mnuCMaterialF"
        Me.mnuConsultaMaterialFornecedor.Text = "&Produto por Fornecedor"
        '
        'mnuConsultaFabricanteProduto
        '
        Me.mnuConsultaFabricanteProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaFabricanteProduto.HelpContextID = CType(411000000,Long)
        Me.mnuConsultaFabricanteProduto.Name = "mnuConsultaFabricanteProduto"
        Me.mnuConsultaFabricanteProduto.Size = New System.Drawing.Size(211, 22)
        Me.mnuConsultaFabricanteProduto.Tag = "mnuConsultaFabProd"
        Me.mnuConsultaFabricanteProduto.Text = "Fab&ricante por Produto"
        '
        'mnuConsultaFornecedorMaterial
        '
        Me.mnuConsultaFornecedorMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaFornecedorMaterial.HelpContextID = CType(303020000,Long)
        Me.mnuConsultaFornecedorMaterial.Name = "mnuConsultaFornecedorMaterial"
        Me.mnuConsultaFornecedorMaterial.Size = New System.Drawing.Size(211, 22)
        Me.mnuConsultaFornecedorMaterial.Tag = "mnuCFornecedorM"
        Me.mnuConsultaFornecedorMaterial.Text = "&Fornecedor por Produto"
        '
        'mnuConsultaMaterialVencimento
        '
        Me.mnuConsultaMaterialVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaMaterialVencimento.HelpContextID = CType(303030000,Long)
        Me.mnuConsultaMaterialVencimento.Name = "mnuConsultaMaterialVencimento"
        Me.mnuConsultaMaterialVencimento.Size = New System.Drawing.Size(211, 22)
        Me.mnuConsultaMaterialVencimento.Tag = "mnuCMaterialV"
        Me.mnuConsultaMaterialVencimento.Text = "&Validade de Produtos"
        '
        'mnuConsultaMaterialExclusivo
        '
        Me.mnuConsultaMaterialExclusivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaMaterialExclusivo.HelpContextID = CType(303040000,Long)
        Me.mnuConsultaMaterialExclusivo.Name = "mnuConsultaMaterialExclusivo"
        Me.mnuConsultaMaterialExclusivo.Size = New System.Drawing.Size(211, 22)
        Me.mnuConsultaMaterialExclusivo.Tag = "mnuCMaterialE"
        Me.mnuConsultaMaterialExclusivo.Text = "Produtos &Exclusivos"
        '
        'mnuConsultaHistoricoPreco
        '
        Me.mnuConsultaHistoricoPreco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaHistoricoPreco.HelpContextID = CType(303050000,Long)
        Me.mnuConsultaHistoricoPreco.Name = "mnuConsultaHistoricoPreco"
        Me.mnuConsultaHistoricoPreco.Size = New System.Drawing.Size(211, 22)
        Me.mnuConsultaHistoricoPreco.Tag = "mnuConsultaHistPr"
        Me.mnuConsultaHistoricoPreco.Text = "&Histórico de Preços"
        '
        'mnuCProdutoSemMovimento
        '
        Me.mnuCProdutoSemMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCProdutoSemMovimento.HelpContextID = CType(303060000,Long)
        Me.mnuCProdutoSemMovimento.Name = "mnuCProdutoSemMovimento"
        Me.mnuCProdutoSemMovimento.Size = New System.Drawing.Size(211, 22)
        Me.mnuCProdutoSemMovimento.Tag = "mnuCProdutoSemM"
        Me.mnuCProdutoSemMovimento.Text = "Produtos sem &Movimentação"
        '
        'mnuCMovimento
        '
        Me.mnuCMovimento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCPedido, Me.mnuCPedidoMaterial, Me.mnuConsultaRequisicao, Me.mnuCNota, Me.mnuCDevolucao, Me.mnuCTransferencia, Me.mnuConsultaMovimentoRequisitante, Me.mnuConsultaMovimentoMaterial, Me.mnuConsultaMovimento})
        Me.mnuCMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCMovimento.Name = "mnuCMovimento"
        Me.mnuCMovimento.Size = New System.Drawing.Size(173, 22)
        Me.mnuCMovimento.Tag = "mnuCMovimento"
        Me.mnuCMovimento.Text = "&Movimento"
        '
        'mnuCPedido
        '
        Me.mnuCPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCPedido.HelpContextID = CType(304010000,Long)
        Me.mnuCPedido.Name = "mnuCPedido"
        Me.mnuCPedido.Size = New System.Drawing.Size(222, 22)
        Me.mnuCPedido.Tag = "mnuCPedido"
        Me.mnuCPedido.Text = "&Pedido"
        '
        'mnuCPedidoMaterial
        '
        Me.mnuCPedidoMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCPedidoMaterial.HelpContextID = CType(304020000,Long)
        Me.mnuCPedidoMaterial.Name = "mnuCPedidoMaterial"
        Me.mnuCPedidoMaterial.Size = New System.Drawing.Size(222, 22)
        Me.mnuCPedidoMaterial.Tag = "mnuCPedidoM"
        Me.mnuCPedidoMaterial.Text = "P&edido por Produto"
        '
        'mnuConsultaRequisicao
        '
        Me.mnuConsultaRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaRequisicao.HelpContextID = CType(304030000,Long)
        Me.mnuConsultaRequisicao.Name = "mnuConsultaRequisicao"
        Me.mnuConsultaRequisicao.Size = New System.Drawing.Size(222, 22)
        Me.mnuConsultaRequisicao.Tag = "mnuCRequisicao"
        Me.mnuConsultaRequisicao.Text = "&Requisição"
        '
        'mnuCNota
        '
        Me.mnuCNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCNota.HelpContextID = CType(304040000,Long)
        Me.mnuCNota.Name = "mnuCNota"
        Me.mnuCNota.Size = New System.Drawing.Size(222, 22)
        Me.mnuCNota.Tag = "mnuCNota"
        Me.mnuCNota.Text = "&Nota de Compra"
        '
        'mnuCDevolucao
        '
        Me.mnuCDevolucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCDevolucao.HelpContextID = CType(304050000,Long)
        Me.mnuCDevolucao.Name = "mnuCDevolucao"
        Me.mnuCDevolucao.Size = New System.Drawing.Size(222, 22)
        Me.mnuCDevolucao.Tag = "mnuCDevolucao"
        Me.mnuCDevolucao.Text = "&Devolução"
        '
        'mnuCTransferencia
        '
        Me.mnuCTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCTransferencia.HelpContextID = CType(304060000,Long)
        Me.mnuCTransferencia.Name = "mnuCTransferencia"
        Me.mnuCTransferencia.Size = New System.Drawing.Size(222, 22)
        Me.mnuCTransferencia.Tag = "mnuCTransferencia"
        Me.mnuCTransferencia.Text = "&Transferências de Almoxarifado"
        '
        'mnuConsultaMovimentoRequisitante
        '
        Me.mnuConsultaMovimentoRequisitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaMovimentoRequisitante.HelpContextID = CType(304070000,Long)
        Me.mnuConsultaMovimentoRequisitante.Name = "mnuConsultaMovimentoRequisitante"
        Me.mnuConsultaMovimentoRequisitante.Size = New System.Drawing.Size(222, 22)
        Me.mnuConsultaMovimentoRequisitante.Tag = "mnuCMovimentoR"
        Me.mnuConsultaMovimentoRequisitante.Text = "&Movimento por Requisitante"
        '
        'mnuConsultaMovimentoMaterial
        '
        Me.mnuConsultaMovimentoMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaMovimentoMaterial.HelpContextID = CType(304080000,Long)
        Me.mnuConsultaMovimentoMaterial.Name = "mnuConsultaMovimentoMaterial"
        Me.mnuConsultaMovimentoMaterial.Size = New System.Drawing.Size(222, 22)
        Me.mnuConsultaMovimentoMaterial.Tag = "mnuCMovimentoM"
        Me.mnuConsultaMovimentoMaterial.Text = "M&ovimento por Material"
        '
        'mnuConsultaMovimento
        '
        Me.mnuConsultaMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsultaMovimento.HelpContextID = CType(414014000,Long)
        Me.mnuConsultaMovimento.Name = "mnuConsultaMovimento"
        Me.mnuConsultaMovimento.Size = New System.Drawing.Size(222, 22)
        Me.mnuConsultaMovimento.Tag = "mnuConsultaMovimento"
        Me.mnuConsultaMovimento.Text = "Mo&vimento"
        '
        'mnuConsumos
        '
        Me.mnuConsumos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCConsumoRequisitante, Me.mnuConsumoPr, Me.mnuCSaldoMedio, Me.mnuDemandaReprimida})
        Me.mnuConsumos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsumos.Name = "mnuConsumos"
        Me.mnuConsumos.Size = New System.Drawing.Size(173, 22)
        Me.mnuConsumos.Tag = "mnuConsumos"
        Me.mnuConsumos.Text = "&Consumo"
        '
        'mnuCConsumoRequisitante
        '
        Me.mnuCConsumoRequisitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCConsumoRequisitante.HelpContextID = CType(305000000,Long)
        Me.mnuCConsumoRequisitante.Name = "mnuCConsumoRequisitante"
        Me.mnuCConsumoRequisitante.Size = New System.Drawing.Size(198, 22)
        Me.mnuCConsumoRequisitante.Tag = "mnuCConsumoReq"
        Me.mnuCConsumoRequisitante.Text = "&Consumo por Requisitante"
        '
        'mnuConsumoPr
        '
        Me.mnuConsumoPr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsumoPr.HelpContextID = CType(306000000,Long)
        Me.mnuConsumoPr.Name = "mnuConsumoPr"
        Me.mnuConsumoPr.Size = New System.Drawing.Size(198, 22)
        Me.mnuConsumoPr.Tag = "mnuConsumoPr"
        Me.mnuConsumoPr.Text = "Consumo por &Projeto"
        '
        'mnuCSaldoMedio
        '
        Me.mnuCSaldoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCSaldoMedio.HelpContextID = CType(302060000,Long)
        Me.mnuCSaldoMedio.Name = "mnuCSaldoMedio"
        Me.mnuCSaldoMedio.Size = New System.Drawing.Size(198, 22)
        Me.mnuCSaldoMedio.Tag = "mnuCSaldoMedio"
        Me.mnuCSaldoMedio.Text = "Consumo &Médio "
        '
        'mnuDemandaReprimida
        '
        Me.mnuDemandaReprimida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuDemandaReprimida.HelpContextID = CType(310000000,Long)
        Me.mnuDemandaReprimida.Name = "mnuDemandaReprimida"
        Me.mnuDemandaReprimida.Size = New System.Drawing.Size(198, 22)
        Me.mnuDemandaReprimida.Tag = "mnuDemandaReprimida"
        Me.mnuDemandaReprimida.Text = "&Demanda Reprimida"
        '
        'mnuCSugestao
        '
        Me.mnuCSugestao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCSugestao.HelpContextID = CType(307000000,Long)
        Me.mnuCSugestao.Name = "mnuCSugestao"
        Me.mnuCSugestao.Size = New System.Drawing.Size(173, 22)
        Me.mnuCSugestao.Tag = "mnuCSugestao"
        Me.mnuCSugestao.Text = "&Sugestão de Compra"
        '
        'mnuCFases
        '
        Me.mnuCFases.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCFases.HelpContextID = CType(309000000,Long)
        Me.mnuCFases.Name = "mnuCFases"
        Me.mnuCFases.Size = New System.Drawing.Size(173, 22)
        Me.mnuCFases.Tag = "mnuCFases"
        Me.mnuCFases.Text = "&Fases do Processo"
        '
        'tracoVolta
        '
        Me.tracoVolta.Name = "tracoVolta"
        Me.tracoVolta.Size = New System.Drawing.Size(170, 6)
        '
        'mnuModuloTributario
        '
        Me.mnuModuloTributario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuModuloTributario.Name = "mnuModuloTributario"
        Me.mnuModuloTributario.Size = New System.Drawing.Size(173, 22)
        Me.mnuModuloTributario.Tag = "mnuModuloTributario"
        Me.mnuModuloTributario.Text = "Sit&uação Tributária"
        '
        'mnuTracoVolta
        '
        Me.mnuTracoVolta.Name = "mnuTracoVolta"
        Me.mnuTracoVolta.Size = New System.Drawing.Size(170, 6)
        '
        'mnuVoltar
        '
        Me.mnuVoltar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuVoltar.Name = "mnuVoltar"
        Me.mnuVoltar.Size = New System.Drawing.Size(173, 22)
        Me.mnuVoltar.Tag = "mnuVoltar-inf"
        Me.mnuVoltar.Text = "&Voltar"
        '
        'mnuRelatórios
        '
        Me.mnuRelatórios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRTabelas, Me.mnuRSaldos, Me.mnuRMateriais, Me.mnuRMovimento, Me.mnuConsumo, Me.mnuRSugestao, Me.mnuRFolha, Me.mnuLivroRazao, Me.mnuFormularioR, Me.mnuTracoGera, Me.mnuPrestacaoDeContas})
        Me.mnuRelatórios.Name = "mnuRelatórios"
        Me.mnuRelatórios.Size = New System.Drawing.Size(66, 20)
        Me.mnuRelatórios.Tag = "Menu10"
        Me.mnuRelatórios.Text = "&Relatórios"
        '
        'mnuRTabelas
        '
        Me.mnuRTabelas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRAlmoxarifado, Me.mnuRClassificacao, Me.mnuRLocalizacao, Me.mnuRLocalFisico, Me.mnuRUnidadeMedida, Me.mnuRMotivoMovimentacao, Me.mnuRProjeto, Me.mnuREndereco, Me.mnuRelatorioBanco, Me.mnuRelatorioAgencia, Me.mnuRTraco1, Me.mnuRProduto, Me.mnuRFornecedores})
        Me.mnuRTabelas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRTabelas.Name = "mnuRTabelas"
        Me.mnuRTabelas.Size = New System.Drawing.Size(277, 22)
        Me.mnuRTabelas.Tag = "mnuRTabelas"
        Me.mnuRTabelas.Text = "&Tabelas"
        '
        'mnuRAlmoxarifado
        '
        Me.mnuRAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRAlmoxarifado.HelpContextID = CType(401010000,Long)
        Me.mnuRAlmoxarifado.Name = "mnuRAlmoxarifado"
        Me.mnuRAlmoxarifado.Size = New System.Drawing.Size(194, 22)
        Me.mnuRAlmoxarifado.Tag = "mnuRAlmoxarifado"
        Me.mnuRAlmoxarifado.Text = "Almo&xarifado"
        '
        'mnuRClassificacao
        '
        Me.mnuRClassificacao.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRCMaterial, Me.mnuRCBens, Me.mnuRCObras})
        Me.mnuRClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRClassificacao.Name = "mnuRClassificacao"
        Me.mnuRClassificacao.Size = New System.Drawing.Size(194, 22)
        Me.mnuRClassificacao.Tag = "mnuRClassificacao"
        Me.mnuRClassificacao.Text = "&Classificação"
        '
        'mnuRCMaterial
        '
        Me.mnuRCMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRCMaterial.HelpContextID = CType(401020100,Long)
        Me.mnuRCMaterial.Name = "mnuRCMaterial"
        Me.mnuRCMaterial.Size = New System.Drawing.Size(178, 22)
        Me.mnuRCMaterial.Tag = "mnuRCMaterial"
        Me.mnuRCMaterial.Text = "&Materiais de Consumo"
        '
        'mnuRCBens
        '
        Me.mnuRCBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRCBens.HelpContextID = CType(401020300,Long)
        Me.mnuRCBens.Name = "mnuRCBens"
        Me.mnuRCBens.Size = New System.Drawing.Size(178, 22)
        Me.mnuRCBens.Tag = "mnuRCBens"
        Me.mnuRCBens.Text = "&Bens Patrimoniais"
        '
        'mnuRCObras
        '
        Me.mnuRCObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRCObras.HelpContextID = CType(401020200,Long)
        Me.mnuRCObras.Name = "mnuRCObras"
        Me.mnuRCObras.Size = New System.Drawing.Size(178, 22)
        Me.mnuRCObras.Tag = "mnuRCObras"
        Me.mnuRCObras.Text = "&Obras e Serviços"
        '
        'mnuRLocalizacao
        '
        Me.mnuRLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRLocalizacao.HelpContextID = CType(401030000,Long)
        Me.mnuRLocalizacao.Name = "mnuRLocalizacao"
        Me.mnuRLocalizacao.Size = New System.Drawing.Size(194, 22)
        Me.mnuRLocalizacao.Tag = "mnuRLocalizacao"
        Me.mnuRLocalizacao.Text = "Órgão &Requisitante"
        '
        'mnuRLocalFisico
        '
        Me.mnuRLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRLocalFisico.HelpContextID = CType(401040000,Long)
        Me.mnuRLocalFisico.Name = "mnuRLocalFisico"
        Me.mnuRLocalFisico.Size = New System.Drawing.Size(194, 22)
        Me.mnuRLocalFisico.Tag = "mnuRLocalFisico"
        Me.mnuRLocalFisico.Text = "&Local Físico"
        '
        'mnuRUnidadeMedida
        '
        Me.mnuRUnidadeMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRUnidadeMedida.HelpContextID = CType(401050000,Long)
        Me.mnuRUnidadeMedida.Name = "mnuRUnidadeMedida"
        Me.mnuRUnidadeMedida.Size = New System.Drawing.Size(194, 22)
        Me.mnuRUnidadeMedida.Tag = "mnuRUnidadeM"
        Me.mnuRUnidadeMedida.Text = "&Unidade de Medida"
        '
        'mnuRMotivoMovimentacao
        '
        Me.mnuRMotivoMovimentacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRMotivoMovimentacao.HelpContextID = CType(401060000,Long)
        Me.mnuRMotivoMovimentacao.Name = "mnuRMotivoMovimentacao"
        Me.mnuRMotivoMovimentacao.Size = New System.Drawing.Size(194, 22)
        Me.mnuRMotivoMovimentacao.Tag = "mnuRMotivoM"
        Me.mnuRMotivoMovimentacao.Text = "&Motivo da Movimentação"
        '
        'mnuRProjeto
        '
        Me.mnuRProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRProjeto.HelpContextID = CType(401070000,Long)
        Me.mnuRProjeto.Name = "mnuRProjeto"
        Me.mnuRProjeto.Size = New System.Drawing.Size(194, 22)
        Me.mnuRProjeto.Tag = "mnuRProjeto"
        Me.mnuRProjeto.Text = "&Projeto"
        '
        'mnuREndereco
        '
        Me.mnuREndereco.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRPais, Me.mnuRUnidadeFederacao, Me.mnuRMunicipio, Me.mnuRBairro, Me.mnuRLogradouro, Me.mnuRTipoLogradouro, Me.mnuRPosicaoLogradouro})
        Me.mnuREndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuREndereco.Name = "mnuREndereco"
        Me.mnuREndereco.Size = New System.Drawing.Size(194, 22)
        Me.mnuREndereco.Tag = "mnu3REnder"
        Me.mnuREndereco.Text = "&Endereço"
        '
        'mnuRPais
        '
        Me.mnuRPais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRPais.HelpContextID = CType(401091000,Long)
        Me.mnuRPais.Name = "mnuRPais"
        Me.mnuRPais.Size = New System.Drawing.Size(184, 22)
        Me.mnuRPais.Tag = "mnuRPais"
        Me.mnuRPais.Text = "&País"
        '
        'mnuRUnidadeFederacao
        '
        Me.mnuRUnidadeFederacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRUnidadeFederacao.HelpContextID = CType(401092000,Long)
        Me.mnuRUnidadeFederacao.Name = "mnuRUnidadeFederacao"
        Me.mnuRUnidadeFederacao.Size = New System.Drawing.Size(184, 22)
        Me.mnuRUnidadeFederacao.Tag = "mnuRUnidadeF"
        Me.mnuRUnidadeFederacao.Text = "&Unidade Federativa"
        '
        'mnuRMunicipio
        '
        Me.mnuRMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRMunicipio.HelpContextID = CType(401093000,Long)
        Me.mnuRMunicipio.Name = "mnuRMunicipio"
        Me.mnuRMunicipio.Size = New System.Drawing.Size(184, 22)
        Me.mnuRMunicipio.Tag = "mnuRMunicipio"
        Me.mnuRMunicipio.Text = "&Município"
        '
        'mnuRBairro
        '
        Me.mnuRBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRBairro.HelpContextID = CType(401094000,Long)
        Me.mnuRBairro.Name = "mnuRBairro"
        Me.mnuRBairro.Size = New System.Drawing.Size(184, 22)
        Me.mnuRBairro.Tag = "mnuRBairro"
        Me.mnuRBairro.Text = "&Bairro"
        '
        'mnuRLogradouro
        '
        Me.mnuRLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRLogradouro.HelpContextID = CType(401095000,Long)
        Me.mnuRLogradouro.Name = "mnuRLogradouro"
        Me.mnuRLogradouro.Size = New System.Drawing.Size(184, 22)
        Me.mnuRLogradouro.Tag = "mnuRLogradouro"
        Me.mnuRLogradouro.Text = "&Logradouro"
        '
        'mnuRTipoLogradouro
        '
        Me.mnuRTipoLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRTipoLogradouro.HelpContextID = CType(401097000,Long)
        Me.mnuRTipoLogradouro.Name = "mnuRTipoLogradouro"
        Me.mnuRTipoLogradouro.Size = New System.Drawing.Size(184, 22)
        Me.mnuRTipoLogradouro.Tag = "mnuRTipoL"
        Me.mnuRTipoLogradouro.Text = "&Tipo do Logradouro"
        '
        'mnuRPosicaoLogradouro
        '
        Me.mnuRPosicaoLogradouro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRPosicaoLogradouro.HelpContextID = CType(401096000,Long)
        Me.mnuRPosicaoLogradouro.Name = "mnuRPosicaoLogradouro"
        Me.mnuRPosicaoLogradouro.Size = New System.Drawing.Size(184, 22)
        Me.mnuRPosicaoLogradouro.Tag = "mnuRPosicaoL"
        Me.mnuRPosicaoLogradouro.Text = "P&osição do Logradouro"
        '
        'mnuRelatorioBanco
        '
        Me.mnuRelatorioBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRelatorioBanco.Name = "mnuRelatorioBanco"
        Me.mnuRelatorioBanco.Size = New System.Drawing.Size(194, 22)
        Me.mnuRelatorioBanco.Tag = "mnuRelatorioBanco"
        Me.mnuRelatorioBanco.Text = "&Banco"
        '
        'mnuRelatorioAgencia
        '
        Me.mnuRelatorioAgencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRelatorioAgencia.Name = "mnuRelatorioAgencia"
        Me.mnuRelatorioAgencia.Size = New System.Drawing.Size(194, 22)
        Me.mnuRelatorioAgencia.Tag = "mnuRelatorioAgencia"
        Me.mnuRelatorioAgencia.Text = "&Agência"
        '
        'mnuRTraco1
        '
        Me.mnuRTraco1.Name = "mnuRTraco1"
        Me.mnuRTraco1.Size = New System.Drawing.Size(191, 6)
        '
        'mnuRProduto
        '
        Me.mnuRProduto.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRMaterial, Me.mnuRBens, Me.mnuRObras})
        Me.mnuRProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRProduto.Name = "mnuRProduto"
        Me.mnuRProduto.Size = New System.Drawing.Size(194, 22)
        Me.mnuRProduto.Tag = "mnuRProduto"
        Me.mnuRProduto.Text = "Pr&oduto"
        '
        'mnuRMaterial
        '
        Me.mnuRMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRMaterial.HelpContextID = CType(401100000,Long)
        Me.mnuRMaterial.Name = "mnuRMaterial"
        Me.mnuRMaterial.Size = New System.Drawing.Size(178, 22)
        Me.mnuRMaterial.Tag = "mnuRMaterial"
        Me.mnuRMaterial.Text = "&Materiais de Consumo"
        '
        'mnuRBens
        '
        Me.mnuRBens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRBens.HelpContextID = CType(401100200,Long)
        Me.mnuRBens.Name = "mnuRBens"
        Me.mnuRBens.Size = New System.Drawing.Size(178, 22)
        Me.mnuRBens.Tag = "mnuRBens"
        Me.mnuRBens.Text = "&Bens Patrimoniais"
        '
        'mnuRObras
        '
        Me.mnuRObras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRObras.HelpContextID = CType(401100300,Long)
        Me.mnuRObras.Name = "mnuRObras"
        Me.mnuRObras.Size = New System.Drawing.Size(178, 22)
        Me.mnuRObras.Tag = "mnuRObras"
        Me.mnuRObras.Text = "&Obras e Serviços"
        '
        'mnuRFornecedores
        '
        Me.mnuRFornecedores.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRCategoria, Me.mnuRFornecedor})
        Me.mnuRFornecedores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRFornecedores.Name = "mnuRFornecedores"
        Me.mnuRFornecedores.Size = New System.Drawing.Size(194, 22)
        Me.mnuRFornecedores.Tag = "mnuRFornecedores"
        Me.mnuRFornecedores.Text = "&Fornecedor"
        '
        'mnuRCategoria
        '
        Me.mnuRCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRCategoria.HelpContextID = CType(401080000,Long)
        Me.mnuRCategoria.Name = "mnuRCategoria"
        Me.mnuRCategoria.Size = New System.Drawing.Size(128, 22)
        Me.mnuRCategoria.Tag = "mnuRCategoria"
        Me.mnuRCategoria.Text = "&Categoria"
        '
        'mnuRFornecedor
        '
        Me.mnuRFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRFornecedor.HelpContextID = CType(401110000,Long)
        Me.mnuRFornecedor.Name = "mnuRFornecedor"
        Me.mnuRFornecedor.Size = New System.Drawing.Size(128, 22)
        Me.mnuRFornecedor.Tag = "mnuRFornecedor"
        Me.mnuRFornecedor.Text = "&Fornecedor"
        '
        'mnuRSaldos
        '
        Me.mnuRSaldos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRSMaterial, Me.mnuRSAlmoxarifado, Me.mnuRSVirtual, Me.mnuRSaldoLocalFisico, Me.mnuREstoqueMaximo})
        Me.mnuRSaldos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRSaldos.Name = "mnuRSaldos"
        Me.mnuRSaldos.Size = New System.Drawing.Size(277, 22)
        Me.mnuRSaldos.Tag = "mnuRSaldos"
        Me.mnuRSaldos.Text = "&Saldos"
        '
        'mnuRSMaterial
        '
        Me.mnuRSMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRSMaterial.HelpContextID = CType(402010000,Long)
        Me.mnuRSMaterial.Name = "mnuRSMaterial"
        Me.mnuRSMaterial.Size = New System.Drawing.Size(221, 22)
        Me.mnuRSMaterial.Tag = "mnuRSMaterial"
        Me.mnuRSMaterial.Text = "&Saldo de Materiais"
        '
        'mnuRSAlmoxarifado
        '
        Me.mnuRSAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRSAlmoxarifado.HelpContextID = CType(402020000,Long)
        Me.mnuRSAlmoxarifado.Name = "mnuRSAlmoxarifado"
        Me.mnuRSAlmoxarifado.Size = New System.Drawing.Size(221, 22)
        Me.mnuRSAlmoxarifado.Tag = "mnuRSAlmoxarifado"
        Me.mnuRSAlmoxarifado.Text = "Saldo por &Almoxarifado"
        '
        'mnuRSVirtual
        '
        Me.mnuRSVirtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRSVirtual.HelpContextID = CType(402030000,Long)
        Me.mnuRSVirtual.Name = "mnuRSVirtual"
        Me.mnuRSVirtual.Size = New System.Drawing.Size(221, 22)
        Me.mnuRSVirtual.Tag = "mnuRSVirtual"
        Me.mnuRSVirtual.Text = "Saldo &Virtual de Produtos"
        '
        'mnuRSaldoLocalFisico
        '
        Me.mnuRSaldoLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRSaldoLocalFisico.HelpContextID = CType(402050000,Long)
        Me.mnuRSaldoLocalFisico.Name = "mnuRSaldoLocalFisico"
        Me.mnuRSaldoLocalFisico.Size = New System.Drawing.Size(221, 22)
        Me.mnuRSaldoLocalFisico.Tag = "mnuRSaldoLocalFisico"
        Me.mnuRSaldoLocalFisico.Text = "Saldo por &Local Físico"
        '
        'mnuREstoqueMaximo
        '
        Me.mnuREstoqueMaximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuREstoqueMaximo.HelpContextID = CType(410010000,Long)
        Me.mnuREstoqueMaximo.Name = "mnuREstoqueMaximo"
        Me.mnuREstoqueMaximo.Size = New System.Drawing.Size(221, 22)
        Me.mnuREstoqueMaximo.Tag = "mnuREstoqueMaximo"
        Me.mnuREstoqueMaximo.Text = "&Pontos de Controle do Estoque"
        '
        'mnuRMateriais
        '
        Me.mnuRMateriais.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRMaterialF, Me.mnuRForMaterial, Me.mnuRMaterialVenc, Me.mnuRValLocal, Me.mnuRHistoricoPreco, Me.mnuRProdutoSMovimento, Me.mnuRMaterialEtiqueta})
        Me.mnuRMateriais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRMateriais.Name = "mnuRMateriais"
        Me.mnuRMateriais.Size = New System.Drawing.Size(277, 22)
        Me.mnuRMateriais.Tag = "mnuRMateriais"
        Me.mnuRMateriais.Text = "&Produtos"
        '
        'mnuRMaterialF
        '
        Me.mnuRMaterialF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRMaterialF.HelpContextID = CType(403010000,Long)
        Me.mnuRMaterialF.Name = "mnuRMaterialF"
        Me.mnuRMaterialF.Size = New System.Drawing.Size(254, 22)
        Me.mnuRMaterialF.Tag = "mnuRMaterialF"
        Me.mnuRMaterialF.Text = "&Produto por Fornecedor"
        '
        'mnuRForMaterial
        '
        Me.mnuRForMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRForMaterial.HelpContextID = CType(403020000,Long)
        Me.mnuRForMaterial.Name = "mnuRForMaterial"
        Me.mnuRForMaterial.Size = New System.Drawing.Size(254, 22)
        Me.mnuRForMaterial.Tag = "mnuRForMaterial"
        Me.mnuRForMaterial.Text = "&Fornecedor por Produto"
        '
        'mnuRMaterialVenc
        '
        Me.mnuRMaterialVenc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRMaterialVenc.HelpContextID = CType(403030000,Long)
        Me.mnuRMaterialVenc.Name = "mnuRMaterialVenc"
        Me.mnuRMaterialVenc.Size = New System.Drawing.Size(254, 22)
        Me.mnuRMaterialVenc.Tag = "mnuRMaterialVenc"
        Me.mnuRMaterialVenc.Text = "&Validade de Produtos"
        '
        'mnuRValLocal
        '
        Me.mnuRValLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRValLocal.HelpContextID = CType(414013000,Long)
        Me.mnuRValLocal.Name = "mnuRValLocal"
        Me.mnuRValLocal.Size = New System.Drawing.Size(254, 22)
        Me.mnuRValLocal.Tag = "mnuRValLocal"
        Me.mnuRValLocal.Text = "Validade de Produtos por &Local Físico"
        '
        'mnuRHistoricoPreco
        '
        Me.mnuRHistoricoPreco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRHistoricoPreco.HelpContextID = CType(403050000,Long)
        Me.mnuRHistoricoPreco.Name = "mnuRHistoricoPreco"
        Me.mnuRHistoricoPreco.Size = New System.Drawing.Size(254, 22)
        Me.mnuRHistoricoPreco.Tag = "mnuRHistoricoPreco"
        Me.mnuRHistoricoPreco.Text = "&Histórico de Preços"
        '
        'mnuRProdutoSMovimento
        '
        Me.mnuRProdutoSMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRProdutoSMovimento.HelpContextID = CType(403060000,Long)
        Me.mnuRProdutoSMovimento.Name = "mnuRProdutoSMovimento"
        Me.mnuRProdutoSMovimento.Size = New System.Drawing.Size(254, 22)
        Me.mnuRProdutoSMovimento.Tag = "mnuRProdutoSMovi"
        Me.mnuRProdutoSMovimento.Text = "Produto sem &Movimentação"
        '
        'mnuRMaterialEtiqueta
        '
        Me.mnuRMaterialEtiqueta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEtqNF, Me.mnuEtqCad})
        Me.mnuRMaterialEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRMaterialEtiqueta.Name = "mnuRMaterialEtiqueta"
        Me.mnuRMaterialEtiqueta.Size = New System.Drawing.Size(254, 22)
        Me.mnuRMaterialEtiqueta.Tag = "mnuRMaterialEtiqueta"
        Me.mnuRMaterialEtiqueta.Text = "&Etiquetas"
        '
        'mnuEtqNF
        '
        Me.mnuEtqNF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuEtqNF.HelpContextID = CType(403040000,Long)
        Me.mnuEtqNF.Name = "mnuEtqNF"
        Me.mnuEtqNF.Size = New System.Drawing.Size(127, 22)
        Me.mnuEtqNF.Tag = "mnuEtqNF"
        Me.mnuEtqNF.Text = "&Nota Fiscal"
        '
        'mnuEtqCad
        '
        Me.mnuEtqCad.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuEtqCad.HelpContextID = CType(403070000,Long)
        Me.mnuEtqCad.Name = "mnuEtqCad"
        Me.mnuEtqCad.Size = New System.Drawing.Size(127, 22)
        Me.mnuEtqCad.Tag = "mnuEtqCad"
        Me.mnuEtqCad.Text = "&Cadastro"
        '
        'mnuRMovimento
        '
        Me.mnuRMovimento.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRelRequisicao, Me.mnuRelRequisiAgrupada, Me.mnuHistoricoRequisicao, Me.mnuRPeriodo, Me.mnuRPedido, Me.mnuRPedidoMaterial, Me.mnuRNota, Me.mnuRBalancete, Me.mnuRBalanceteAnual, Me.mnuRBalancetePeriodo, Me.mnuRInventario, Me.mnuRInventarioAnual, Me.mnuSolicitacaoTransf, Me.mnuRBaixaInservivel})
        Me.mnuRMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRMovimento.Name = "mnuRMovimento"
        Me.mnuRMovimento.Size = New System.Drawing.Size(277, 22)
        Me.mnuRMovimento.Tag = "mnuRMovimento"
        Me.mnuRMovimento.Text = "&Movimento"
        '
        'mnuRelRequisicao
        '
        Me.mnuRelRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRelRequisicao.HelpContextID = CType(404030000,Long)
        Me.mnuRelRequisicao.Name = "mnuRelRequisicao"
        Me.mnuRelRequisicao.Size = New System.Drawing.Size(209, 22)
        Me.mnuRelRequisicao.Tag = "mnuRelRequisicao"
        Me.mnuRelRequisicao.Text = "&Requisição"
        '
        'mnuRelRequisiAgrupada
        '
        Me.mnuRelRequisiAgrupada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRelRequisiAgrupada.HelpContextID = CType(404080000,Long)
        Me.mnuRelRequisiAgrupada.Name = "mnuRelRequisiAgrupada"
        Me.mnuRelRequisiAgrupada.Size = New System.Drawing.Size(209, 22)
        Me.mnuRelRequisiAgrupada.Tag = "mnuRelRequisiAgr"
        Me.mnuRelRequisiAgrupada.Text = "R&equisição por Produto"
        '
        'mnuHistoricoRequisicao
        '
        Me.mnuHistoricoRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuHistoricoRequisicao.HelpContextID = CType(404011000,Long)
        Me.mnuHistoricoRequisicao.Name = "mnuHistoricoRequisicao"
        Me.mnuHistoricoRequisicao.Size = New System.Drawing.Size(209, 22)
        Me.mnuHistoricoRequisicao.Tag = "mnuHistRequisicao"
        Me.mnuHistoricoRequisicao.Text = "&Histórico de Requisição"
        '
        'mnuRPeriodo
        '
        Me.mnuRPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRPeriodo.HelpContextID = CType(404070000,Long)
        Me.mnuRPeriodo.Name = "mnuRPeriodo"
        Me.mnuRPeriodo.Size = New System.Drawing.Size(209, 22)
        Me.mnuRPeriodo.Tag = "mnuRPeriodo"
        Me.mnuRPeriodo.Text = "&Movimento por Período"
        '
        'mnuRPedido
        '
        Me.mnuRPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRPedido.HelpContextID = CType(404010000,Long)
        Me.mnuRPedido.Name = "mnuRPedido"
        Me.mnuRPedido.Size = New System.Drawing.Size(209, 22)
        Me.mnuRPedido.Tag = "mnuRPedido"
        Me.mnuRPedido.Text = "&Pedido"
        '
        'mnuRPedidoMaterial
        '
        Me.mnuRPedidoMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRPedidoMaterial.HelpContextID = CType(404020000,Long)
        Me.mnuRPedidoMaterial.Name = "mnuRPedidoMaterial"
        Me.mnuRPedidoMaterial.Size = New System.Drawing.Size(209, 22)
        Me.mnuRPedidoMaterial.Tag = "mnuRPedidoMaterial"
        Me.mnuRPedidoMaterial.Text = "Pedido por Prod&uto"
        '
        'mnuRNota
        '
        Me.mnuRNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRNota.HelpContextID = CType(404040000,Long)
        Me.mnuRNota.Name = "mnuRNota"
        Me.mnuRNota.Size = New System.Drawing.Size(209, 22)
        Me.mnuRNota.Tag = "mnuRNota"
        Me.mnuRNota.Text = "&Nota de Compra"
        '
        'mnuRBalancete
        '
        Me.mnuRBalancete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRBalancete.HelpContextID = CType(404050000,Long)
        Me.mnuRBalancete.Name = "mnuRBalancete"
        Me.mnuRBalancete.Size = New System.Drawing.Size(209, 22)
        Me.mnuRBalancete.Tag = "mnuRBalancete"
        Me.mnuRBalancete.Text = "&Balancete Mensal"
        '
        'mnuRBalanceteAnual
        '
        Me.mnuRBalanceteAnual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRBalanceteAnual.HelpContextID = CType(404090000,Long)
        Me.mnuRBalanceteAnual.Name = "mnuRBalanceteAnual"
        Me.mnuRBalanceteAnual.Size = New System.Drawing.Size(209, 22)
        Me.mnuRBalanceteAnual.Tag = "mnuRBalanceteAnual"
        Me.mnuRBalanceteAnual.Text = "Balancete &Anual"
        '
        'mnuRBalancetePeriodo
        '
        Me.mnuRBalancetePeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRBalancetePeriodo.HelpContextID = CType(404100000,Long)
        Me.mnuRBalancetePeriodo.Name = "mnuRBalancetePeriodo"
        Me.mnuRBalancetePeriodo.Size = New System.Drawing.Size(209, 22)
        Me.mnuRBalancetePeriodo.Tag = "mnuRBalancetePeriodo"
        Me.mnuRBalancetePeriodo.Text = "Balan&cete por Período"
        '
        'mnuRInventario
        '
        Me.mnuRInventario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRInventario.HelpContextID = CType(404060000,Long)
        Me.mnuRInventario.Name = "mnuRInventario"
        Me.mnuRInventario.Size = New System.Drawing.Size(209, 22)
        Me.mnuRInventario.Tag = "mnuRInventario"
        Me.mnuRInventario.Text = "&Inventário Mensal"
        '
        'mnuRInventarioAnual
        '
        Me.mnuRInventarioAnual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRInventarioAnual.Name = "mnuRInventarioAnual"
        Me.mnuRInventarioAnual.Size = New System.Drawing.Size(209, 22)
        Me.mnuRInventarioAnual.Tag = "mnuRInventarioAnual"
        Me.mnuRInventarioAnual.Text = "In&ventário Anual"
        Me.mnuRInventarioAnual.Visible = false
        '
        'mnuSolicitacaoTransf
        '
        Me.mnuSolicitacaoTransf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuSolicitacaoTransf.HelpContextID = CType(412020000,Long)
        Me.mnuSolicitacaoTransf.Name = "mnuSolicitacaoTransf"
        Me.mnuSolicitacaoTransf.Size = New System.Drawing.Size(209, 22)
        Me.mnuSolicitacaoTransf.Tag = "mnuSolicitacaoTransf"
        Me.mnuSolicitacaoTransf.Text = "So&licitação de Transferência"
        '
        'mnuRBaixaInservivel
        '
        Me.mnuRBaixaInservivel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRBaixaInservivel.Name = "mnuRBaixaInservivel"
        Me.mnuRBaixaInservivel.Size = New System.Drawing.Size(209, 22)
        Me.mnuRBaixaInservivel.Text = "Bai&xa de Inservível"
        '
        'mnuConsumo
        '
        Me.mnuConsumo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRConsumo, Me.mnuConsumoPrR, Me.mnuRelConsumoLote, Me.mnuRelConsumoCentroC, Me.mnuRConsumoMensal, Me.mnuRConsumoMensalAlmox, Me.mnuRSaldoMedio, Me.mnuRDemandaReprimida, Me.mnuCurvaABC})
        Me.mnuConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsumo.Name = "mnuConsumo"
        Me.mnuConsumo.Size = New System.Drawing.Size(277, 22)
        Me.mnuConsumo.Tag = "mnuConsumo"
        Me.mnuConsumo.Text = "&Consumo"
        '
        'mnuRConsumo
        '
        Me.mnuRConsumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRConsumo.HelpContextID = CType(405000000,Long)
        Me.mnuRConsumo.Name = "mnuRConsumo"
        Me.mnuRConsumo.Size = New System.Drawing.Size(236, 22)
        Me.mnuRConsumo.Tag = "mnuRConsumo"
        Me.mnuRConsumo.Text = "&Consumo por Requisitante"
        '
        'mnuConsumoPrR
        '
        Me.mnuConsumoPrR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuConsumoPrR.HelpContextID = CType(406000000,Long)
        Me.mnuConsumoPrR.Name = "mnuConsumoPrR"
        Me.mnuConsumoPrR.Size = New System.Drawing.Size(236, 22)
        Me.mnuConsumoPrR.Tag = "mnuConsumoPrR"
        Me.mnuConsumoPrR.Text = "Consumo por &Projeto"
        '
        'mnuRelConsumoLote
        '
        Me.mnuRelConsumoLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRelConsumoLote.Name = "mnuRelConsumoLote"
        Me.mnuRelConsumoLote.Size = New System.Drawing.Size(236, 22)
        Me.mnuRelConsumoLote.Tag = "mnuRelConsumoLote"
        Me.mnuRelConsumoLote.Text = "Consumo por &Lote"
        '
        'mnuRelConsumoCentroC
        '
        Me.mnuRelConsumoCentroC.HelpContextID = CType(994000005,Long)
        Me.mnuRelConsumoCentroC.Name = "mnuRelConsumoCentroC"
        Me.mnuRelConsumoCentroC.Size = New System.Drawing.Size(236, 22)
        Me.mnuRelConsumoCentroC.Tag = "mnuRelConsumoCentroC"
        Me.mnuRelConsumoCentroC.Text = "Consumo por C&entro de Custo"
        '
        'mnuRConsumoMensal
        '
        Me.mnuRConsumoMensal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRConsumoMensal.HelpContextID = CType(405030000,Long)
        Me.mnuRConsumoMensal.Name = "mnuRConsumoMensal"
        Me.mnuRConsumoMensal.Size = New System.Drawing.Size(236, 22)
        Me.mnuRConsumoMensal.Tag = "mnuRConsumoMensal"
        Me.mnuRConsumoMensal.Text = "Consumo &Mensal por Requisitante"
        '
        'mnuRConsumoMensalAlmox
        '
        Me.mnuRConsumoMensalAlmox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRConsumoMensalAlmox.HelpContextID = CType(405040000,Long)
        Me.mnuRConsumoMensalAlmox.Name = "mnuRConsumoMensalAlmox"
        Me.mnuRConsumoMensalAlmox.Size = New System.Drawing.Size(236, 22)
        Me.mnuRConsumoMensalAlmox.Tag = "mnuRConsumoMenAl"
        Me.mnuRConsumoMensalAlmox.Text = "Consumo Mensal por &Almoxarifado"
        '
        'mnuRSaldoMedio
        '
        Me.mnuRSaldoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRSaldoMedio.HelpContextID = CType(405050000,Long)
        Me.mnuRSaldoMedio.Name = "mnuRSaldoMedio"
        Me.mnuRSaldoMedio.Size = New System.Drawing.Size(236, 22)
        Me.mnuRSaldoMedio.Tag = "mnuRSaldoMedio"
        Me.mnuRSaldoMedio.Text = "C&onsumo Médio"
        '
        'mnuRDemandaReprimida
        '
        Me.mnuRDemandaReprimida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRDemandaReprimida.HelpContextID = CType(405060000,Long)
        Me.mnuRDemandaReprimida.Name = "mnuRDemandaReprimida"
        Me.mnuRDemandaReprimida.Size = New System.Drawing.Size(236, 22)
        Me.mnuRDemandaReprimida.Tag = "mnuRDemandaReprimida"
        Me.mnuRDemandaReprimida.Text = "&Demanda Reprimida"
        '
        'mnuCurvaABC
        '
        Me.mnuCurvaABC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCurvaABC.HelpContextID = CType(405070000,Long)
        Me.mnuCurvaABC.Name = "mnuCurvaABC"
        Me.mnuCurvaABC.Size = New System.Drawing.Size(236, 22)
        Me.mnuCurvaABC.Tag = "mnuCurvaABC"
        Me.mnuCurvaABC.Text = "C&urva ABC"
        '
        'mnuRSugestao
        '
        Me.mnuRSugestao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRSugestao.HelpContextID = CType(407000000,Long)
        Me.mnuRSugestao.Name = "mnuRSugestao"
        Me.mnuRSugestao.Size = New System.Drawing.Size(277, 22)
        Me.mnuRSugestao.Tag = "mnuRSugestao"
        Me.mnuRSugestao.Text = "Sugestão de C&ompra"
        '
        'mnuRFolha
        '
        Me.mnuRFolha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRFolha.HelpContextID = CType(408000000,Long)
        Me.mnuRFolha.Name = "mnuRFolha"
        Me.mnuRFolha.Size = New System.Drawing.Size(277, 22)
        Me.mnuRFolha.Tag = "mnuRFolha"
        Me.mnuRFolha.Text = "&Folha de Contagem"
        '
        'mnuLivroRazao
        '
        Me.mnuLivroRazao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuLivroRazao.HelpContextID = CType(410000000,Long)
        Me.mnuLivroRazao.Name = "mnuLivroRazao"
        Me.mnuLivroRazao.Size = New System.Drawing.Size(277, 22)
        Me.mnuLivroRazao.Tag = "mnuLivroRazao"
        Me.mnuLivroRazao.Text = "&Livro Razão de Medicamentos Controlados"
        '
        'mnuFormularioR
        '
        Me.mnuFormularioR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRequisicaoR, Me.mnuReciboR, Me.mnuEntregaR, Me.mnuDevolucaoR, Me.mnuTransferenciaR, Me.mnuAcertoR, Me.mnuPedidoR, Me.mnuReeNotaRecebimento})
        Me.mnuFormularioR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuFormularioR.Name = "mnuFormularioR"
        Me.mnuFormularioR.Size = New System.Drawing.Size(277, 22)
        Me.mnuFormularioR.Tag = "mnuFormularioR"
        Me.mnuFormularioR.Text = "&Reimpressão de Documentos"
        '
        'mnuRequisicaoR
        '
        Me.mnuRequisicaoR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuRequisicaoR.HelpContextID = CType(409010000,Long)
        Me.mnuRequisicaoR.Name = "mnuRequisicaoR"
        Me.mnuRequisicaoR.Size = New System.Drawing.Size(217, 22)
        Me.mnuRequisicaoR.Tag = "mnuRequisicaoR"
        Me.mnuRequisicaoR.Text = "&Requisição"
        '
        'mnuReciboR
        '
        Me.mnuReciboR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuReciboR.HelpContextID = CType(409020000,Long)
        Me.mnuReciboR.Name = "mnuReciboR"
        Me.mnuReciboR.Size = New System.Drawing.Size(217, 22)
        Me.mnuReciboR.Tag = "mnuReciboR"
        Me.mnuReciboR.Text = "Recibo de &Entrega"
        '
        'mnuEntregaR
        '
        Me.mnuEntregaR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuEntregaR.HelpContextID = CType(409030000,Long)
        Me.mnuEntregaR.Name = "mnuEntregaR"
        Me.mnuEntregaR.Size = New System.Drawing.Size(217, 22)
        Me.mnuEntregaR.Tag = "mnuEntregaR"
        Me.mnuEntregaR.Text = "&Devolução de Entrega"
        '
        'mnuDevolucaoR
        '
        Me.mnuDevolucaoR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuDevolucaoR.HelpContextID = CType(409040000,Long)
        Me.mnuDevolucaoR.Name = "mnuDevolucaoR"
        Me.mnuDevolucaoR.Size = New System.Drawing.Size(217, 22)
        Me.mnuDevolucaoR.Tag = "mnuDevolucaoR"
        Me.mnuDevolucaoR.Text = "Devolução da &Nota"
        '
        'mnuTransferenciaR
        '
        Me.mnuTransferenciaR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuTransferenciaR.HelpContextID = CType(409050000,Long)
        Me.mnuTransferenciaR.Name = "mnuTransferenciaR"
        Me.mnuTransferenciaR.Size = New System.Drawing.Size(217, 22)
        Me.mnuTransferenciaR.Tag = "mnuTransferenciaR"
        Me.mnuTransferenciaR.Text = "&Transferência de Almoxarifado"
        '
        'mnuAcertoR
        '
        Me.mnuAcertoR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuAcertoR.HelpContextID = CType(409060000,Long)
        Me.mnuAcertoR.Name = "mnuAcertoR"
        Me.mnuAcertoR.Size = New System.Drawing.Size(217, 22)
        Me.mnuAcertoR.Tag = "mnuAcertoR"
        Me.mnuAcertoR.Text = "&Acerto do Inventário"
        '
        'mnuPedidoR
        '
        Me.mnuPedidoR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuPedidoR.HelpContextID = CType(409070000,Long)
        Me.mnuPedidoR.Name = "mnuPedidoR"
        Me.mnuPedidoR.Size = New System.Drawing.Size(217, 22)
        Me.mnuPedidoR.Tag = "mnuPedidoR"
        Me.mnuPedidoR.Text = "&Pedido de Compra"
        '
        'mnuReeNotaRecebimento
        '
        Me.mnuReeNotaRecebimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuReeNotaRecebimento.HelpContextID = CType(409080000,Long)
        Me.mnuReeNotaRecebimento.Name = "mnuReeNotaRecebimento"
        Me.mnuReeNotaRecebimento.Size = New System.Drawing.Size(217, 22)
        Me.mnuReeNotaRecebimento.Tag = "mnuReeNotaRe"
        Me.mnuReeNotaRecebimento.Text = "N&ota de Recebimento"
        '
        'mnuTracoGera
        '
        Me.mnuTracoGera.Name = "mnuTracoGera"
        Me.mnuTracoGera.Size = New System.Drawing.Size(274, 6)
        '
        'mnuPrestacaoDeContas
        '
        Me.mnuPrestacaoDeContas.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFichaMovimentacaoTCMCE, Me.mnuTCERJ_revogada, Me.mnuTCERJ_2017, Me.mnuAnexosTCERJ_2017, Me.mnuTCEES_Configura, Me.mnuTCEES_Geracao, Me.mnuTCERO})
        Me.mnuPrestacaoDeContas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuPrestacaoDeContas.Name = "mnuPrestacaoDeContas"
        Me.mnuPrestacaoDeContas.Size = New System.Drawing.Size(277, 22)
        Me.mnuPrestacaoDeContas.Tag = "PrestacaoDeContas"
        Me.mnuPrestacaoDeContas.Text = "Pr&estação de Contas"
        '
        'mnuFichaMovimentacaoTCMCE
        '
        Me.mnuFichaMovimentacaoTCMCE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuFichaMovimentacaoTCMCE.HelpContextID = CType(200001000,Long)
        Me.mnuFichaMovimentacaoTCMCE.Name = "mnuFichaMovimentacaoTCMCE"
        Me.mnuFichaMovimentacaoTCMCE.Size = New System.Drawing.Size(322, 22)
        Me.mnuFichaMovimentacaoTCMCE.Tag = "FichaMovimentacaoTCM"
        Me.mnuFichaMovimentacaoTCMCE.Text = "&Ficha de Movimentação TCM/CE"
        '
        'mnuTCERJ_revogada
        '
        Me.mnuTCERJ_revogada.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnu20TCERJ, Me.mnu21TCERJ, Me.mnu22_26TCERJ})
        Me.mnuTCERJ_revogada.Name = "mnuTCERJ_revogada"
        Me.mnuTCERJ_revogada.Size = New System.Drawing.Size(322, 22)
        Me.mnuTCERJ_revogada.Text = "TCE/RJ - Deliberação 200 de 1996 (Revogada)"
        '
        'mnu20TCERJ
        '
        Me.mnu20TCERJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnu20TCERJ.HelpContextID = CType(411010000,Long)
        Me.mnu20TCERJ.Name = "mnu20TCERJ"
        Me.mnu20TCERJ.Size = New System.Drawing.Size(153, 22)
        Me.mnu20TCERJ.Tag = "mnu20TCERJ"
        Me.mnu20TCERJ.Text = "Mo&delo 20"
        '
        'mnu21TCERJ
        '
        Me.mnu21TCERJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnu21TCERJ.HelpContextID = CType(412010000,Long)
        Me.mnu21TCERJ.Name = "mnu21TCERJ"
        Me.mnu21TCERJ.Size = New System.Drawing.Size(153, 22)
        Me.mnu21TCERJ.Tag = "mnu21TCERJ"
        Me.mnu21TCERJ.Text = "M&odelo 21"
        '
        'mnu22_26TCERJ
        '
        Me.mnu22_26TCERJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnu22_26TCERJ.Name = "mnu22_26TCERJ"
        Me.mnu22_26TCERJ.Size = New System.Drawing.Size(153, 22)
        Me.mnu22_26TCERJ.Tag = "mnu22_26TCERJ"
        Me.mnu22_26TCERJ.Text = "Mod&elos 22 à 26"
        '
        'mnuTCERJ_2017
        '
        Me.mnuTCERJ_2017.Name = "mnuTCERJ_2017"
        Me.mnuTCERJ_2017.Size = New System.Drawing.Size(322, 22)
        Me.mnuTCERJ_2017.Tag = "mnuTCERJ_2017"
        Me.mnuTCERJ_2017.Text = "TCE/RJ - Deliberação 277 de 24 de agosto de 2017"
        '
        'mnuAnexosTCERJ_2017
        '
        Me.mnuAnexosTCERJ_2017.Name = "mnuAnexosTCERJ_2017"
        Me.mnuAnexosTCERJ_2017.Size = New System.Drawing.Size(322, 22)
        Me.mnuAnexosTCERJ_2017.Tag = "mnuAnexosTCERJ_2017"
        Me.mnuAnexosTCERJ_2017.Text = "TCE/RJ - Armazenar Relatórios Enviados ao TCE"
        '
        'mnuTCEES_Configura
        '
        Me.mnuTCEES_Configura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuTCEES_Configura.Name = "mnuTCEES_Configura"
        Me.mnuTCEES_Configura.Size = New System.Drawing.Size(322, 22)
        Me.mnuTCEES_Configura.Tag = "mnuTCEES_Configura"
        Me.mnuTCEES_Configura.Text = "Configuração da Prestação de Conta do TCE-ES"
        '
        'mnuTCEES_Geracao
        '
        Me.mnuTCEES_Geracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuTCEES_Geracao.Name = "mnuTCEES_Geracao"
        Me.mnuTCEES_Geracao.Size = New System.Drawing.Size(322, 22)
        Me.mnuTCEES_Geracao.Tag = "mnuTCEES_Geracao"
        Me.mnuTCEES_Geracao.Text = "Geração de Arquivos TCE/ES"
        '
        'mnuTCERO
        '
        Me.mnuTCERO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuTCERO.Name = "mnuTCERO"
        Me.mnuTCERO.Size = New System.Drawing.Size(322, 22)
        Me.mnuTCERO.Tag = "mnuTCERO"
        Me.mnuTCERO.Text = "&Anexo TC-13 TCE-RO"
        '
        'MenuGeraSup20
        '
        Me.MenuGeraSup20.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDefinicaoRelatorios, Me.mnuEquivalenciaFontes, Me.mnuVisualizacaoRelatorios, Me.mnuHifenSuporte02, Me.mnuCalculadora, Me.mnuTracoCalc})
        Me.MenuGeraSup20.Name = "MenuGeraSup20"
        Me.MenuGeraSup20.Size = New System.Drawing.Size(56, 20)
        Me.MenuGeraSup20.Tag = "MenuGeraSup20"
        Me.MenuGeraSup20.Text = "&Suporte"
        '
        'mnuDefinicaoRelatorios
        '
        Me.mnuDefinicaoRelatorios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuDefinicaoRelatorios.HelpContextID = CType(990070000,Long)
        Me.mnuDefinicaoRelatorios.Name = "mnuDefinicaoRelatorios"
        Me.mnuDefinicaoRelatorios.Size = New System.Drawing.Size(198, 22)
        Me.mnuDefinicaoRelatorios.Tag = "Menu20-15-2"
        Me.mnuDefinicaoRelatorios.Text = "&Definição de Relatórios"
        '
        'mnuEquivalenciaFontes
        '
        Me.mnuEquivalenciaFontes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuEquivalenciaFontes.HelpContextID = CType(990080000,Long)
        Me.mnuEquivalenciaFontes.Name = "mnuEquivalenciaFontes"
        Me.mnuEquivalenciaFontes.Size = New System.Drawing.Size(198, 22)
        Me.mnuEquivalenciaFontes.Tag = "Menu20-13-2"
        Me.mnuEquivalenciaFontes.Text = "&Equivalência de Fontes"
        '
        'mnuVisualizacaoRelatorios
        '
        Me.mnuVisualizacaoRelatorios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuVisualizacaoRelatorios.HelpContextID = CType(990060000,Long)
        Me.mnuVisualizacaoRelatorios.Name = "mnuVisualizacaoRelatorios"
        Me.mnuVisualizacaoRelatorios.Size = New System.Drawing.Size(198, 22)
        Me.mnuVisualizacaoRelatorios.Tag = "Menu20-10-2"
        Me.mnuVisualizacaoRelatorios.Text = "&Visualização de Relatórios"
        '
        'mnuHifenSuporte02
        '
        Me.mnuHifenSuporte02.Name = "mnuHifenSuporte02"
        Me.mnuHifenSuporte02.Size = New System.Drawing.Size(195, 6)
        '
        'mnuCalculadora
        '
        Me.mnuCalculadora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuCalculadora.HelpContextID = CType(123456789,Long)
        Me.mnuCalculadora.Name = "mnuCalculadora"
        Me.mnuCalculadora.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.mnuCalculadora.Size = New System.Drawing.Size(198, 22)
        Me.mnuCalculadora.Tag = "mnuCalculado"
        Me.mnuCalculadora.Text = "&Calculadora"
        '
        'mnuTracoCalc
        '
        Me.mnuTracoCalc.Name = "mnuTracoCalc"
        Me.mnuTracoCalc.Size = New System.Drawing.Size(195, 6)
        '
        'mnuAjuda
        '
        Me.mnuAjuda.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAjudaSistema, Me.mnuHifenAjuda01, Me.mnuSobre})
        Me.mnuAjuda.Name = "mnuAjuda"
        Me.mnuAjuda.Size = New System.Drawing.Size(46, 20)
        Me.mnuAjuda.Tag = "Menu25-10-2"
        Me.mnuAjuda.Text = "A&juda"
        '
        'mnuAjudaSistema
        '
        Me.mnuAjudaSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuAjudaSistema.Name = "mnuAjudaSistema"
        Me.mnuAjudaSistema.Size = New System.Drawing.Size(135, 22)
        Me.mnuAjudaSistema.Tag = "Menu25-10"
        Me.mnuAjudaSistema.Text = "&Ajuda do CM"
        '
        'mnuHifenAjuda01
        '
        Me.mnuHifenAjuda01.Name = "mnuHifenAjuda01"
        Me.mnuHifenAjuda01.Size = New System.Drawing.Size(132, 6)
        '
        'mnuSobre
        '
        Me.mnuSobre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mnuSobre.HelpContextID = CType(991040000,Long)
        Me.mnuSobre.Name = "mnuSobre"
        Me.mnuSobre.Size = New System.Drawing.Size(135, 22)
        Me.mnuSobre.Tag = "Menu20-20-2"
        Me.mnuSobre.Text = "&Sobre"
        '
        'mdiPrincipal
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(543, 344)
        Me.Controls.Add(Me.stbMDI)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.LinkMode = CType(1,Short)
        Me.LinkTopic = "MDIForm1"
        Me.Location = New System.Drawing.Point(136, 250)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "mdiPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "mdiInformacoes"
        Me.Text = "CM - Informações"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        Me.Controls.SetChildIndex(Me.stbMDI, 0)
        CType(Me.imlIcone16,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.stbMDI,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
        Me.MenuStrip1.ResumeLayout(false)
        Me.MenuStrip1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
