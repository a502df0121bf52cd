Partial Class frmParametrosGerais
    Inherits SUControls.SUForm   

   Private components As System.ComponentModel.IContainer

   <System.Diagnostics.DebuggerStepThrough()>
   Private Sub InitializeComponent()
       Me.components = New System.ComponentModel.Container()
       Me.SSTab = New SUControls.SUSSTab()
       Me.SSTab_TabPage0 = New System.Windows.Forms.TabPage()
       Me.picPagina1 = New SUControls.SUPictureBox()
       Me.ocxTabAssist1 = New SUControls.SUTabAssist()
       Me.Frame3D2 = New SUControls.SUFrame()
       Me.txtVlArredondamentoNota = New SUControls.SUMask()
       Me.Frame3D11 = New SUControls.SUFrame()
       Me.chkExigeMaterialComSaldo = New SUControls.SUCheckBox()
       Me.chkHabilitaEntregaImediata = New SUControls.SUCheckBox()
       Me.optNaoExisteRequisicao = New SUControls.SUOptionButton()
       Me.optExisteRequisicao = New SUControls.SUOptionButton()
       Me.Frame3D9 = New SUControls.SUFrame()
       Me.optExiste = New SUControls.SUOptionButton()
       Me.optNaoExiste = New SUControls.SUOptionButton()
       Me.Frame1 = New SUControls.SUFrame()
       Me.mskcdUF = New SUControls.SUMask()
       Me.mskcdPais = New SUControls.SUMask()
       Me.mskcdMunicipio = New SUControls.SUMask()
       Me.Frame3D1 = New SUControls.SUFrame()
       Me.optOrgaoAno = New SUControls.SUOptionButton()
       Me.optNaoOrgaoAno = New SUControls.SUOptionButton()
       Me.Frame3D3 = New SUControls.SUFrame()
       Me.optFantasia = New SUControls.SUOptionButton()
       Me.optRazao = New SUControls.SUOptionButton()
       Me.optCGCCPF = New SUControls.SUOptionButton()
       Me.fraNovoMaterial = New SUControls.SUFrame()
       Me.optNovoMaterial_001 = New SUControls.SUOptionButton()
       Me.optNovoMaterial_000 = New SUControls.SUOptionButton()
       Me.optNovoMaterial_002 = New SUControls.SUOptionButton()
       Me.mskcdAlmoxarifado = New SUControls.SUMask()
       Me.mskcdOrgao = New SUControls.SUMask()
       Me.mskcdProjeto = New SUControls.SUMask()
       Me.lblDsProjeto = New SUControls.SULabel()
       Me.lblDsOrgao = New SUControls.SULabel()
       Me.lbldsAlmoxarifado = New SUControls.SULabel()
       Me.SSTab_TabPage1 = New System.Windows.Forms.TabPage()
       Me.picPagina2 = New SUControls.SUPictureBox()
       Me.SuTabAssist1 = New SUControls.SUTabAssist()
       Me.mskcdRequisicao = New SUControls.SUMask()
       Me.mskcdRecibo = New SUControls.SUMask()
       Me.mskcdDevRequisicao = New SUControls.SUMask()
       Me.mskcdDevNota = New SUControls.SUMask()
       Me.mskcdTransferencia = New SUControls.SUMask()
       Me.mskcdPedido = New SUControls.SUMask()
       Me.mskcdAcerto = New SUControls.SUMask()
       Me.mskcdEtiquetaMaterial = New SUControls.SUMask()
       Me.mskcdRequisicaoBens = New SUControls.SUMask()
       Me.mskcdRequisicaoObras = New SUControls.SUMask()
       Me.mskcdPedidoBens = New SUControls.SUMask()
       Me.mskcdPedidoObras = New SUControls.SUMask()
       Me.mskNotaRecebimento = New SUControls.SUMask()
       Me.lblNotaRecebimento = New SUControls.SULabel()
       Me.lblnmPedidoObras = New SUControls.SULabel()
       Me.lblnmPedidoBens = New SUControls.SULabel()
       Me.lblnmRequisicaoObras = New SUControls.SULabel()
       Me.lblnmRequisicaoBens = New SUControls.SULabel()
       Me.lblnmEtiquetaMaterial = New SUControls.SULabel()
       Me.lblnmAcerto = New SUControls.SULabel()
       Me.lblnmPedido = New SUControls.SULabel()
       Me.lblnmTransferencia = New SUControls.SULabel()
       Me.lblnmDevNota = New SUControls.SULabel()
       Me.lblnmDevRequisicao = New SUControls.SULabel()
       Me.lblnmRecibo = New SUControls.SULabel()
       Me.lblnmRequisicao = New SUControls.SULabel()
       Me.Label15 = New SUControls.SULabel()
       Me.Label19 = New SUControls.SULabel()
       Me.Label21 = New SUControls.SULabel()
       Me.SSTab_TabPage2 = New System.Windows.Forms.TabPage()
       Me.picPagina3 = New SUControls.SUPictureBox()
       Me.FraNumeracao2 = New SUControls.SUFrame()
       Me.SuTabAssist2 = New SUControls.SUTabAssist()
       Me.trgNotaRecebimento = New SUControls.SUGrid()
       Me.mskAno = New SUControls.SUMask()
       Me.chkNotaRecebimento = New SUControls.SUCheckBox()
       Me.FraNumeracao1 = New SUControls.SUFrame()
       Me.Frame18 = New SUControls.SUFrame()
       Me.optTransferenciaGeral = New SUControls.SUOptionButton()
       Me.optTransferenciaAno = New SUControls.SUOptionButton()
       Me.Frame17 = New SUControls.SUFrame()
       Me.optPedidoGeral = New SUControls.SUOptionButton()
       Me.optPedidoAno = New SUControls.SUOptionButton()
       Me.Frame16 = New SUControls.SUFrame()
       Me.optReciboGeral = New SUControls.SUOptionButton()
       Me.optReciboAno = New SUControls.SUOptionButton()
       Me.Frame15 = New SUControls.SUFrame()
       Me.optAcertoGeral = New SUControls.SUOptionButton()
       Me.optAcertoAno = New SUControls.SUOptionButton()
       Me.Frame14 = New SUControls.SUFrame()
       Me.optDevNotaGeral = New SUControls.SUOptionButton()
       Me.optDevNotaAno = New SUControls.SUOptionButton()
       Me.Frame13 = New SUControls.SUFrame()
       Me.optDevRequisicaoGeral = New SUControls.SUOptionButton()
       Me.optDevRequisicaoAno = New SUControls.SUOptionButton()
       Me.Frame12 = New SUControls.SUFrame()
       Me.optRequisicaoAno = New SUControls.SUOptionButton()
       Me.optRequisicaoGeral = New SUControls.SUOptionButton()
       Me.lblTransferencia = New SUControls.SULabel()
       Me.lblPedidoCompra = New SUControls.SULabel()
       Me.lblReciboEntrega = New SUControls.SULabel()
       Me.lblAcertoInventario = New SUControls.SULabel()
       Me.lblDevolucaoNota = New SUControls.SULabel()
       Me.lblDevolucaoRequisicao = New SUControls.SULabel()
       Me.lblRequisicao = New SUControls.SULabel()
       Me.SSTab_TabPage3 = New System.Windows.Forms.TabPage()
       Me.SuTabAssist3 = New SUControls.SUTabAssist()
       Me.picPaginaImpressao = New SUControls.SUPictureBox()
       Me.Frame19 = New SUControls.SUFrame()
       Me.optFormataNotaRecebimento = New SUControls.SUOptionButton()
       Me.optImprimeNotaRecebimento = New SUControls.SUOptionButton()
       Me.optNaoImprimeNotaRecebimento = New SUControls.SUOptionButton()
       Me.Frame8 = New SUControls.SUFrame()
       Me.optImprimeTransferencia = New SUControls.SUOptionButton()
       Me.optFormataTransferencia = New SUControls.SUOptionButton()
       Me.optNaoImprimeTransferencia = New SUControls.SUOptionButton()
       Me.Frame3 = New SUControls.SUFrame()
       Me.optImprimeReciboAp = New SUControls.SUOptionButton()
       Me.optFormataReciboAp = New SUControls.SUOptionButton()
       Me.optNaoImprimeReciboAp = New SUControls.SUOptionButton()
       Me.Frame10 = New SUControls.SUFrame()
       Me.optImprimeAcerto = New SUControls.SUOptionButton()
       Me.optFormataAcerto = New SUControls.SUOptionButton()
       Me.optNaoImprimeAcerto = New SUControls.SUOptionButton()
       Me.Frame9 = New SUControls.SUFrame()
       Me.optImprimePedido = New SUControls.SUOptionButton()
       Me.optFormataPedido = New SUControls.SUOptionButton()
       Me.optNaoImprimePedido = New SUControls.SUOptionButton()
       Me.Frame7 = New SUControls.SUFrame()
       Me.optImprimeDevolucaoNota = New SUControls.SUOptionButton()
       Me.optFormataDevolucaoNota = New SUControls.SUOptionButton()
       Me.optNaoImprimeDevolucaoNota = New SUControls.SUOptionButton()
       Me.Frame6 = New SUControls.SUFrame()
       Me.optImprimeDevolucaoReq = New SUControls.SUOptionButton()
       Me.optFormataDevolucaoReq = New SUControls.SUOptionButton()
       Me.optNaoImprimeDevolucaoReq = New SUControls.SUOptionButton()
       Me.Frame5 = New SUControls.SUFrame()
       Me.optImprimeRecibo = New SUControls.SUOptionButton()
       Me.optFormataRecibo = New SUControls.SUOptionButton()
       Me.optNaoImprimeRecibo = New SUControls.SUOptionButton()
       Me.Frame4 = New SUControls.SUFrame()
       Me.optImprimeRequisicao = New SUControls.SUOptionButton()
       Me.optFormataRequisicao = New SUControls.SUOptionButton()
       Me.optNaoImprimeRequisicao = New SUControls.SUOptionButton()
       Me.Frame2 = New SUControls.SUFrame()
       Me.optImprimeReqAp = New SUControls.SUOptionButton()
       Me.optFormataRequisicaoAp = New SUControls.SUOptionButton()
       Me.optNaoImprimeReqAp = New SUControls.SUOptionButton()
       Me.SSTab_TabPage4 = New System.Windows.Forms.TabPage()
       Me.SuTabAssist4 = New SUControls.SUTabAssist()
       Me.picPagina4 = New SUControls.SUPictureBox()
       Me.txtFoco = New SUControls.SUTextBox()
       Me.fraClassificacao = New SUControls.SUFrame()
       Me.TxtConverteObras = New SUControls.SUMask()
       Me.TxtConverteBens = New SUControls.SUMask()
       Me.txtConverteMat = New SUControls.SUMask()
       Me.txtObrasServico = New SUControls.SUMask()
       Me.txtBensPatr = New SUControls.SUMask()
       Me.txtMaterialConsumo = New SUControls.SUMask()
       Me.fraLocalFisico = New SUControls.SUFrame()
       Me.TxtConverteLocalFisico = New SUControls.SUMask()
       Me.txtLocalFisico = New SUControls.SUMask()
       Me.fraOrgaoRequisitante = New SUControls.SUFrame()
       Me.TxtConverteOrgao = New SUControls.SUMask()
       Me.txtOrgao = New SUControls.SUMask()
       Me.SSTab_TabPage5 = New System.Windows.Forms.TabPage()
       Me.SuTabAssist5 = New SUControls.SUTabAssist()
       Me.picPagina5 = New SUControls.SUPictureBox()
       Me.txtCNPJ = New SUControls.SUMask()
       Me.txtEndereco = New SUControls.SUMask()
       Me.txtMunicipio = New SUControls.SUMask()
       Me.txtUF = New SUControls.SUMask()
       Me.txtEntidade = New SUControls.SUMask()
       Me.SSTab_TabPage6 = New System.Windows.Forms.TabPage()
       Me.picPagina6 = New SUControls.SUPictureBox()
       Me.SuTabAssist6 = New SUControls.SUTabAssist()
       Me.fraImportacao = New SUControls.SUFrame()
       Me.chkValidaNFe = New SUControls.SUCheckBox()
       Me.fraPastaArmazenamento = New SUControls.SUFrame()
       Me.mskNFe = New SUControls.SUMask()
       Me.mskNFSe = New SUControls.SUMask()
       Me.SSTab_TabPage7 = New System.Windows.Forms.TabPage()
       Me.fraControleUsuarioOrgao = New SUControls.SUFrame()
       Me.chkControlaUsuarioOrgao = New SUControls.SUCheckBox()
       Me.Frame11 = New SUControls.SUFrame()
       Me.ChkPermiteClassificacaoDif = New SUControls.SUCheckBox()
       Me.FraSelecaoAutorizacaoCompra = New SUControls.SUFrame()
       Me.OptPedidoCompra = New SUControls.SUOptionButton()
       Me.optAutorizacaoCompra = New SUControls.SUOptionButton()
       Me.Frame20 = New SUControls.SUFrame()
       Me.chkProcessoLicitatorio = New SUControls.SUCheckBox()
       Me.Line1 = New SUControls.SULine()
       Me.sbbButtonBar = New SUControls.SUButtonBar()
       Me.SuFrame1 = New SUControls.SUFrame()
       Me.optImprimeNotaCompraAp = New SUControls.SUOptionButton()
       Me.optNaoImprimeNotaCompraAp = New SUControls.SUOptionButton()
       CType(Me.SSTab, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.SSTab.SuspendLayout()
       Me.SSTab_TabPage0.SuspendLayout()
       CType(Me.picPagina1, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.picPagina1.SuspendLayout()
       Me.Frame3D2.SuspendLayout()
       CType(Me.txtVlArredondamentoNota, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.Frame3D11.SuspendLayout()
       Me.Frame3D9.SuspendLayout()
       Me.Frame1.SuspendLayout()
       CType(Me.mskcdUF, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdPais, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.Frame3D1.SuspendLayout()
       Me.Frame3D3.SuspendLayout()
       Me.fraNovoMaterial.SuspendLayout()
       CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.SSTab_TabPage1.SuspendLayout()
       CType(Me.picPagina2, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.picPagina2.SuspendLayout()
       CType(Me.mskcdRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdRecibo, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdDevRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdDevNota, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdTransferencia, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdPedido, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdAcerto, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdEtiquetaMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdRequisicaoBens, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdRequisicaoObras, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdPedidoBens, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskcdPedidoObras, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskNotaRecebimento, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.SSTab_TabPage2.SuspendLayout()
       CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.picPagina3.SuspendLayout()
       Me.FraNumeracao2.SuspendLayout()
       CType(Me.trgNotaRecebimento, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskAno, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.FraNumeracao1.SuspendLayout()
       Me.Frame18.SuspendLayout()
       Me.Frame17.SuspendLayout()
       Me.Frame16.SuspendLayout()
       Me.Frame15.SuspendLayout()
       Me.Frame14.SuspendLayout()
       Me.Frame13.SuspendLayout()
       Me.Frame12.SuspendLayout()
       Me.SSTab_TabPage3.SuspendLayout()
       CType(Me.picPaginaImpressao, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.picPaginaImpressao.SuspendLayout()
       Me.Frame19.SuspendLayout()
       Me.Frame8.SuspendLayout()
       Me.Frame3.SuspendLayout()
       Me.Frame10.SuspendLayout()
       Me.Frame9.SuspendLayout()
       Me.Frame7.SuspendLayout()
       Me.Frame6.SuspendLayout()
       Me.Frame5.SuspendLayout()
       Me.Frame4.SuspendLayout()
       Me.Frame2.SuspendLayout()
       Me.SSTab_TabPage4.SuspendLayout()
       CType(Me.picPagina4, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.picPagina4.SuspendLayout()
       Me.fraClassificacao.SuspendLayout()
       CType(Me.TxtConverteObras, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.TxtConverteBens, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtConverteMat, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtObrasServico, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtBensPatr, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtMaterialConsumo, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.fraLocalFisico.SuspendLayout()
       CType(Me.TxtConverteLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.fraOrgaoRequisitante.SuspendLayout()
       CType(Me.TxtConverteOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.SSTab_TabPage5.SuspendLayout()
       CType(Me.picPagina5, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.picPagina5.SuspendLayout()
       CType(Me.txtCNPJ, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtEndereco, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtUF, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.txtEntidade, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.SSTab_TabPage6.SuspendLayout()
       CType(Me.picPagina6, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.picPagina6.SuspendLayout()
       Me.fraImportacao.SuspendLayout()
       Me.fraPastaArmazenamento.SuspendLayout()
       CType(Me.mskNFe, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.mskNFSe, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.SSTab_TabPage7.SuspendLayout()
       Me.fraControleUsuarioOrgao.SuspendLayout()
       Me.Frame11.SuspendLayout()
       Me.FraSelecaoAutorizacaoCompra.SuspendLayout()
       Me.Frame20.SuspendLayout()
       CType(Me.Line1, System.ComponentModel.ISupportInitialize).BeginInit()
       CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
       Me.SuFrame1.SuspendLayout()
       Me.SuspendLayout()
       Me.SSTab.Controls.Add(Me.SSTab_TabPage0)
       Me.SSTab.Controls.Add(Me.SSTab_TabPage1)
       Me.SSTab.Controls.Add(Me.SSTab_TabPage2)
       Me.SSTab.Controls.Add(Me.SSTab_TabPage3)
       Me.SSTab.Controls.Add(Me.SSTab_TabPage4)
       Me.SSTab.Controls.Add(Me.SSTab_TabPage5)
       Me.SSTab.Controls.Add(Me.SSTab_TabPage6)
       Me.SSTab.Controls.Add(Me.SSTab_TabPage7)
       Me.SSTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.SSTab.ItemSize = New System.Drawing.Size(62, 20)
       Me.SSTab.Location = New System.Drawing.Point(3, 40)
       Me.SSTab.Multiline = True
       Me.SSTab.Name = "SSTab"
       Me.SSTab.SelectedIndex = 0
       Me.SSTab.ShowToolTips = True
       Me.SSTab.Size = New System.Drawing.Size(740, 369)
       Me.SSTab.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
       Me.SSTab.Tab = CType(5, Short)
       Me.SSTab.TabCaptionAlignment = System.Drawing.StringAlignment.Center
       Me.SSTab.TabIndex = 1
       Me.SSTab.TabMaxWidth = 0!
       Me.SSTab.TabStop = False
       Me.SSTab_TabPage0.BackColor = System.Drawing.SystemColors.Control
       Me.SSTab_TabPage0.Controls.Add(Me.picPagina1)
       Me.SSTab_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.SSTab_TabPage0.Location = New System.Drawing.Point(4, 24)
       Me.SSTab_TabPage0.Name = "SSTab_TabPage0"
       Me.SSTab_TabPage0.Size = New System.Drawing.Size(732, 341)
       Me.SSTab_TabPage0.TabIndex = 0
       Me.SSTab_TabPage0.Text = "Dados gerais"
       Me.picPagina1.BackColor = System.Drawing.SystemColors.Control
       Me.picPagina1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
       Me.picPagina1.Controls.Add(Me.ocxTabAssist1)
       Me.picPagina1.Controls.Add(Me.Frame3D2)
       Me.picPagina1.Controls.Add(Me.Frame3D11)
       Me.picPagina1.Controls.Add(Me.Frame3D9)
       Me.picPagina1.Controls.Add(Me.Frame1)
       Me.picPagina1.Controls.Add(Me.Frame3D1)
       Me.picPagina1.Controls.Add(Me.Frame3D3)
       Me.picPagina1.Controls.Add(Me.fraNovoMaterial)
       Me.picPagina1.Controls.Add(Me.mskcdAlmoxarifado)
       Me.picPagina1.Controls.Add(Me.mskcdOrgao)
       Me.picPagina1.Controls.Add(Me.mskcdProjeto)
       Me.picPagina1.Controls.Add(Me.lblDsProjeto)
       Me.picPagina1.Controls.Add(Me.lblDsOrgao)
       Me.picPagina1.Controls.Add(Me.lbldsAlmoxarifado)
       Me.picPagina1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.picPagina1.ForeColor = System.Drawing.SystemColors.Control
       Me.picPagina1.Location = New System.Drawing.Point(42, 7)
       Me.picPagina1.Name = "picPagina1"
       Me.picPagina1.Size = New System.Drawing.Size(631, 293)
       Me.picPagina1.TabIndex = 0
       Me.ocxTabAssist1.BackColor = System.Drawing.SystemColors.ControlDark
       Me.ocxTabAssist1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.ocxTabAssist1.ForeColor = System.Drawing.SystemColors.ControlText
       Me.ocxTabAssist1.Location = New System.Drawing.Point(568, 269)
       Me.ocxTabAssist1.Name = "ocxTabAssist1"
       Me.ocxTabAssist1.Size = New System.Drawing.Size(52, 13)
       Me.ocxTabAssist1.TabIndex = 11
       Me.ocxTabAssist1.TabObject = "SSTab"
       Me.ocxTabAssist1.TabPage = CType(0, Short)
       Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
       Me.Frame3D2.Controls.Add(Me.txtVlArredondamentoNota)
       Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
       Me.Frame3D2.Location = New System.Drawing.Point(9, 85)
       Me.Frame3D2.Name = "Frame3D2"
       Me.Frame3D2.Size = New System.Drawing.Size(173, 49)
       Me.Frame3D2.TabIndex = 3
       Me.Frame3D2.TabStop = False
       Me.Frame3D2.Text = "Arredondamento da Nota Fiscal"
       Me.txtVlArredondamentoNota.Alignment = SUControls.SUMaskAlignment.Right
       Me.txtVlArredondamentoNota.Caption = "Aceitar Até:"
       Me.txtVlArredondamentoNota.ConsiderNullAsZero = False
       Me.txtVlArredondamentoNota.DataType = SUControls.SUMaskDataType.Numeric
       Me.txtVlArredondamentoNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.txtVlArredondamentoNota.HelpContextID = 19
       Me.txtVlArredondamentoNota.KeyPreview = True
       Me.txtVlArredondamentoNota.Location = New System.Drawing.Point(8, 20)
       Me.txtVlArredondamentoNota.Mask = "###0,00"
       Me.txtVlArredondamentoNota.Name = "txtVlArredondamentoNota"
       Me.txtVlArredondamentoNota.Size = New System.Drawing.Size(153, 20)
       Me.txtVlArredondamentoNota.TabIndex = 0
       Me.txtVlArredondamentoNota.Tag = "N 10, 2"
       Me.Frame3D11.BackColor = System.Drawing.SystemColors.Control
       Me.Frame3D11.Controls.Add(Me.chkExigeMaterialComSaldo)
       Me.Frame3D11.Controls.Add(Me.chkHabilitaEntregaImediata)
       Me.Frame3D11.Controls.Add(Me.optNaoExisteRequisicao)
       Me.Frame3D11.Controls.Add(Me.optExisteRequisicao)
       Me.Frame3D11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.Frame3D11.ForeColor = System.Drawing.SystemColors.ControlText
       Me.Frame3D11.Location = New System.Drawing.Point(188, 8)
       Me.Frame3D11.Name = "Frame3D11"
       Me.Frame3D11.Size = New System.Drawing.Size(188, 70)
       Me.Frame3D11.TabIndex = 1
       Me.Frame3D11.TabStop = False
       Me.Frame3D11.Text = "Requisição Pendente"
       Me.chkExigeMaterialComSaldo.BackColor = System.Drawing.SystemColors.Control
       Me.chkExigeMaterialComSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.chkExigeMaterialComSaldo.ForeColor = System.Drawing.SystemColors.ControlText
       Me.chkExigeMaterialComSaldo.HelpContextID = 90
       Me.chkExigeMaterialComSaldo.Location = New System.Drawing.Point(24, 49)
       Me.chkExigeMaterialComSaldo.Name = "chkExigeMaterialComSaldo"
       Me.chkExigeMaterialComSaldo.Size = New System.Drawing.Size(145, 18)
       Me.chkExigeMaterialComSaldo.TabIndex = 3
       Me.chkExigeMaterialComSaldo.Text = "Exige Material com Saldo"
       Me.chkExigeMaterialComSaldo.UseVisualStyleBackColor = False
       Me.chkHabilitaEntregaImediata.BackColor = System.Drawing.SystemColors.Control
       Me.chkHabilitaEntregaImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.chkHabilitaEntregaImediata.ForeColor = System.Drawing.SystemColors.ControlText
       Me.chkHabilitaEntregaImediata.HelpContextID = 90
       Me.chkHabilitaEntregaImediata.Location = New System.Drawing.Point(24, 32)
       Me.chkHabilitaEntregaImediata.Name = "chkHabilitaEntregaImediata"
       Me.chkHabilitaEntregaImediata.Size = New System.Drawing.Size(145, 16)
       Me.chkHabilitaEntregaImediata.TabIndex = 2
       Me.chkHabilitaEntregaImediata.Text = "&Habilita entrega imediata"
       Me.chkHabilitaEntregaImediata.UseVisualStyleBackColor = False
       Me.optNaoExisteRequisicao.BackColor = System.Drawing.SystemColors.Control
       Me.optNaoExisteRequisicao.Checked = True
       Me.optNaoExisteRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optNaoExisteRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optNaoExisteRequisicao.HelpContextID = 20
       Me.optNaoExisteRequisicao.Location = New System.Drawing.Point(88, 16)
       Me.optNaoExisteRequisicao.Name = "optNaoExisteRequisicao"
       Me.optNaoExisteRequisicao.Size = New System.Drawing.Size(86, 20)
       Me.optNaoExisteRequisicao.TabIndex = 0
       Me.optNaoExisteRequisicao.TabStop = True
       Me.optNaoExisteRequisicao.Text = "Não controla"
       Me.optNaoExisteRequisicao.UseVisualStyleBackColor = False
       Me.optExisteRequisicao.BackColor = System.Drawing.SystemColors.Control
       Me.optExisteRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optExisteRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optExisteRequisicao.HelpContextID = 20
       Me.optExisteRequisicao.Location = New System.Drawing.Point(8, 16)
       Me.optExisteRequisicao.Name = "optExisteRequisicao"
       Me.optExisteRequisicao.Size = New System.Drawing.Size(80, 20)
       Me.optExisteRequisicao.TabIndex = 1
       Me.optExisteRequisicao.TabStop = True
       Me.optExisteRequisicao.Text = "Controla"
       Me.optExisteRequisicao.UseVisualStyleBackColor = False
       Me.Frame3D9.BackColor = System.Drawing.SystemColors.Control
       Me.Frame3D9.Controls.Add(Me.optExiste)
       Me.Frame3D9.Controls.Add(Me.optNaoExiste)
       Me.Frame3D9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.Frame3D9.ForeColor = System.Drawing.SystemColors.ControlText
       Me.Frame3D9.Location = New System.Drawing.Point(8, 8)
       Me.Frame3D9.Name = "Frame3D9"
       Me.Frame3D9.Size = New System.Drawing.Size(173, 50)
       Me.Frame3D9.TabIndex = 0
       Me.Frame3D9.TabStop = False
       Me.Frame3D9.Text = "Aplicação Imediata"
       Me.optExiste.BackColor = System.Drawing.SystemColors.Control
       Me.optExiste.Checked = True
       Me.optExiste.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optExiste.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optExiste.HelpContextID = 15
       Me.optExiste.Location = New System.Drawing.Point(10, 19)
       Me.optExiste.Name = "optExiste"
       Me.optExiste.Size = New System.Drawing.Size(62, 20)
       Me.optExiste.TabIndex = 0
       Me.optExiste.TabStop = True
       Me.optExiste.Text = "Utiliza"
       Me.optExiste.UseVisualStyleBackColor = False
       Me.optNaoExiste.BackColor = System.Drawing.SystemColors.Control
       Me.optNaoExiste.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optNaoExiste.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optNaoExiste.HelpContextID = 15
       Me.optNaoExiste.Location = New System.Drawing.Point(84, 20)
       Me.optNaoExiste.Name = "optNaoExiste"
       Me.optNaoExiste.Size = New System.Drawing.Size(76, 20)
       Me.optNaoExiste.TabIndex = 1
       Me.optNaoExiste.TabStop = True
       Me.optNaoExiste.Text = "Não utiliza"
       Me.optNaoExiste.UseVisualStyleBackColor = False
       Me.Frame1.BackColor = System.Drawing.SystemColors.Control
       Me.Frame1.Controls.Add(Me.mskcdUF)
       Me.Frame1.Controls.Add(Me.mskcdPais)
       Me.Frame1.Controls.Add(Me.mskcdMunicipio)
       Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
       Me.Frame1.Location = New System.Drawing.Point(9, 137)
       Me.Frame1.Name = "Frame1"
       Me.Frame1.Size = New System.Drawing.Size(421, 69)
       Me.Frame1.TabIndex = 5
       Me.Frame1.TabStop = False
       Me.Frame1.Text = "Endereço"
       Me.mskcdUF.Caption = "UF:"
       Me.mskcdUF.ConsiderNullAsZero = False
       Me.mskcdUF.DataType = SUControls.SUMaskDataType.Numeric
       Me.mskcdUF.DescriptionLength = 3
       Me.mskcdUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.mskcdUF.HelpButton = True
       Me.mskcdUF.HelpContextID = 2
       Me.mskcdUF.KeyPreview = True
       Me.mskcdUF.Location = New System.Drawing.Point(302, 16)
       Me.mskcdUF.Mask = "##"
       Me.mskcdUF.Name = "mskcdUF"
       Me.mskcdUF.Scrollbars = SUControls.SUMaskScrollbars.Auto
       Me.mskcdUF.Size = New System.Drawing.Size(111, 20)
       Me.mskcdUF.TabIndex = 1
       Me.mskcdPais.Caption = "País:"
       Me.mskcdPais.ConsiderNullAsZero = False
       Me.mskcdPais.DataType = SUControls.SUMaskDataType.Numeric
       Me.mskcdPais.DescriptionLength = 14
       Me.mskcdPais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.mskcdPais.HelpButton = True
       Me.mskcdPais.HelpContextID = 1
       Me.mskcdPais.KeyPreview = True
       Me.mskcdPais.Location = New System.Drawing.Point(32, 16)
       Me.mskcdPais.Mask = "####"
       Me.mskcdPais.Name = "mskcdPais"
       Me.mskcdPais.Scrollbars = SUControls.SUMaskScrollbars.Auto
       Me.mskcdPais.Size = New System.Drawing.Size(260, 20)
       Me.mskcdPais.TabIndex = 0
       Me.mskcdMunicipio.Caption = "Município:"
       Me.mskcdMunicipio.ConsiderNullAsZero = False
       Me.mskcdMunicipio.DataType = SUControls.SUMaskDataType.Numeric
       Me.mskcdMunicipio.DescriptionLength = 25
       Me.mskcdMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.mskcdMunicipio.HelpButton = True
       Me.mskcdMunicipio.HelpContextID = 3
       Me.mskcdMunicipio.KeyPreview = True
       Me.mskcdMunicipio.Location = New System.Drawing.Point(8, 39)
       Me.mskcdMunicipio.Mask = "#####"
       Me.mskcdMunicipio.Name = "mskcdMunicipio"
       Me.mskcdMunicipio.Scrollbars = SUControls.SUMaskScrollbars.Auto
       Me.mskcdMunicipio.Size = New System.Drawing.Size(405, 20)
       Me.mskcdMunicipio.TabIndex = 2
       Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
       Me.Frame3D1.Controls.Add(Me.optOrgaoAno)
       Me.Frame3D1.Controls.Add(Me.optNaoOrgaoAno)
       Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
       Me.Frame3D1.Location = New System.Drawing.Point(382, 9)
       Me.Frame3D1.Name = "Frame3D1"
       Me.Frame3D1.Size = New System.Drawing.Size(193, 48)
       Me.Frame3D1.TabIndex = 2
       Me.Frame3D1.TabStop = False
       Me.Frame3D1.Text = "Órgão por Ano"
       Me.optOrgaoAno.BackColor = System.Drawing.SystemColors.Control
       Me.optOrgaoAno.Checked = True
       Me.optOrgaoAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optOrgaoAno.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optOrgaoAno.HelpContextID = 15
       Me.optOrgaoAno.Location = New System.Drawing.Point(8, 16)
       Me.optOrgaoAno.Name = "optOrgaoAno"
       Me.optOrgaoAno.Size = New System.Drawing.Size(80, 20)
       Me.optOrgaoAno.TabIndex = 0
       Me.optOrgaoAno.TabStop = True
       Me.optOrgaoAno.Text = "Controla"
       Me.optOrgaoAno.UseVisualStyleBackColor = False
       Me.optNaoOrgaoAno.BackColor = System.Drawing.SystemColors.Control
       Me.optNaoOrgaoAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optNaoOrgaoAno.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optNaoOrgaoAno.HelpContextID = 15
       Me.optNaoOrgaoAno.Location = New System.Drawing.Point(88, 16)
       Me.optNaoOrgaoAno.Name = "optNaoOrgaoAno"
       Me.optNaoOrgaoAno.Size = New System.Drawing.Size(101, 20)
       Me.optNaoOrgaoAno.TabIndex = 1
       Me.optNaoOrgaoAno.TabStop = True
       Me.optNaoOrgaoAno.Text = "Não controla"
       Me.optNaoOrgaoAno.UseVisualStyleBackColor = False
       Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
       Me.Frame3D3.Controls.Add(Me.optFantasia)
       Me.Frame3D3.Controls.Add(Me.optRazao)
       Me.Frame3D3.Controls.Add(Me.optCGCCPF)
       Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
       Me.Frame3D3.Location = New System.Drawing.Point(189, 85)
       Me.Frame3D3.Name = "Frame3D3"
       Me.Frame3D3.Size = New System.Drawing.Size(388, 49)
       Me.Frame3D3.TabIndex = 4
       Me.Frame3D3.TabStop = False
       Me.Frame3D3.Text = "Janela de Consulta de Fornecedor"
       Me.optFantasia.BackColor = System.Drawing.SystemColors.Control
       Me.optFantasia.Checked = True
       Me.optFantasia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optFantasia.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optFantasia.HelpContextID = 34
       Me.optFantasia.Location = New System.Drawing.Point(8, 20)
       Me.optFantasia.Name = "optFantasia"
       Me.optFantasia.Size = New System.Drawing.Size(100, 20)
       Me.optFantasia.TabIndex = 0
       Me.optFantasia.TabStop = True
       Me.optFantasia.Text = "Nome fantasia"
       Me.optFantasia.UseVisualStyleBackColor = False
       Me.optRazao.BackColor = System.Drawing.SystemColors.Control
       Me.optRazao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optRazao.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optRazao.HelpContextID = 34
       Me.optRazao.Location = New System.Drawing.Point(108, 20)
       Me.optRazao.Name = "optRazao"
       Me.optRazao.Size = New System.Drawing.Size(97, 20)
       Me.optRazao.TabIndex = 1
       Me.optRazao.TabStop = True
       Me.optRazao.Text = "Razão social"
       Me.optRazao.UseVisualStyleBackColor = False
       Me.optCGCCPF.BackColor = System.Drawing.SystemColors.Control
       Me.optCGCCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optCGCCPF.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optCGCCPF.HelpContextID = 34
       Me.optCGCCPF.Location = New System.Drawing.Point(206, 20)
       Me.optCGCCPF.Name = "optCGCCPF"
       Me.optCGCCPF.Size = New System.Drawing.Size(173, 20)
       Me.optCGCCPF.TabIndex = 2
       Me.optCGCCPF.TabStop = True
       Me.optCGCCPF.Text = "CNPJ/CPF/Doc. Estrangeiro"
       Me.optCGCCPF.UseVisualStyleBackColor = False
       Me.fraNovoMaterial.BackColor = System.Drawing.SystemColors.Control
       Me.fraNovoMaterial.Controls.Add(Me.optNovoMaterial_001)
       Me.fraNovoMaterial.Controls.Add(Me.optNovoMaterial_000)
       Me.fraNovoMaterial.Controls.Add(Me.optNovoMaterial_002)
       Me.fraNovoMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.fraNovoMaterial.ForeColor = System.Drawing.SystemColors.ControlText
       Me.fraNovoMaterial.Location = New System.Drawing.Point(437, 137)
       Me.fraNovoMaterial.Name = "fraNovoMaterial"
       Me.fraNovoMaterial.Size = New System.Drawing.Size(141, 70)
       Me.fraNovoMaterial.TabIndex = 6
       Me.fraNovoMaterial.TabStop = False
       Me.fraNovoMaterial.Text = "Código de Novo Produto"
       Me.optNovoMaterial_001.BackColor = System.Drawing.SystemColors.Control
       Me.optNovoMaterial_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optNovoMaterial_001.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optNovoMaterial_001.HelpContextID = 35
       Me.optNovoMaterial_001.Location = New System.Drawing.Point(8, 32)
       Me.optNovoMaterial_001.Name = "optNovoMaterial_001"
       Me.optNovoMaterial_001.Size = New System.Drawing.Size(126, 16)
       Me.optNovoMaterial_001.TabIndex = 1
       Me.optNovoMaterial_001.TabStop = True
       Me.optNovoMaterial_001.Text = "Primeiro livre"
       Me.optNovoMaterial_001.UseVisualStyleBackColor = False
       Me.optNovoMaterial_000.BackColor = System.Drawing.SystemColors.Control
       Me.optNovoMaterial_000.Checked = True
       Me.optNovoMaterial_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optNovoMaterial_000.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optNovoMaterial_000.HelpContextID = 35
       Me.optNovoMaterial_000.Location = New System.Drawing.Point(8, 15)
       Me.optNovoMaterial_000.Name = "optNovoMaterial_000"
       Me.optNovoMaterial_000.Size = New System.Drawing.Size(129, 17)
       Me.optNovoMaterial_000.TabIndex = 0
       Me.optNovoMaterial_000.TabStop = True
       Me.optNovoMaterial_000.Text = "A partir do último"
       Me.optNovoMaterial_000.UseVisualStyleBackColor = False
       Me.optNovoMaterial_002.BackColor = System.Drawing.SystemColors.Control
       Me.optNovoMaterial_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.optNovoMaterial_002.ForeColor = System.Drawing.SystemColors.ControlText
       Me.optNovoMaterial_002.HelpContextID = 35
       Me.optNovoMaterial_002.Location = New System.Drawing.Point(8, 47)
       Me.optNovoMaterial_002.Name = "optNovoMaterial_002"
       Me.optNovoMaterial_002.Size = New System.Drawing.Size(94, 16)
       Me.optNovoMaterial_002.TabIndex = 2
       Me.optNovoMaterial_002.TabStop = True
       Me.optNovoMaterial_002.Text = "Manual"
       Me.optNovoMaterial_002.UseVisualStyleBackColor = False
       Me.mskcdAlmoxarifado.Caption = "Almoxarifado Padrão:"
       Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
       Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
       Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.mskcdAlmoxarifado.HelpButton = True
       Me.mskcdAlmoxarifado.HelpContextID = 30
       Me.mskcdAlmoxarifado.KeyPreview = True
       Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(25, 217)
       Me.mskcdAlmoxarifado.Mask = "###0"
       Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
       Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Auto
       Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(192, 20)
       Me.mskcdAlmoxarifado.TabIndex = 7
       Me.mskcdOrgao.Caption = "Órgão Padrão:"
       Me.mskcdOrgao.ConsiderNullAsZero = False
       Me.mskcdOrgao.DataType = SUControls.SUMaskDataType.Numeric
       Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.mskcdOrgao.HelpButton = True
       Me.mskcdOrgao.HelpContextID = 31
       Me.mskcdOrgao.KeyPreview = True
       Me.mskcdOrgao.Location = New System.Drawing.Point(53, 241)
       Me.mskcdOrgao.Mask = "######0"
       Me.mskcdOrgao.Name = "mskcdOrgao"
       Me.mskcdOrgao.Scrollbars = SUControls.SUMaskScrollbars.Auto
       Me.mskcdOrgao.Size = New System.Drawing.Size(164, 20)
       Me.mskcdOrgao.TabIndex = 8
       Me.mskcdProjeto.Caption = "Projeto Padrão:"
       Me.mskcdProjeto.ConsiderNullAsZero = False
       Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.Numeric
       Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.mskcdProjeto.HelpButton = True
       Me.mskcdProjeto.HelpContextID = 32
       Me.mskcdProjeto.KeyPreview = True
       Me.mskcdProjeto.Location = New System.Drawing.Point(49, 265)
       Me.mskcdProjeto.Mask = "###0"
       Me.mskcdProjeto.Name = "mskcdProjeto"
       Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.Auto
       Me.mskcdProjeto.Size = New System.Drawing.Size(169, 20)
       Me.mskcdProjeto.TabIndex = 9
       Me.lblDsProjeto.BackColor = System.Drawing.Color.LightYellow
       Me.lblDsProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.lblDsProjeto.ForeColor = System.Drawing.SystemColors.ControlText
       Me.lblDsProjeto.Location = New System.Drawing.Point(220, 272)
       Me.lblDsProjeto.Name = "lblDsProjeto"
       Me.lblDsProjeto.Size = New System.Drawing.Size(321, 13)
       Me.lblDsProjeto.TabIndex = 12
       Me.lblDsOrgao.BackColor = System.Drawing.Color.LightYellow
       Me.lblDsOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.lblDsOrgao.ForeColor = System.Drawing.SystemColors.ControlText
       Me.lblDsOrgao.Location = New System.Drawing.Point(220, 248)
       Me.lblDsOrgao.Name = "lblDsOrgao"
       Me.lblDsOrgao.Size = New System.Drawing.Size(321, 13)
       Me.lblDsOrgao.TabIndex = 11
       Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.LightYellow
       Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
       Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(220, 224)
       Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
       Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(321, 13)
       Me.lbldsAlmoxarifado.TabIndex = 10
       Me.SSTab_TabPage1.BackColor = System.Drawing.SystemColors.Control
       Me.SSTab_TabPage1.Controls.Add(Me.picPagina2)
       Me.SSTab_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
       Me.SSTab_TabPage1.Location = New System.Drawing.Point(4, 24)
       Me.SSTab_TabPage1.Name = "SSTab_TabPage1"
       Me.SSTab_TabPage1.Size = New System.Drawing.Size(732, 341)
       Me.SSTab_TabPage1.TabIndex = 1
       Me.SSTab_TabPage1.Text = "Formulários"
       Me.picPagina2.BackColor = System.Drawing.SystemColors.Control
       InitializeComponentPart2()
       InitializeComponentPart3()
       InitializeComponentPart4()
       InitializeComponentPart5()
   End Sub

   Friend WithEvents SSTab_TabPage2 As System.Windows.Forms.TabPage
   Friend WithEvents Label15 As SUControls.SULabel
   Friend WithEvents Label19 As SUControls.SULabel
   Friend WithEvents Label21 As SUControls.SULabel
   Friend WithEvents FraNumeracao2 As SUControls.SUFrame
   Friend WithEvents FraNumeracao1 As SUControls.SUFrame
   Friend WithEvents lblTransferencia As SUControls.SULabel
   Friend WithEvents lblPedidoCompra As SUControls.SULabel
   Friend WithEvents lblReciboEntrega As SUControls.SULabel
   Friend WithEvents lblAcertoInventario As SUControls.SULabel
   Friend WithEvents lblDevolucaoNota As SUControls.SULabel
   Friend WithEvents lblDevolucaoRequisicao As SUControls.SULabel
   Friend WithEvents lblRequisicao As SUControls.SULabel
   Friend WithEvents SSTab_TabPage3 As System.Windows.Forms.TabPage
   Friend WithEvents Frame19 As SUControls.SUFrame
   Friend WithEvents Frame8 As SUControls.SUFrame
   Friend WithEvents Line1 As SUControls.SULine
End Class
