Partial Class frmVisualizadorNFe
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrVisualizadorNFe)

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim layoutItens As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim colDescricao As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim colQuantidade As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim colUnidadeMedida As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim colValorUnitario As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim colValorTotalItem As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim layoutOcorrencias As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim colOcorrencia As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim layoutCriticas As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim colCritica As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim btnVoltar As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVisualizadorNFe))
        Me.tabDadosNota = New SUControls.SUSSTab()
        Me.tabDadosNota_TabPage0 = New System.Windows.Forms.TabPage()
        Me.frmCalculoImpostoNFSe = New SUControls.SUFrame()
        Me.Label14_031 = New SUControls.SULabel()
        Me.lblImpostoNFSeValorCSLL = New SUControls.SULabel()
        Me.Label14_030 = New SUControls.SULabel()
        Me.lblImpostoNFSeValorIR = New SUControls.SULabel()
        Me.Label14_029 = New SUControls.SULabel()
        Me.lblImpostoNFSeINSS = New SUControls.SULabel()
        Me.Label14_028 = New SUControls.SULabel()
        Me.lblImpostoNFSeCONFINS = New SUControls.SULabel()
        Me.Label14_027 = New SUControls.SULabel()
        Me.lblImpostoNFSePIS = New SUControls.SULabel()
        Me.Label14_026 = New SUControls.SULabel()
        Me.lblImpostoNFSeValorDeducoes = New SUControls.SULabel()
        Me.Label14_025 = New SUControls.SULabel()
        Me.lblImpostoNFSeValorDescontoCondicionado = New SUControls.SULabel()
        Me.lblImpostoNFSeValorDescontoIncondicionado = New SUControls.SULabel()
        Me.Label14_024 = New SUControls.SULabel()
        Me.lblImpostoNFSeValorISSRetido = New SUControls.SULabel()
        Me.Label14_023 = New SUControls.SULabel()
        Me.lblImpostoNFSeISSRetido = New SUControls.SULabel()
        Me.Label14_022 = New SUControls.SULabel()
        Me.lblImpostoNFSeValorCredito = New SUControls.SULabel()
        Me.Label14_021 = New SUControls.SULabel()
        Me.lblImpostoNFSeOutrasRetencoes = New SUControls.SULabel()
        Me.Label14_020 = New SUControls.SULabel()
        Me.lblImpostoNFSeValorLiquido = New SUControls.SULabel()
        Me.Label14_019 = New SUControls.SULabel()
        Me.lblImpostoNFSeValorISS = New SUControls.SULabel()
        Me.Label14_018 = New SUControls.SULabel()
        Me.lblImpostoNFSeAliquotaServico = New SUControls.SULabel()
        Me.Label14_017 = New SUControls.SULabel()
        Me.lblImpostoNFSeBaseCalc = New SUControls.SULabel()
        Me.Label14_016 = New SUControls.SULabel()
        Me.frmCalculoImpostoNFe = New SUControls.SUFrame()
        Me.Label14_015 = New SUControls.SULabel()
        Me.lblImpostoNFeValorTotalNota = New SUControls.SULabel()
        Me.Label14_014 = New SUControls.SULabel()
        Me.lblImpostoNFeValorCONFIS = New SUControls.SULabel()
        Me.Label14_013 = New SUControls.SULabel()
        Me.lblImpostoNFeValorIPI = New SUControls.SULabel()
        Me.Label14_012 = New SUControls.SULabel()
        Me.lblImpostoNFeOutrasDespesas = New SUControls.SULabel()
        Me.Label14_011 = New SUControls.SULabel()
        Me.lblImpostoNFeValorDesconto = New SUControls.SULabel()
        Me.Label14_010 = New SUControls.SULabel()
        Me.lblImpostoNFeValorSeguro = New SUControls.SULabel()
        Me.Label14_009 = New SUControls.SULabel()
        Me.Label14_005 = New SUControls.SULabel()
        Me.lblImpostoNFeValorFrete = New SUControls.SULabel()
        Me.Label14_008 = New SUControls.SULabel()
        Me.lblImpostoNFeValorTotalProdutos0 = New SUControls.SULabel()
        Me.Label14_007 = New SUControls.SULabel()
        Me.lblImpostoNFeValorPIS = New SUControls.SULabel()
        Me.Label14_006 = New SUControls.SULabel()
        Me.lblImpostoNFeValorImportacao = New SUControls.SULabel()
        Me.lblImpostoNFeValorICMSSubst = New SUControls.SULabel()
        Me.Label14_004 = New SUControls.SULabel()
        Me.lblImpostoNFeBaseCalcICMSST = New SUControls.SULabel()
        Me.Label14_003 = New SUControls.SULabel()
        Me.lblImpostoNFeValorICMS = New SUControls.SULabel()
        Me.Label14_002 = New SUControls.SULabel()
        Me.lblImpostoNFeBaseCalcICMS = New SUControls.SULabel()
        Me.Frame1 = New SUControls.SUFrame()
        Me.Label15 = New SUControls.SULabel()
        Me.lblProtocoloAutorizacao = New SUControls.SULabel()
        Me.lblCaptionSerie = New SUControls.SULabel()
        Me.lblSerie = New SUControls.SULabel()
        Me.lblCaptionNrNotaFiscal = New SUControls.SULabel()
        Me.lblNrNotaFiscal = New SUControls.SULabel()
        Me.lblNrDocumentoDestinatario = New SUControls.SULabel()
        Me.Label12 = New SUControls.SULabel()
        Me.lblDestinatario = New SUControls.SULabel()
        Me.Label2 = New SUControls.SULabel()
        Me.lblTpNFe = New SUControls.SULabel()
        Me.lblCaptionTpNFe = New SUControls.SULabel()
        Me.fraDadosEmitentePrestador = New SUControls.SUFrame()
        Me.Label14_001 = New SUControls.SULabel()
        Me.lblEmitenteUF = New SUControls.SULabel()
        Me.Label14_000 = New SUControls.SULabel()
        Me.Label28 = New SUControls.SULabel()
        Me.Label18 = New SUControls.SULabel()
        Me.lblEmitenteMunicipio = New SUControls.SULabel()
        Me.lblEmitenteEndereco = New SUControls.SULabel()
        Me.lblEmitenteNumero = New SUControls.SULabel()
        Me.lblEmitentelInscricaoEstadual = New SUControls.SULabel()
        Me.Label29 = New SUControls.SULabel()
        Me.lblEmitenteInscricaoMunicipal = New SUControls.SULabel()
        Me.Label31 = New SUControls.SULabel()
        Me.lblCaptionEmitentePrestador = New SUControls.SULabel()
        Me.lblEmitente = New SUControls.SULabel()
        Me.Label10 = New SUControls.SULabel()
        Me.lblEmitenteNrDocumento = New SUControls.SULabel()
        Me.tabDadosNota_TabPage1 = New System.Windows.Forms.TabPage()
        Me.frmItensNFe = New SUControls.SUFrame()
        Me.trgItens = New SUControls.SUGrid()
        Me.Label27 = New SUControls.SULabel()
        Me.lblImpostoNFeValorTotalProdutos1 = New SUControls.SULabel()
        Me.frmItensNFSe = New SUControls.SUFrame()
        Me.txtDescricaoServicos = New SUControls.SUTextBox()
        Me.lblNFSeValorTotalServicos = New SUControls.SULabel()
        Me.Label4 = New SUControls.SULabel()
        Me.tabDadosNota_TabPage2 = New System.Windows.Forms.TabPage()
        Me.Frame2 = New SUControls.SUFrame()
        Me.lblMotivoDescarte = New SUControls.SULabel()
        Me.Label5 = New SUControls.SULabel()
        Me.lblDtDescarte = New SUControls.SULabel()
        Me.lblDataHoraDescarte = New SUControls.SULabel()
        Me.lblUsuarioDescarte = New SUControls.SULabel()
        Me.Label1 = New SUControls.SULabel()
        Me.Label36 = New SUControls.SULabel()
        Me.lblUsuarioProcessamento = New SUControls.SULabel()
        Me.lblUsuarioImportacao = New SUControls.SULabel()
        Me.Label32 = New SUControls.SULabel()
        Me.Label25 = New SUControls.SULabel()
        Me.lblDtProcessamento = New SUControls.SULabel()
        Me.Label23 = New SUControls.SULabel()
        Me.lblDtImportacao = New SUControls.SULabel()
        Me.Label21 = New SUControls.SULabel()
        Me.lblDtArquivo = New SUControls.SULabel()
        Me.Label19 = New SUControls.SULabel()
        Me.lblSituacaoArquivo = New SUControls.SULabel()
        Me.Label17 = New SUControls.SULabel()
        Me.lblNomeArquivo = New SUControls.SULabel()
        Me.Frame4 = New SUControls.SUFrame()
        Me.trgOcorrencias = New SUControls.SUGrid()
        Me.trgCriticas = New SUControls.SUGrid()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.lblDtEmissao = New SUControls.SULabel()
        Me.Label3 = New SUControls.SULabel()
        Me.lblNrNFe = New SUControls.SULabel()
        Me.lblNumeroNFe = New SUControls.SULabel()
        CType(Me.tabDadosNota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDadosNota.SuspendLayout()
        Me.tabDadosNota_TabPage0.SuspendLayout()
        Me.frmCalculoImpostoNFSe.SuspendLayout()
        Me.frmCalculoImpostoNFe.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraDadosEmitentePrestador.SuspendLayout()
        Me.tabDadosNota_TabPage1.SuspendLayout()
        Me.frmItensNFe.SuspendLayout()
        CType(Me.trgItens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmItensNFSe.SuspendLayout()
        Me.tabDadosNota_TabPage2.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.trgOcorrencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgCriticas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabDadosNota
        '
        Me.tabDadosNota.Controls.Add(Me.tabDadosNota_TabPage0)
        Me.tabDadosNota.Controls.Add(Me.tabDadosNota_TabPage1)
        Me.tabDadosNota.Controls.Add(Me.tabDadosNota_TabPage2)
        Me.tabDadosNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDadosNota.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabDadosNota.Location = New System.Drawing.Point(6, 76)
        Me.tabDadosNota.Multiline = True
        Me.tabDadosNota.Name = "tabDadosNota"
        Me.tabDadosNota.SelectedIndex = 0
        Me.tabDadosNota.ShowToolTips = True
        Me.tabDadosNota.Size = New System.Drawing.Size(834, 410)
        Me.tabDadosNota.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabDadosNota.Tab = 2
        Me.tabDadosNota.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabDadosNota.TabIndex = 5
        Me.tabDadosNota.TabMaxWidth = 0.0!
        '
        'tabDadosNota_TabPage0
        '
        Me.tabDadosNota_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabDadosNota_TabPage0.Controls.Add(Me.frmCalculoImpostoNFSe)
        Me.tabDadosNota_TabPage0.Controls.Add(Me.frmCalculoImpostoNFe)
        Me.tabDadosNota_TabPage0.Controls.Add(Me.Frame1)
        Me.tabDadosNota_TabPage0.Controls.Add(Me.fraDadosEmitentePrestador)
        Me.tabDadosNota_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDadosNota_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabDadosNota_TabPage0.Name = "tabDadosNota_TabPage0"
        Me.tabDadosNota_TabPage0.Size = New System.Drawing.Size(826, 382)
        Me.tabDadosNota_TabPage0.TabIndex = 0
        Me.tabDadosNota_TabPage0.Text = "Dados da NF-e/NFS-e"
        '
        'frmCalculoImpostoNFSe
        '
        Me.frmCalculoImpostoNFSe.BackColor = System.Drawing.SystemColors.Control
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_031)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeValorCSLL)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_030)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeValorIR)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_029)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeINSS)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_028)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeCONFINS)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_027)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSePIS)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_026)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeValorDeducoes)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_025)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeValorDescontoCondicionado)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeValorDescontoIncondicionado)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_024)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeValorISSRetido)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_023)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeISSRetido)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_022)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeValorCredito)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_021)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeOutrasRetencoes)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_020)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeValorLiquido)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_019)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeValorISS)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_018)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeAliquotaServico)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_017)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.lblImpostoNFSeBaseCalc)
        Me.frmCalculoImpostoNFSe.Controls.Add(Me.Label14_016)
        Me.frmCalculoImpostoNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmCalculoImpostoNFSe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmCalculoImpostoNFSe.Location = New System.Drawing.Point(34, 232)
        Me.frmCalculoImpostoNFSe.Name = "frmCalculoImpostoNFSe"
        Me.frmCalculoImpostoNFSe.Size = New System.Drawing.Size(790, 152)
        Me.frmCalculoImpostoNFSe.TabIndex = 91
        Me.frmCalculoImpostoNFSe.TabStop = False
        Me.frmCalculoImpostoNFSe.Text = "Cálculo do Imposto da NFS-e"
        Me.frmCalculoImpostoNFSe.Visible = False
        '
        'Label14_031
        '
        Me.Label14_031.AutoSize = True
        Me.Label14_031.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_031.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_031.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_031.Location = New System.Drawing.Point(609, 99)
        Me.Label14_031.Name = "Label14_031"
        Me.Label14_031.Size = New System.Drawing.Size(78, 13)
        Me.Label14_031.TabIndex = 123
        Me.Label14_031.Text = "Valor do CSLL:"
        '
        'lblImpostoNFSeValorCSLL
        '
        Me.lblImpostoNFSeValorCSLL.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeValorCSLL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeValorCSLL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeValorCSLL.Location = New System.Drawing.Point(684, 99)
        Me.lblImpostoNFSeValorCSLL.Name = "lblImpostoNFSeValorCSLL"
        Me.lblImpostoNFSeValorCSLL.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeValorCSLL.TabIndex = 122
        Me.lblImpostoNFSeValorCSLL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_030
        '
        Me.Label14_030.AutoSize = True
        Me.Label14_030.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_030.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_030.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_030.Location = New System.Drawing.Point(328, 99)
        Me.Label14_030.Name = "Label14_030"
        Me.Label14_030.Size = New System.Drawing.Size(63, 13)
        Me.Label14_030.TabIndex = 121
        Me.Label14_030.Text = "Valor do IR:"
        '
        'lblImpostoNFSeValorIR
        '
        Me.lblImpostoNFSeValorIR.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeValorIR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeValorIR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeValorIR.Location = New System.Drawing.Point(392, 99)
        Me.lblImpostoNFSeValorIR.Name = "lblImpostoNFSeValorIR"
        Me.lblImpostoNFSeValorIR.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeValorIR.TabIndex = 120
        Me.lblImpostoNFSeValorIR.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_029
        '
        Me.Label14_029.AutoSize = True
        Me.Label14_029.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_029.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_029.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_029.Location = New System.Drawing.Point(47, 99)
        Me.Label14_029.Name = "Label14_029"
        Me.Label14_029.Size = New System.Drawing.Size(77, 13)
        Me.Label14_029.TabIndex = 119
        Me.Label14_029.Text = "Valor do INSS:"
        '
        'lblImpostoNFSeINSS
        '
        Me.lblImpostoNFSeINSS.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeINSS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeINSS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeINSS.Location = New System.Drawing.Point(128, 99)
        Me.lblImpostoNFSeINSS.Name = "lblImpostoNFSeINSS"
        Me.lblImpostoNFSeINSS.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeINSS.TabIndex = 118
        Me.lblImpostoNFSeINSS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_028
        '
        Me.Label14_028.AutoSize = True
        Me.Label14_028.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_028.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_028.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_028.Location = New System.Drawing.Point(596, 81)
        Me.Label14_028.Name = "Label14_028"
        Me.Label14_028.Size = New System.Drawing.Size(91, 13)
        Me.Label14_028.TabIndex = 117
        Me.Label14_028.Text = "Valor do COFINS:"
        '
        'lblImpostoNFSeCONFINS
        '
        Me.lblImpostoNFSeCONFINS.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeCONFINS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeCONFINS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeCONFINS.Location = New System.Drawing.Point(684, 81)
        Me.lblImpostoNFSeCONFINS.Name = "lblImpostoNFSeCONFINS"
        Me.lblImpostoNFSeCONFINS.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeCONFINS.TabIndex = 116
        Me.lblImpostoNFSeCONFINS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_027
        '
        Me.Label14_027.AutoSize = True
        Me.Label14_027.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_027.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_027.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_027.Location = New System.Drawing.Point(322, 81)
        Me.Label14_027.Name = "Label14_027"
        Me.Label14_027.Size = New System.Drawing.Size(69, 13)
        Me.Label14_027.TabIndex = 115
        Me.Label14_027.Text = "Valor do PIS:"
        '
        'lblImpostoNFSePIS
        '
        Me.lblImpostoNFSePIS.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSePIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSePIS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSePIS.Location = New System.Drawing.Point(392, 81)
        Me.lblImpostoNFSePIS.Name = "lblImpostoNFSePIS"
        Me.lblImpostoNFSePIS.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSePIS.TabIndex = 114
        Me.lblImpostoNFSePIS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_026
        '
        Me.Label14_026.AutoSize = True
        Me.Label14_026.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_026.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_026.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_026.Location = New System.Drawing.Point(38, 81)
        Me.Label14_026.Name = "Label14_026"
        Me.Label14_026.Size = New System.Drawing.Size(86, 13)
        Me.Label14_026.TabIndex = 113
        Me.Label14_026.Text = "Valor Deduções:"
        '
        'lblImpostoNFSeValorDeducoes
        '
        Me.lblImpostoNFSeValorDeducoes.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeValorDeducoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeValorDeducoes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeValorDeducoes.Location = New System.Drawing.Point(128, 81)
        Me.lblImpostoNFSeValorDeducoes.Name = "lblImpostoNFSeValorDeducoes"
        Me.lblImpostoNFSeValorDeducoes.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeValorDeducoes.TabIndex = 112
        Me.lblImpostoNFSeValorDeducoes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_025
        '
        Me.Label14_025.AutoSize = True
        Me.Label14_025.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_025.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_025.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_025.Location = New System.Drawing.Point(533, 63)
        Me.Label14_025.Name = "Label14_025"
        Me.Label14_025.Size = New System.Drawing.Size(151, 13)
        Me.Label14_025.TabIndex = 111
        Me.Label14_025.Text = "Valor Desconto Condicionado:"
        '
        'lblImpostoNFSeValorDescontoCondicionado
        '
        Me.lblImpostoNFSeValorDescontoCondicionado.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeValorDescontoCondicionado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeValorDescontoCondicionado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeValorDescontoCondicionado.Location = New System.Drawing.Point(684, 63)
        Me.lblImpostoNFSeValorDescontoCondicionado.Name = "lblImpostoNFSeValorDescontoCondicionado"
        Me.lblImpostoNFSeValorDescontoCondicionado.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeValorDescontoCondicionado.TabIndex = 110
        Me.lblImpostoNFSeValorDescontoCondicionado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblImpostoNFSeValorDescontoIncondicionado
        '
        Me.lblImpostoNFSeValorDescontoIncondicionado.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeValorDescontoIncondicionado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeValorDescontoIncondicionado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeValorDescontoIncondicionado.Location = New System.Drawing.Point(392, 63)
        Me.lblImpostoNFSeValorDescontoIncondicionado.Name = "lblImpostoNFSeValorDescontoIncondicionado"
        Me.lblImpostoNFSeValorDescontoIncondicionado.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeValorDescontoIncondicionado.TabIndex = 109
        Me.lblImpostoNFSeValorDescontoIncondicionado.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_024
        '
        Me.Label14_024.AutoSize = True
        Me.Label14_024.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_024.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_024.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_024.Location = New System.Drawing.Point(232, 63)
        Me.Label14_024.Name = "Label14_024"
        Me.Label14_024.Size = New System.Drawing.Size(159, 13)
        Me.Label14_024.TabIndex = 108
        Me.Label14_024.Text = "Valor Desconto Incondicionado:"
        '
        'lblImpostoNFSeValorISSRetido
        '
        Me.lblImpostoNFSeValorISSRetido.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeValorISSRetido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeValorISSRetido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeValorISSRetido.Location = New System.Drawing.Point(128, 63)
        Me.lblImpostoNFSeValorISSRetido.Name = "lblImpostoNFSeValorISSRetido"
        Me.lblImpostoNFSeValorISSRetido.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeValorISSRetido.TabIndex = 107
        Me.lblImpostoNFSeValorISSRetido.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_023
        '
        Me.Label14_023.AutoSize = True
        Me.Label14_023.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_023.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_023.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_023.Location = New System.Drawing.Point(37, 63)
        Me.Label14_023.Name = "Label14_023"
        Me.Label14_023.Size = New System.Drawing.Size(88, 13)
        Me.Label14_023.TabIndex = 106
        Me.Label14_023.Text = "Valor ISS Retido:"
        '
        'lblImpostoNFSeISSRetido
        '
        Me.lblImpostoNFSeISSRetido.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeISSRetido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeISSRetido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeISSRetido.Location = New System.Drawing.Point(683, 45)
        Me.lblImpostoNFSeISSRetido.Name = "lblImpostoNFSeISSRetido"
        Me.lblImpostoNFSeISSRetido.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeISSRetido.TabIndex = 105
        '
        'Label14_022
        '
        Me.Label14_022.AutoSize = True
        Me.Label14_022.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_022.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_022.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_022.Location = New System.Drawing.Point(623, 45)
        Me.Label14_022.Name = "Label14_022"
        Me.Label14_022.Size = New System.Drawing.Size(61, 13)
        Me.Label14_022.TabIndex = 104
        Me.Label14_022.Text = "ISS Retido:"
        '
        'lblImpostoNFSeValorCredito
        '
        Me.lblImpostoNFSeValorCredito.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeValorCredito.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeValorCredito.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeValorCredito.Location = New System.Drawing.Point(392, 45)
        Me.lblImpostoNFSeValorCredito.Name = "lblImpostoNFSeValorCredito"
        Me.lblImpostoNFSeValorCredito.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeValorCredito.TabIndex = 103
        Me.lblImpostoNFSeValorCredito.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_021
        '
        Me.Label14_021.AutoSize = True
        Me.Label14_021.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_021.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_021.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_021.Location = New System.Drawing.Point(306, 45)
        Me.Label14_021.Name = "Label14_021"
        Me.Label14_021.Size = New System.Drawing.Size(85, 13)
        Me.Label14_021.TabIndex = 102
        Me.Label14_021.Text = "Valor do Crédito:"
        '
        'lblImpostoNFSeOutrasRetencoes
        '
        Me.lblImpostoNFSeOutrasRetencoes.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeOutrasRetencoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeOutrasRetencoes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeOutrasRetencoes.Location = New System.Drawing.Point(128, 45)
        Me.lblImpostoNFSeOutrasRetencoes.Name = "lblImpostoNFSeOutrasRetencoes"
        Me.lblImpostoNFSeOutrasRetencoes.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeOutrasRetencoes.TabIndex = 101
        Me.lblImpostoNFSeOutrasRetencoes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_020
        '
        Me.Label14_020.AutoSize = True
        Me.Label14_020.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_020.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_020.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_020.Location = New System.Drawing.Point(29, 45)
        Me.Label14_020.Name = "Label14_020"
        Me.Label14_020.Size = New System.Drawing.Size(96, 13)
        Me.Label14_020.TabIndex = 100
        Me.Label14_020.Text = "Outras Retenções:"
        '
        'lblImpostoNFSeValorLiquido
        '
        Me.lblImpostoNFSeValorLiquido.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeValorLiquido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeValorLiquido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeValorLiquido.Location = New System.Drawing.Point(684, 117)
        Me.lblImpostoNFSeValorLiquido.Name = "lblImpostoNFSeValorLiquido"
        Me.lblImpostoNFSeValorLiquido.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeValorLiquido.TabIndex = 99
        Me.lblImpostoNFSeValorLiquido.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_019
        '
        Me.Label14_019.AutoSize = True
        Me.Label14_019.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_019.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_019.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_019.Location = New System.Drawing.Point(544, 117)
        Me.Label14_019.Name = "Label14_019"
        Me.Label14_019.Size = New System.Drawing.Size(144, 13)
        Me.Label14_019.TabIndex = 98
        Me.Label14_019.Text = "Valor Líquido da NFS-e:"
        '
        'lblImpostoNFSeValorISS
        '
        Me.lblImpostoNFSeValorISS.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeValorISS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeValorISS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeValorISS.Location = New System.Drawing.Point(683, 27)
        Me.lblImpostoNFSeValorISS.Name = "lblImpostoNFSeValorISS"
        Me.lblImpostoNFSeValorISS.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeValorISS.TabIndex = 97
        Me.lblImpostoNFSeValorISS.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_018
        '
        Me.Label14_018.AutoSize = True
        Me.Label14_018.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_018.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_018.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_018.Location = New System.Drawing.Point(615, 27)
        Me.Label14_018.Name = "Label14_018"
        Me.Label14_018.Size = New System.Drawing.Size(69, 13)
        Me.Label14_018.TabIndex = 96
        Me.Label14_018.Text = "Valor do ISS:"
        '
        'lblImpostoNFSeAliquotaServico
        '
        Me.lblImpostoNFSeAliquotaServico.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeAliquotaServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeAliquotaServico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeAliquotaServico.Location = New System.Drawing.Point(392, 27)
        Me.lblImpostoNFSeAliquotaServico.Name = "lblImpostoNFSeAliquotaServico"
        Me.lblImpostoNFSeAliquotaServico.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeAliquotaServico.TabIndex = 95
        Me.lblImpostoNFSeAliquotaServico.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_017
        '
        Me.Label14_017.AutoSize = True
        Me.Label14_017.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_017.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_017.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_017.Location = New System.Drawing.Point(297, 27)
        Me.Label14_017.Name = "Label14_017"
        Me.Label14_017.Size = New System.Drawing.Size(94, 13)
        Me.Label14_017.TabIndex = 94
        Me.Label14_017.Text = "Alíquota Serviços:"
        '
        'lblImpostoNFSeBaseCalc
        '
        Me.lblImpostoNFSeBaseCalc.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFSeBaseCalc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFSeBaseCalc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFSeBaseCalc.Location = New System.Drawing.Point(128, 27)
        Me.lblImpostoNFSeBaseCalc.Name = "lblImpostoNFSeBaseCalc"
        Me.lblImpostoNFSeBaseCalc.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFSeBaseCalc.TabIndex = 93
        Me.lblImpostoNFSeBaseCalc.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14_016
        '
        Me.Label14_016.AutoSize = True
        Me.Label14_016.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_016.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_016.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_016.Location = New System.Drawing.Point(39, 27)
        Me.Label14_016.Name = "Label14_016"
        Me.Label14_016.Size = New System.Drawing.Size(87, 13)
        Me.Label14_016.TabIndex = 92
        Me.Label14_016.Text = "Base de Cálculo:"
        '
        'frmCalculoImpostoNFe
        '
        Me.frmCalculoImpostoNFe.BackColor = System.Drawing.SystemColors.Control
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_015)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorTotalNota)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_014)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorCONFIS)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_013)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorIPI)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_012)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeOutrasDespesas)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_011)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorDesconto)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_010)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorSeguro)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_009)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_005)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorFrete)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_008)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorTotalProdutos0)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_007)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorPIS)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_006)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorImportacao)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorICMSSubst)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_004)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeBaseCalcICMSST)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_003)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeValorICMS)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.Label14_002)
        Me.frmCalculoImpostoNFe.Controls.Add(Me.lblImpostoNFeBaseCalcICMS)
        Me.frmCalculoImpostoNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmCalculoImpostoNFe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmCalculoImpostoNFe.Location = New System.Drawing.Point(21, 213)
        Me.frmCalculoImpostoNFe.Name = "frmCalculoImpostoNFe"
        Me.frmCalculoImpostoNFe.Size = New System.Drawing.Size(790, 152)
        Me.frmCalculoImpostoNFe.TabIndex = 62
        Me.frmCalculoImpostoNFe.TabStop = False
        Me.frmCalculoImpostoNFe.Text = "Cálculo do Imposto da NF-e"
        '
        'Label14_015
        '
        Me.Label14_015.AutoSize = True
        Me.Label14_015.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_015.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_015.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_015.Location = New System.Drawing.Point(558, 126)
        Me.Label14_015.Name = "Label14_015"
        Me.Label14_015.Size = New System.Drawing.Size(122, 13)
        Me.Label14_015.TabIndex = 90
        Me.Label14_015.Text = "Valor Total da Nota:"
        '
        'lblImpostoNFeValorTotalNota
        '
        Me.lblImpostoNFeValorTotalNota.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorTotalNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorTotalNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorTotalNota.Location = New System.Drawing.Point(683, 126)
        Me.lblImpostoNFeValorTotalNota.Name = "lblImpostoNFeValorTotalNota"
        Me.lblImpostoNFeValorTotalNota.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorTotalNota.TabIndex = 89
        Me.lblImpostoNFeValorTotalNota.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorTotalNota.UseMnemonic = False
        '
        'Label14_014
        '
        Me.Label14_014.AutoSize = True
        Me.Label14_014.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_014.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_014.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_014.Location = New System.Drawing.Point(590, 108)
        Me.Label14_014.Name = "Label14_014"
        Me.Label14_014.Size = New System.Drawing.Size(91, 13)
        Me.Label14_014.TabIndex = 88
        Me.Label14_014.Text = "Valor do COFINS:"
        '
        'lblImpostoNFeValorCONFIS
        '
        Me.lblImpostoNFeValorCONFIS.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorCONFIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorCONFIS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorCONFIS.Location = New System.Drawing.Point(683, 108)
        Me.lblImpostoNFeValorCONFIS.Name = "lblImpostoNFeValorCONFIS"
        Me.lblImpostoNFeValorCONFIS.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorCONFIS.TabIndex = 87
        Me.lblImpostoNFeValorCONFIS.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorCONFIS.UseMnemonic = False
        '
        'Label14_013
        '
        Me.Label14_013.AutoSize = True
        Me.Label14_013.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_013.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_013.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_013.Location = New System.Drawing.Point(298, 108)
        Me.Label14_013.Name = "Label14_013"
        Me.Label14_013.Size = New System.Drawing.Size(92, 13)
        Me.Label14_013.TabIndex = 86
        Me.Label14_013.Text = "Valor Total do IPI:"
        '
        'lblImpostoNFeValorIPI
        '
        Me.lblImpostoNFeValorIPI.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorIPI.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorIPI.Location = New System.Drawing.Point(392, 108)
        Me.lblImpostoNFeValorIPI.Name = "lblImpostoNFeValorIPI"
        Me.lblImpostoNFeValorIPI.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorIPI.TabIndex = 85
        Me.lblImpostoNFeValorIPI.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorIPI.UseMnemonic = False
        '
        'Label14_012
        '
        Me.Label14_012.AutoSize = True
        Me.Label14_012.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_012.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_012.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_012.Location = New System.Drawing.Point(52, 108)
        Me.Label14_012.Name = "Label14_012"
        Me.Label14_012.Size = New System.Drawing.Size(91, 13)
        Me.Label14_012.TabIndex = 84
        Me.Label14_012.Text = "Outras Despesas:"
        '
        'lblImpostoNFeOutrasDespesas
        '
        Me.lblImpostoNFeOutrasDespesas.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeOutrasDespesas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeOutrasDespesas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeOutrasDespesas.Location = New System.Drawing.Point(143, 108)
        Me.lblImpostoNFeOutrasDespesas.Name = "lblImpostoNFeOutrasDespesas"
        Me.lblImpostoNFeOutrasDespesas.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeOutrasDespesas.TabIndex = 83
        Me.lblImpostoNFeOutrasDespesas.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeOutrasDespesas.UseMnemonic = False
        '
        'Label14_011
        '
        Me.Label14_011.AutoSize = True
        Me.Label14_011.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_011.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_011.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_011.Location = New System.Drawing.Point(625, 90)
        Me.Label14_011.Name = "Label14_011"
        Me.Label14_011.Size = New System.Drawing.Size(56, 13)
        Me.Label14_011.TabIndex = 82
        Me.Label14_011.Text = "Desconto:"
        '
        'lblImpostoNFeValorDesconto
        '
        Me.lblImpostoNFeValorDesconto.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorDesconto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorDesconto.Location = New System.Drawing.Point(683, 90)
        Me.lblImpostoNFeValorDesconto.Name = "lblImpostoNFeValorDesconto"
        Me.lblImpostoNFeValorDesconto.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorDesconto.TabIndex = 81
        Me.lblImpostoNFeValorDesconto.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorDesconto.UseMnemonic = False
        '
        'Label14_010
        '
        Me.Label14_010.AutoSize = True
        Me.Label14_010.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_010.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_010.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_010.Location = New System.Drawing.Point(304, 90)
        Me.Label14_010.Name = "Label14_010"
        Me.Label14_010.Size = New System.Drawing.Size(86, 13)
        Me.Label14_010.TabIndex = 80
        Me.Label14_010.Text = "Valor do Seguro:"
        '
        'lblImpostoNFeValorSeguro
        '
        Me.lblImpostoNFeValorSeguro.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorSeguro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorSeguro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorSeguro.Location = New System.Drawing.Point(392, 90)
        Me.lblImpostoNFeValorSeguro.Name = "lblImpostoNFeValorSeguro"
        Me.lblImpostoNFeValorSeguro.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorSeguro.TabIndex = 79
        Me.lblImpostoNFeValorSeguro.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorSeguro.UseMnemonic = False
        '
        'Label14_009
        '
        Me.Label14_009.AutoSize = True
        Me.Label14_009.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_009.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_009.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_009.Location = New System.Drawing.Point(67, 90)
        Me.Label14_009.Name = "Label14_009"
        Me.Label14_009.Size = New System.Drawing.Size(76, 13)
        Me.Label14_009.TabIndex = 78
        Me.Label14_009.Text = "Valor do Frete:"
        '
        'Label14_005
        '
        Me.Label14_005.AutoSize = True
        Me.Label14_005.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_005.Location = New System.Drawing.Point(23, 42)
        Me.Label14_005.Name = "Label14_005"
        Me.Label14_005.Size = New System.Drawing.Size(120, 13)
        Me.Label14_005.TabIndex = 77
        Me.Label14_005.Text = "Valor do ICMS SUBST.:"
        '
        'lblImpostoNFeValorFrete
        '
        Me.lblImpostoNFeValorFrete.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorFrete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorFrete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorFrete.Location = New System.Drawing.Point(143, 90)
        Me.lblImpostoNFeValorFrete.Name = "lblImpostoNFeValorFrete"
        Me.lblImpostoNFeValorFrete.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorFrete.TabIndex = 76
        Me.lblImpostoNFeValorFrete.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorFrete.UseMnemonic = False
        '
        'Label14_008
        '
        Me.Label14_008.AutoSize = True
        Me.Label14_008.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_008.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_008.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_008.Location = New System.Drawing.Point(534, 60)
        Me.Label14_008.Name = "Label14_008"
        Me.Label14_008.Size = New System.Drawing.Size(151, 13)
        Me.Label14_008.TabIndex = 75
        Me.Label14_008.Text = "Valor Total dos Produtos:"
        '
        'lblImpostoNFeValorTotalProdutos0
        '
        Me.lblImpostoNFeValorTotalProdutos0.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorTotalProdutos0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorTotalProdutos0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorTotalProdutos0.Location = New System.Drawing.Point(683, 60)
        Me.lblImpostoNFeValorTotalProdutos0.Name = "lblImpostoNFeValorTotalProdutos0"
        Me.lblImpostoNFeValorTotalProdutos0.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorTotalProdutos0.TabIndex = 74
        Me.lblImpostoNFeValorTotalProdutos0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorTotalProdutos0.UseMnemonic = False
        '
        'Label14_007
        '
        Me.Label14_007.AutoSize = True
        Me.Label14_007.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_007.Location = New System.Drawing.Point(614, 42)
        Me.Label14_007.Name = "Label14_007"
        Me.Label14_007.Size = New System.Drawing.Size(69, 13)
        Me.Label14_007.TabIndex = 73
        Me.Label14_007.Text = "Valor do PIS:"
        '
        'lblImpostoNFeValorPIS
        '
        Me.lblImpostoNFeValorPIS.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorPIS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorPIS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorPIS.Location = New System.Drawing.Point(683, 42)
        Me.lblImpostoNFeValorPIS.Name = "lblImpostoNFeValorPIS"
        Me.lblImpostoNFeValorPIS.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorPIS.TabIndex = 72
        Me.lblImpostoNFeValorPIS.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorPIS.UseMnemonic = False
        '
        'Label14_006
        '
        Me.Label14_006.AutoSize = True
        Me.Label14_006.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_006.Location = New System.Drawing.Point(277, 42)
        Me.Label14_006.Name = "Label14_006"
        Me.Label14_006.Size = New System.Drawing.Size(113, 13)
        Me.Label14_006.TabIndex = 71
        Me.Label14_006.Text = "Valor Imp. Importação:"
        '
        'lblImpostoNFeValorImportacao
        '
        Me.lblImpostoNFeValorImportacao.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorImportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorImportacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorImportacao.Location = New System.Drawing.Point(392, 42)
        Me.lblImpostoNFeValorImportacao.Name = "lblImpostoNFeValorImportacao"
        Me.lblImpostoNFeValorImportacao.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorImportacao.TabIndex = 70
        Me.lblImpostoNFeValorImportacao.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorImportacao.UseMnemonic = False
        '
        'lblImpostoNFeValorICMSSubst
        '
        Me.lblImpostoNFeValorICMSSubst.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorICMSSubst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorICMSSubst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorICMSSubst.Location = New System.Drawing.Point(143, 42)
        Me.lblImpostoNFeValorICMSSubst.Name = "lblImpostoNFeValorICMSSubst"
        Me.lblImpostoNFeValorICMSSubst.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorICMSSubst.TabIndex = 69
        Me.lblImpostoNFeValorICMSSubst.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorICMSSubst.UseMnemonic = False
        '
        'Label14_004
        '
        Me.Label14_004.AutoSize = True
        Me.Label14_004.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_004.Location = New System.Drawing.Point(555, 24)
        Me.Label14_004.Name = "Label14_004"
        Me.Label14_004.Size = New System.Drawing.Size(128, 13)
        Me.Label14_004.TabIndex = 68
        Me.Label14_004.Text = "Base de Cálc. ICMS S.T.:"
        '
        'lblImpostoNFeBaseCalcICMSST
        '
        Me.lblImpostoNFeBaseCalcICMSST.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeBaseCalcICMSST.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeBaseCalcICMSST.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeBaseCalcICMSST.Location = New System.Drawing.Point(683, 24)
        Me.lblImpostoNFeBaseCalcICMSST.Name = "lblImpostoNFeBaseCalcICMSST"
        Me.lblImpostoNFeBaseCalcICMSST.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeBaseCalcICMSST.TabIndex = 67
        Me.lblImpostoNFeBaseCalcICMSST.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeBaseCalcICMSST.UseMnemonic = False
        '
        'Label14_003
        '
        Me.Label14_003.AutoSize = True
        Me.Label14_003.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_003.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_003.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_003.Location = New System.Drawing.Point(312, 24)
        Me.Label14_003.Name = "Label14_003"
        Me.Label14_003.Size = New System.Drawing.Size(78, 13)
        Me.Label14_003.TabIndex = 66
        Me.Label14_003.Text = "Valor do ICMS:"
        '
        'lblImpostoNFeValorICMS
        '
        Me.lblImpostoNFeValorICMS.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorICMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorICMS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorICMS.Location = New System.Drawing.Point(392, 24)
        Me.lblImpostoNFeValorICMS.Name = "lblImpostoNFeValorICMS"
        Me.lblImpostoNFeValorICMS.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeValorICMS.TabIndex = 65
        Me.lblImpostoNFeValorICMS.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeValorICMS.UseMnemonic = False
        '
        'Label14_002
        '
        Me.Label14_002.AutoSize = True
        Me.Label14_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_002.Location = New System.Drawing.Point(12, 24)
        Me.Label14_002.Name = "Label14_002"
        Me.Label14_002.Size = New System.Drawing.Size(131, 13)
        Me.Label14_002.TabIndex = 64
        Me.Label14_002.Text = "Base de Cálculo do ICMS:"
        '
        'lblImpostoNFeBaseCalcICMS
        '
        Me.lblImpostoNFeBaseCalcICMS.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeBaseCalcICMS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeBaseCalcICMS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeBaseCalcICMS.Location = New System.Drawing.Point(143, 24)
        Me.lblImpostoNFeBaseCalcICMS.Name = "lblImpostoNFeBaseCalcICMS"
        Me.lblImpostoNFeBaseCalcICMS.Size = New System.Drawing.Size(91, 13)
        Me.lblImpostoNFeBaseCalcICMS.TabIndex = 63
        Me.lblImpostoNFeBaseCalcICMS.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblImpostoNFeBaseCalcICMS.UseMnemonic = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Label15)
        Me.Frame1.Controls.Add(Me.lblProtocoloAutorizacao)
        Me.Frame1.Controls.Add(Me.lblCaptionSerie)
        Me.Frame1.Controls.Add(Me.lblSerie)
        Me.Frame1.Controls.Add(Me.lblCaptionNrNotaFiscal)
        Me.Frame1.Controls.Add(Me.lblNrNotaFiscal)
        Me.Frame1.Controls.Add(Me.lblNrDocumentoDestinatario)
        Me.Frame1.Controls.Add(Me.Label12)
        Me.Frame1.Controls.Add(Me.lblDestinatario)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.lblTpNFe)
        Me.Frame1.Controls.Add(Me.lblCaptionTpNFe)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(21, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(790, 77)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(451, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(166, 13)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "Protocolo de Autorização de Uso:"
        '
        'lblProtocoloAutorizacao
        '
        Me.lblProtocoloAutorizacao.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblProtocoloAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProtocoloAutorizacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProtocoloAutorizacao.Location = New System.Drawing.Point(618, 18)
        Me.lblProtocoloAutorizacao.Name = "lblProtocoloAutorizacao"
        Me.lblProtocoloAutorizacao.Size = New System.Drawing.Size(162, 13)
        Me.lblProtocoloAutorizacao.TabIndex = 17
        Me.lblProtocoloAutorizacao.UseMnemonic = False
        '
        'lblCaptionSerie
        '
        Me.lblCaptionSerie.AutoSize = True
        Me.lblCaptionSerie.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaptionSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionSerie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaptionSerie.Location = New System.Drawing.Point(583, 54)
        Me.lblCaptionSerie.Name = "lblCaptionSerie"
        Me.lblCaptionSerie.Size = New System.Drawing.Size(34, 13)
        Me.lblCaptionSerie.TabIndex = 16
        Me.lblCaptionSerie.Text = "Série:"
        Me.lblCaptionSerie.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSerie
        '
        Me.lblSerie.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSerie.Location = New System.Drawing.Point(618, 54)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Size = New System.Drawing.Size(67, 13)
        Me.lblSerie.TabIndex = 15
        Me.lblSerie.UseMnemonic = False
        '
        'lblCaptionNrNotaFiscal
        '
        Me.lblCaptionNrNotaFiscal.AutoSize = True
        Me.lblCaptionNrNotaFiscal.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaptionNrNotaFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionNrNotaFiscal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaptionNrNotaFiscal.Location = New System.Drawing.Point(17, 54)
        Me.lblCaptionNrNotaFiscal.Name = "lblCaptionNrNotaFiscal"
        Me.lblCaptionNrNotaFiscal.Size = New System.Drawing.Size(118, 13)
        Me.lblCaptionNrNotaFiscal.TabIndex = 14
        Me.lblCaptionNrNotaFiscal.Text = "Número da Nota Fiscal:"
        Me.lblCaptionNrNotaFiscal.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNrNotaFiscal
        '
        Me.lblNrNotaFiscal.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblNrNotaFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrNotaFiscal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrNotaFiscal.Location = New System.Drawing.Point(135, 54)
        Me.lblNrNotaFiscal.Name = "lblNrNotaFiscal"
        Me.lblNrNotaFiscal.Size = New System.Drawing.Size(119, 13)
        Me.lblNrNotaFiscal.TabIndex = 13
        Me.lblNrNotaFiscal.UseMnemonic = False
        '
        'lblNrDocumentoDestinatario
        '
        Me.lblNrDocumentoDestinatario.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblNrDocumentoDestinatario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrDocumentoDestinatario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrDocumentoDestinatario.Location = New System.Drawing.Point(618, 36)
        Me.lblNrDocumentoDestinatario.Name = "lblNrDocumentoDestinatario"
        Me.lblNrDocumentoDestinatario.Size = New System.Drawing.Size(133, 13)
        Me.lblNrDocumentoDestinatario.TabIndex = 12
        Me.lblNrDocumentoDestinatario.UseMnemonic = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(556, 36)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "CPF/CNPJ:"
        '
        'lblDestinatario
        '
        Me.lblDestinatario.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblDestinatario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestinatario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDestinatario.Location = New System.Drawing.Point(135, 36)
        Me.lblDestinatario.Name = "lblDestinatario"
        Me.lblDestinatario.Size = New System.Drawing.Size(310, 13)
        Me.lblDestinatario.TabIndex = 10
        Me.lblDestinatario.UseMnemonic = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(69, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Destinatário:"
        '
        'lblTpNFe
        '
        Me.lblTpNFe.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblTpNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTpNFe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTpNFe.Location = New System.Drawing.Point(135, 18)
        Me.lblTpNFe.Name = "lblTpNFe"
        Me.lblTpNFe.Size = New System.Drawing.Size(133, 13)
        Me.lblTpNFe.TabIndex = 8
        Me.lblTpNFe.UseMnemonic = False
        '
        'lblCaptionTpNFe
        '
        Me.lblCaptionTpNFe.AutoSize = True
        Me.lblCaptionTpNFe.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaptionTpNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionTpNFe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaptionTpNFe.Location = New System.Drawing.Point(45, 18)
        Me.lblCaptionTpNFe.Name = "lblCaptionTpNFe"
        Me.lblCaptionTpNFe.Size = New System.Drawing.Size(90, 13)
        Me.lblCaptionTpNFe.TabIndex = 7
        Me.lblCaptionTpNFe.Text = "Tipo NF-e/NF-se:"
        Me.lblCaptionTpNFe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraDadosEmitentePrestador
        '
        Me.fraDadosEmitentePrestador.BackColor = System.Drawing.SystemColors.Control
        Me.fraDadosEmitentePrestador.Controls.Add(Me.Label14_001)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.lblEmitenteUF)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.Label14_000)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.Label28)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.Label18)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.lblEmitenteMunicipio)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.lblEmitenteEndereco)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.lblEmitenteNumero)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.lblEmitentelInscricaoEstadual)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.Label29)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.lblEmitenteInscricaoMunicipal)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.Label31)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.lblCaptionEmitentePrestador)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.lblEmitente)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.Label10)
        Me.fraDadosEmitentePrestador.Controls.Add(Me.lblEmitenteNrDocumento)
        Me.fraDadosEmitentePrestador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDadosEmitentePrestador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDadosEmitentePrestador.Location = New System.Drawing.Point(21, 95)
        Me.fraDadosEmitentePrestador.Name = "fraDadosEmitentePrestador"
        Me.fraDadosEmitentePrestador.Size = New System.Drawing.Size(790, 109)
        Me.fraDadosEmitentePrestador.TabIndex = 43
        Me.fraDadosEmitentePrestador.TabStop = False
        Me.fraDadosEmitentePrestador.Text = "Dados do Emitente/Prestador"
        '
        'Label14_001
        '
        Me.Label14_001.AutoSize = True
        Me.Label14_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_001.Location = New System.Drawing.Point(613, 81)
        Me.Label14_001.Name = "Label14_001"
        Me.Label14_001.Size = New System.Drawing.Size(24, 13)
        Me.Label14_001.TabIndex = 61
        Me.Label14_001.Text = "UF:"
        '
        'lblEmitenteUF
        '
        Me.lblEmitenteUF.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblEmitenteUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmitenteUF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmitenteUF.Location = New System.Drawing.Point(637, 81)
        Me.lblEmitenteUF.Name = "lblEmitenteUF"
        Me.lblEmitenteUF.Size = New System.Drawing.Size(25, 13)
        Me.lblEmitenteUF.TabIndex = 60
        Me.lblEmitenteUF.UseMnemonic = False
        '
        'Label14_000
        '
        Me.Label14_000.AutoSize = True
        Me.Label14_000.BackColor = System.Drawing.SystemColors.Control
        Me.Label14_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14_000.Location = New System.Drawing.Point(590, 63)
        Me.Label14_000.Name = "Label14_000"
        Me.Label14_000.Size = New System.Drawing.Size(47, 13)
        Me.Label14_000.TabIndex = 59
        Me.Label14_000.Text = "Número:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(105, 81)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(57, 13)
        Me.Label28.TabIndex = 58
        Me.Label28.Text = "Município:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(104, 63)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(56, 13)
        Me.Label18.TabIndex = 57
        Me.Label18.Text = "Endereço:"
        '
        'lblEmitenteMunicipio
        '
        Me.lblEmitenteMunicipio.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblEmitenteMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmitenteMunicipio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmitenteMunicipio.Location = New System.Drawing.Point(163, 81)
        Me.lblEmitenteMunicipio.Name = "lblEmitenteMunicipio"
        Me.lblEmitenteMunicipio.Size = New System.Drawing.Size(361, 13)
        Me.lblEmitenteMunicipio.TabIndex = 55
        Me.lblEmitenteMunicipio.UseMnemonic = False
        '
        'lblEmitenteEndereco
        '
        Me.lblEmitenteEndereco.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblEmitenteEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmitenteEndereco.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmitenteEndereco.Location = New System.Drawing.Point(163, 63)
        Me.lblEmitenteEndereco.Name = "lblEmitenteEndereco"
        Me.lblEmitenteEndereco.Size = New System.Drawing.Size(361, 13)
        Me.lblEmitenteEndereco.TabIndex = 53
        Me.lblEmitenteEndereco.UseMnemonic = False
        '
        'lblEmitenteNumero
        '
        Me.lblEmitenteNumero.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblEmitenteNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmitenteNumero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmitenteNumero.Location = New System.Drawing.Point(637, 63)
        Me.lblEmitenteNumero.Name = "lblEmitenteNumero"
        Me.lblEmitenteNumero.Size = New System.Drawing.Size(70, 13)
        Me.lblEmitenteNumero.TabIndex = 52
        Me.lblEmitenteNumero.UseMnemonic = False
        '
        'lblEmitentelInscricaoEstadual
        '
        Me.lblEmitentelInscricaoEstadual.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblEmitentelInscricaoEstadual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmitentelInscricaoEstadual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmitentelInscricaoEstadual.Location = New System.Drawing.Point(163, 45)
        Me.lblEmitentelInscricaoEstadual.Name = "lblEmitentelInscricaoEstadual"
        Me.lblEmitentelInscricaoEstadual.Size = New System.Drawing.Size(97, 13)
        Me.lblEmitentelInscricaoEstadual.TabIndex = 51
        Me.lblEmitentelInscricaoEstadual.UseMnemonic = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(63, 45)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(97, 13)
        Me.Label29.TabIndex = 50
        Me.Label29.Text = "Inscrição Estadual:"
        '
        'lblEmitenteInscricaoMunicipal
        '
        Me.lblEmitenteInscricaoMunicipal.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblEmitenteInscricaoMunicipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmitenteInscricaoMunicipal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmitenteInscricaoMunicipal.Location = New System.Drawing.Point(637, 45)
        Me.lblEmitenteInscricaoMunicipal.Name = "lblEmitenteInscricaoMunicipal"
        Me.lblEmitenteInscricaoMunicipal.Size = New System.Drawing.Size(97, 13)
        Me.lblEmitenteInscricaoMunicipal.TabIndex = 49
        Me.lblEmitenteInscricaoMunicipal.UseMnemonic = False
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.SystemColors.Control
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(536, 45)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(101, 13)
        Me.Label31.TabIndex = 48
        Me.Label31.Text = "Inscrição Municipal:"
        '
        'lblCaptionEmitentePrestador
        '
        Me.lblCaptionEmitentePrestador.AutoSize = True
        Me.lblCaptionEmitentePrestador.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaptionEmitentePrestador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaptionEmitentePrestador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaptionEmitentePrestador.Location = New System.Drawing.Point(109, 27)
        Me.lblCaptionEmitentePrestador.Name = "lblCaptionEmitentePrestador"
        Me.lblCaptionEmitentePrestador.Size = New System.Drawing.Size(51, 13)
        Me.lblCaptionEmitentePrestador.TabIndex = 47
        Me.lblCaptionEmitentePrestador.Text = "Emitente:"
        Me.lblCaptionEmitentePrestador.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblEmitente
        '
        Me.lblEmitente.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblEmitente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmitente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmitente.Location = New System.Drawing.Point(163, 27)
        Me.lblEmitente.Name = "lblEmitente"
        Me.lblEmitente.Size = New System.Drawing.Size(310, 13)
        Me.lblEmitente.TabIndex = 46
        Me.lblEmitente.UseMnemonic = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(575, 27)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(62, 13)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "CPF/CNPJ:"
        '
        'lblEmitenteNrDocumento
        '
        Me.lblEmitenteNrDocumento.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblEmitenteNrDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmitenteNrDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEmitenteNrDocumento.Location = New System.Drawing.Point(637, 26)
        Me.lblEmitenteNrDocumento.Name = "lblEmitenteNrDocumento"
        Me.lblEmitenteNrDocumento.Size = New System.Drawing.Size(133, 13)
        Me.lblEmitenteNrDocumento.TabIndex = 44
        Me.lblEmitenteNrDocumento.UseMnemonic = False
        '
        'tabDadosNota_TabPage1
        '
        Me.tabDadosNota_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabDadosNota_TabPage1.Controls.Add(Me.frmItensNFe)
        Me.tabDadosNota_TabPage1.Controls.Add(Me.frmItensNFSe)
        Me.tabDadosNota_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDadosNota_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabDadosNota_TabPage1.Name = "tabDadosNota_TabPage1"
        Me.tabDadosNota_TabPage1.Size = New System.Drawing.Size(826, 382)
        Me.tabDadosNota_TabPage1.TabIndex = 1
        Me.tabDadosNota_TabPage1.Text = "Dados dos Produtos/Serviços"
        '
        'frmItensNFe
        '
        Me.frmItensNFe.BackColor = System.Drawing.SystemColors.Control
        Me.frmItensNFe.Controls.Add(Me.trgItens)
        Me.frmItensNFe.Controls.Add(Me.Label27)
        Me.frmItensNFe.Controls.Add(Me.lblImpostoNFeValorTotalProdutos1)
        Me.frmItensNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmItensNFe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmItensNFe.Location = New System.Drawing.Point(3, 10)
        Me.frmItensNFe.Name = "frmItensNFe"
        Me.frmItensNFe.Size = New System.Drawing.Size(790, 362)
        Me.frmItensNFe.TabIndex = 36
        Me.frmItensNFe.TabStop = False
        Me.frmItensNFe.Text = "Itens da NF-e"
        '
        'trgItens
        '
        Me.trgItens.AutoRedraw = True
        Me.trgItens.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgItens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItens.HeaderAlign = SUControls.SUGridAlignment.Left
        Me.trgItens.HelpContextID = 8
        Me.trgItens.InsertEmptyRowOnEnter = True
        Me.trgItens.KeyPreview = True
        colDescricao.Alignment = SUControls.SUGridAlignment.Left
        colDescricao.Header = "Descrição"
        colDescricao.HeaderAlign = SUControls.SUGridAlignment.Left
        colDescricao.Length = 12
        colDescricao.Scrollbar = SUControls.SUGridScrollBar.None
        colDescricao.ToolTipType = SUControls.SUGridToolTipType.Auto
        colDescricao.VListStyle = 0
        colDescricao.Width = 53
        colDescricao.ZeroIsValid = False
        colQuantidade.Alignment = SUControls.SUGridAlignment.Right
        colQuantidade.Header = "Quantidade"
        colQuantidade.HeaderAlign = SUControls.SUGridAlignment.Right
        colQuantidade.Length = 0
        colQuantidade.Scrollbar = SUControls.SUGridScrollBar.None
        colQuantidade.VListStyle = 0
        colQuantidade.Width = 18
        colQuantidade.ZeroIsValid = False
        colUnidadeMedida.Alignment = SUControls.SUGridAlignment.Left
        colUnidadeMedida.Header = "Unid.Medida"
        colUnidadeMedida.HeaderAlign = SUControls.SUGridAlignment.Left
        colUnidadeMedida.Scrollbar = SUControls.SUGridScrollBar.None
        colUnidadeMedida.VListStyle = 0
        colUnidadeMedida.Width = 12
        colUnidadeMedida.ZeroIsValid = False
        colValorUnitario.Alignment = SUControls.SUGridAlignment.Right
        colValorUnitario.Header = "Valor Unitário"
        colValorUnitario.HeaderAlign = SUControls.SUGridAlignment.Right
        colValorUnitario.Length = 0
        colValorUnitario.Scrollbar = SUControls.SUGridScrollBar.None
        colValorUnitario.VListStyle = 0
        colValorUnitario.Width = 18
        colValorUnitario.ZeroIsValid = False
        colValorTotalItem.Alignment = SUControls.SUGridAlignment.Right
        colValorTotalItem.Header = "Valor Total do Item"
        colValorTotalItem.HeaderAlign = SUControls.SUGridAlignment.Right
        colValorTotalItem.Length = 0
        colValorTotalItem.Scrollbar = SUControls.SUGridScrollBar.None
        colValorTotalItem.VListStyle = 0
        colValorTotalItem.Width = 18
        colValorTotalItem.ZeroIsValid = False
        layoutItens.Columns.Add(colDescricao)
        layoutItens.Columns.Add(colQuantidade)
        layoutItens.Columns.Add(colUnidadeMedida)
        layoutItens.Columns.Add(colValorUnitario)
        layoutItens.Columns.Add(colValorTotalItem)
        Me.trgItens.Layouts.Add(layoutItens)
        Me.trgItens.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgItens.Location = New System.Drawing.Point(15, 22)
        Me.trgItens.Name = "trgItens"
        Me.trgItens.RemoveEmptyRowOnExit = True
        Me.trgItens.Size = New System.Drawing.Size(763, 304)
        Me.trgItens.TabIndex = 37
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(539, 337)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(126, 13)
        Me.Label27.TabIndex = 39
        Me.Label27.Text = "Valor Total dos Produtos:"
        '
        'lblImpostoNFeValorTotalProdutos1
        '
        Me.lblImpostoNFeValorTotalProdutos1.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblImpostoNFeValorTotalProdutos1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblImpostoNFeValorTotalProdutos1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblImpostoNFeValorTotalProdutos1.Location = New System.Drawing.Point(661, 337)
        Me.lblImpostoNFeValorTotalProdutos1.Name = "lblImpostoNFeValorTotalProdutos1"
        Me.lblImpostoNFeValorTotalProdutos1.Size = New System.Drawing.Size(116, 13)
        Me.lblImpostoNFeValorTotalProdutos1.TabIndex = 38
        Me.lblImpostoNFeValorTotalProdutos1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmItensNFSe
        '
        Me.frmItensNFSe.BackColor = System.Drawing.SystemColors.Control
        Me.frmItensNFSe.Controls.Add(Me.txtDescricaoServicos)
        Me.frmItensNFSe.Controls.Add(Me.lblNFSeValorTotalServicos)
        Me.frmItensNFSe.Controls.Add(Me.Label4)
        Me.frmItensNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmItensNFSe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmItensNFSe.Location = New System.Drawing.Point(481, 315)
        Me.frmItensNFSe.Name = "frmItensNFSe"
        Me.frmItensNFSe.Size = New System.Drawing.Size(790, 358)
        Me.frmItensNFSe.TabIndex = 40
        Me.frmItensNFSe.TabStop = False
        Me.frmItensNFSe.Text = "Discriminação dos Serviços"
        Me.frmItensNFSe.Visible = False
        '
        'txtDescricaoServicos
        '
        Me.txtDescricaoServicos.Enabled = False
        Me.txtDescricaoServicos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricaoServicos.Location = New System.Drawing.Point(26, 26)
        Me.txtDescricaoServicos.Multiline = True
        Me.txtDescricaoServicos.Name = "txtDescricaoServicos"
        Me.txtDescricaoServicos.Size = New System.Drawing.Size(739, 299)
        Me.txtDescricaoServicos.TabIndex = 124
        '
        'lblNFSeValorTotalServicos
        '
        Me.lblNFSeValorTotalServicos.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblNFSeValorTotalServicos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNFSeValorTotalServicos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNFSeValorTotalServicos.Location = New System.Drawing.Point(651, 335)
        Me.lblNFSeValorTotalServicos.Name = "lblNFSeValorTotalServicos"
        Me.lblNFSeValorTotalServicos.Size = New System.Drawing.Size(112, 13)
        Me.lblNFSeValorTotalServicos.TabIndex = 42
        Me.lblNFSeValorTotalServicos.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(529, 335)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 13)
        Me.Label4.TabIndex = 41
        Me.Label4.Text = "Valor Total dos Servicos:"
        '
        'tabDadosNota_TabPage2
        '
        Me.tabDadosNota_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabDadosNota_TabPage2.Controls.Add(Me.Frame2)
        Me.tabDadosNota_TabPage2.Controls.Add(Me.Frame4)
        Me.tabDadosNota_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDadosNota_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.tabDadosNota_TabPage2.Name = "tabDadosNota_TabPage2"
        Me.tabDadosNota_TabPage2.Size = New System.Drawing.Size(826, 382)
        Me.tabDadosNota_TabPage2.TabIndex = 2
        Me.tabDadosNota_TabPage2.Text = "Dados do Arquivo"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.lblMotivoDescarte)
        Me.Frame2.Controls.Add(Me.Label5)
        Me.Frame2.Controls.Add(Me.lblDtDescarte)
        Me.Frame2.Controls.Add(Me.lblDataHoraDescarte)
        Me.Frame2.Controls.Add(Me.lblUsuarioDescarte)
        Me.Frame2.Controls.Add(Me.Label1)
        Me.Frame2.Controls.Add(Me.Label36)
        Me.Frame2.Controls.Add(Me.lblUsuarioProcessamento)
        Me.Frame2.Controls.Add(Me.lblUsuarioImportacao)
        Me.Frame2.Controls.Add(Me.Label32)
        Me.Frame2.Controls.Add(Me.Label25)
        Me.Frame2.Controls.Add(Me.lblDtProcessamento)
        Me.Frame2.Controls.Add(Me.Label23)
        Me.Frame2.Controls.Add(Me.lblDtImportacao)
        Me.Frame2.Controls.Add(Me.Label21)
        Me.Frame2.Controls.Add(Me.lblDtArquivo)
        Me.Frame2.Controls.Add(Me.Label19)
        Me.Frame2.Controls.Add(Me.lblSituacaoArquivo)
        Me.Frame2.Controls.Add(Me.Label17)
        Me.Frame2.Controls.Add(Me.lblNomeArquivo)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(9, 8)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(814, 149)
        Me.Frame2.TabIndex = 21
        Me.Frame2.TabStop = False
        '
        'lblMotivoDescarte
        '
        Me.lblMotivoDescarte.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblMotivoDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotivoDescarte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMotivoDescarte.Location = New System.Drawing.Point(145, 100)
        Me.lblMotivoDescarte.Name = "lblMotivoDescarte"
        Me.lblMotivoDescarte.Size = New System.Drawing.Size(657, 13)
        Me.lblMotivoDescarte.TabIndex = 131
        Me.lblMotivoDescarte.UseMnemonic = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(38, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 11)
        Me.Label5.TabIndex = 130
        Me.Label5.Text = "Motivo de Descarte:"
        '
        'lblDtDescarte
        '
        Me.lblDtDescarte.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblDtDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtDescarte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtDescarte.Location = New System.Drawing.Point(672, 80)
        Me.lblDtDescarte.Name = "lblDtDescarte"
        Me.lblDtDescarte.Size = New System.Drawing.Size(129, 13)
        Me.lblDtDescarte.TabIndex = 129
        Me.lblDtDescarte.UseMnemonic = False
        '
        'lblDataHoraDescarte
        '
        Me.lblDataHoraDescarte.BackColor = System.Drawing.SystemColors.Control
        Me.lblDataHoraDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataHoraDescarte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDataHoraDescarte.Location = New System.Drawing.Point(542, 80)
        Me.lblDataHoraDescarte.Name = "lblDataHoraDescarte"
        Me.lblDataHoraDescarte.Size = New System.Drawing.Size(129, 15)
        Me.lblDataHoraDescarte.TabIndex = 128
        Me.lblDataHoraDescarte.Text = "Data e Hora de Descarte:"
        '
        'lblUsuarioDescarte
        '
        Me.lblUsuarioDescarte.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblUsuarioDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioDescarte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUsuarioDescarte.Location = New System.Drawing.Point(145, 80)
        Me.lblUsuarioDescarte.Name = "lblUsuarioDescarte"
        Me.lblUsuarioDescarte.Size = New System.Drawing.Size(301, 13)
        Me.lblUsuarioDescarte.TabIndex = 126
        Me.lblUsuarioDescarte.UseMnemonic = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(36, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 15)
        Me.Label1.TabIndex = 125
        Me.Label1.Text = "Usuário de Descarte:"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.SystemColors.Control
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(6, 60)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(137, 13)
        Me.Label36.TabIndex = 35
        Me.Label36.Text = "Usuário de Processamento:"
        '
        'lblUsuarioProcessamento
        '
        Me.lblUsuarioProcessamento.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblUsuarioProcessamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioProcessamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUsuarioProcessamento.Location = New System.Drawing.Point(145, 60)
        Me.lblUsuarioProcessamento.Name = "lblUsuarioProcessamento"
        Me.lblUsuarioProcessamento.Size = New System.Drawing.Size(301, 13)
        Me.lblUsuarioProcessamento.TabIndex = 34
        Me.lblUsuarioProcessamento.UseMnemonic = False
        '
        'lblUsuarioImportacao
        '
        Me.lblUsuarioImportacao.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblUsuarioImportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUsuarioImportacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUsuarioImportacao.Location = New System.Drawing.Point(145, 39)
        Me.lblUsuarioImportacao.Name = "lblUsuarioImportacao"
        Me.lblUsuarioImportacao.Size = New System.Drawing.Size(301, 13)
        Me.lblUsuarioImportacao.TabIndex = 33
        Me.lblUsuarioImportacao.UseMnemonic = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(26, 39)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(117, 13)
        Me.Label32.TabIndex = 32
        Me.Label32.Text = "Usuário de Importação:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.SystemColors.Control
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(512, 60)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(159, 13)
        Me.Label25.TabIndex = 31
        Me.Label25.Text = "Data e Hora de Processamento:"
        '
        'lblDtProcessamento
        '
        Me.lblDtProcessamento.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblDtProcessamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtProcessamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtProcessamento.Location = New System.Drawing.Point(672, 60)
        Me.lblDtProcessamento.Name = "lblDtProcessamento"
        Me.lblDtProcessamento.Size = New System.Drawing.Size(130, 13)
        Me.lblDtProcessamento.TabIndex = 30
        Me.lblDtProcessamento.UseMnemonic = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(532, 39)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(139, 13)
        Me.Label23.TabIndex = 29
        Me.Label23.Text = "Data e Hora de Importação:"
        '
        'lblDtImportacao
        '
        Me.lblDtImportacao.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblDtImportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtImportacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtImportacao.Location = New System.Drawing.Point(672, 39)
        Me.lblDtImportacao.Name = "lblDtImportacao"
        Me.lblDtImportacao.Size = New System.Drawing.Size(130, 13)
        Me.lblDtImportacao.TabIndex = 28
        Me.lblDtImportacao.UseMnemonic = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(467, 18)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(203, 13)
        Me.Label21.TabIndex = 27
        Me.Label21.Text = "Data e Hora de Recebimento do Arquivo:"
        '
        'lblDtArquivo
        '
        Me.lblDtArquivo.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblDtArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtArquivo.Location = New System.Drawing.Point(672, 18)
        Me.lblDtArquivo.Name = "lblDtArquivo"
        Me.lblDtArquivo.Size = New System.Drawing.Size(130, 13)
        Me.lblDtArquivo.TabIndex = 26
        Me.lblDtArquivo.UseMnemonic = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(37, 121)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(106, 13)
        Me.Label19.TabIndex = 25
        Me.Label19.Text = "Situação do Arquivo:"
        '
        'lblSituacaoArquivo
        '
        Me.lblSituacaoArquivo.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblSituacaoArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacaoArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSituacaoArquivo.Location = New System.Drawing.Point(145, 121)
        Me.lblSituacaoArquivo.Name = "lblSituacaoArquivo"
        Me.lblSituacaoArquivo.Size = New System.Drawing.Size(301, 13)
        Me.lblSituacaoArquivo.TabIndex = 24
        Me.lblSituacaoArquivo.UseMnemonic = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(51, 18)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(92, 13)
        Me.Label17.TabIndex = 23
        Me.Label17.Text = "Nome do Arquivo:"
        '
        'lblNomeArquivo
        '
        Me.lblNomeArquivo.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblNomeArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomeArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNomeArquivo.Location = New System.Drawing.Point(144, 18)
        Me.lblNomeArquivo.Name = "lblNomeArquivo"
        Me.lblNomeArquivo.Size = New System.Drawing.Size(301, 13)
        Me.lblNomeArquivo.TabIndex = 22
        Me.lblNomeArquivo.UseMnemonic = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.trgOcorrencias)
        Me.Frame4.Controls.Add(Me.trgCriticas)
        Me.Frame4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 161)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Size = New System.Drawing.Size(814, 217)
        Me.Frame4.TabIndex = 19
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Criticas e Ocorências"
        '
        'trgOcorrencias
        '
        Me.trgOcorrencias.AutoRedraw = True
        Me.trgOcorrencias.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgOcorrencias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgOcorrencias.KeyPreview = True
        colOcorrencia.Alignment = SUControls.SUGridAlignment.Left
        colOcorrencia.Header = "Ocorrência"
        colOcorrencia.HeaderAlign = SUControls.SUGridAlignment.Left
        colOcorrencia.Mask = "&&&&&"
        colOcorrencia.Scrollbar = SUControls.SUGridScrollBar.None
        colOcorrencia.VListStyle = 0
        colOcorrencia.ZeroIsValid = False
        layoutOcorrencias.Columns.Add(colOcorrencia)
        Me.trgOcorrencias.Layouts.Add(layoutOcorrencias)
        Me.trgOcorrencias.Location = New System.Drawing.Point(40, 122)
        Me.trgOcorrencias.Name = "trgOcorrencias"
        Me.trgOcorrencias.Size = New System.Drawing.Size(737, 88)
        Me.trgOcorrencias.TabIndex = 132
        Me.trgOcorrencias.UserLayout = False
        '
        'trgCriticas
        '
        Me.trgCriticas.AutoRedraw = True
        Me.trgCriticas.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgCriticas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCriticas.HeaderAlign = SUControls.SUGridAlignment.Left
        Me.trgCriticas.HelpContextID = 8
        Me.trgCriticas.InsertEmptyRowOnEnter = True
        Me.trgCriticas.KeyPreview = True
        colCritica.Alignment = SUControls.SUGridAlignment.Left
        colCritica.Header = "Crítica"
        colCritica.HeaderAlign = SUControls.SUGridAlignment.Left
        colCritica.Length = 0
        colCritica.Scrollbar = SUControls.SUGridScrollBar.None
        colCritica.ToolTipType = SUControls.SUGridToolTipType.Auto
        colCritica.VListStyle = 0
        colCritica.Width = 30
        colCritica.ZeroIsValid = False
        layoutCriticas.Columns.Add(colCritica)
        Me.trgCriticas.Layouts.Add(layoutCriticas)
        Me.trgCriticas.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgCriticas.Location = New System.Drawing.Point(39, 24)
        Me.trgCriticas.Name = "trgCriticas"
        Me.trgCriticas.RemoveEmptyRowOnExit = True
        Me.trgCriticas.Size = New System.Drawing.Size(737, 88)
        Me.trgCriticas.TabIndex = 20
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        btnVoltar.AccessKey = "V"
        btnVoltar.CausesValidation = False
        btnVoltar.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        btnVoltar.SeparatorAfter = True
        btnVoltar.Text = "Voltar"
        Me.sbbButtonBar.Buttons.Add(btnVoltar)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(842, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'lblDtEmissao
        '
        Me.lblDtEmissao.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblDtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtEmissao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtEmissao.Location = New System.Drawing.Point(660, 55)
        Me.lblDtEmissao.Name = "lblDtEmissao"
        Me.lblDtEmissao.Size = New System.Drawing.Size(70, 13)
        Me.lblDtEmissao.TabIndex = 4
        Me.lblDtEmissao.UseMnemonic = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(555, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(106, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Data de Emissão:"
        '
        'lblNrNFe
        '
        Me.lblNrNFe.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblNrNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrNFe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrNFe.Location = New System.Drawing.Point(183, 54)
        Me.lblNrNFe.Name = "lblNrNFe"
        Me.lblNrNFe.Size = New System.Drawing.Size(274, 13)
        Me.lblNrNFe.TabIndex = 2
        Me.lblNrNFe.UseMnemonic = False
        '
        'lblNumeroNFe
        '
        Me.lblNumeroNFe.BackColor = System.Drawing.SystemColors.Control
        Me.lblNumeroNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNumeroNFe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNumeroNFe.Location = New System.Drawing.Point(31, 54)
        Me.lblNumeroNFe.Name = "lblNumeroNFe"
        Me.lblNumeroNFe.Size = New System.Drawing.Size(141, 16)
        Me.lblNumeroNFe.TabIndex = 1
        Me.lblNumeroNFe.Text = "Número da NF-e:"
        Me.lblNumeroNFe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmVisualizadorNFe
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(842, 490)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabDadosNota)
        Me.Controls.Add(Me.lblDtEmissao)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblNrNFe)
        Me.Controls.Add(Me.lblNumeroNFe)
        Me.HelpContextID = 414017000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(253, 193)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmVisualizadorNFe"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Visualizador NF-e/NFS-e"
        CType(Me.tabDadosNota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDadosNota.ResumeLayout(False)
        Me.tabDadosNota_TabPage0.ResumeLayout(False)
        Me.frmCalculoImpostoNFSe.ResumeLayout(False)
        Me.frmCalculoImpostoNFSe.PerformLayout()
        Me.frmCalculoImpostoNFe.ResumeLayout(False)
        Me.frmCalculoImpostoNFe.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.fraDadosEmitentePrestador.ResumeLayout(False)
        Me.fraDadosEmitentePrestador.PerformLayout()
        Me.tabDadosNota_TabPage1.ResumeLayout(False)
        Me.frmItensNFe.ResumeLayout(False)
        Me.frmItensNFe.PerformLayout()
        CType(Me.trgItens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmItensNFSe.ResumeLayout(False)
        Me.frmItensNFSe.PerformLayout()
        Me.tabDadosNota_TabPage2.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        CType(Me.trgOcorrencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgCriticas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
