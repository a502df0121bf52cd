<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCancelaRecebimentoTransferencia
   Inherits SUControls.SUForm

   'Form overrides dispose to clean up the component list.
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

   'Required by the Windows Form Designer
   Private components As System.ComponentModel.IContainer

   'NOTE: The following procedure is required by the Windows Form Designer
   'It can be modified using the Windows Form Designer.  
   'Do not modify it using the code editor.
   <System.Diagnostics.DebuggerStepThrough()> _
   Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container()
      Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
      Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCancelaRecebimentoTransferencia))
      Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
      Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
      Dim SuButtonBarButton5 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
      Dim SuButtonBarButton6 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
      Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
      Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
      Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
      Dim SuGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
      Dim SuGridVListItem3 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
      Dim SuGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridLayout3 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
      Dim SuGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn15 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn16 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn17 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Dim SuGridColumn18 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
      Me.sbbButtonBar = New SUControls.SUButtonBar()
      Me.SuPanel1 = New SUControls.SUPanel()
      Me.mskcdAlmoxOrigem = New SUControls.SUMask()
      Me.mskdtEmissao = New SUControls.SUMask()
      Me.mskdtMovimento = New SUControls.SUMask()
      Me.mskDocCancelamento = New SUControls.SUMask()
      Me.mnuMarcaTodos = New VBLibrary.VB6Menu()
      Me.mnuDesmarcaTodos = New VBLibrary.VB6Menu()
      Me.tabTransferencias = New SUControls.SUSSTab()
      Me.pgFiltros = New System.Windows.Forms.TabPage()
      Me.mskMaterial = New SUControls.SUMask()
      Me.msknrTransf = New SUControls.SUMask()
      Me.mskcdAlmoxDestino = New SUControls.SUMask()
      Me.chkListaApenasParciais = New SUControls.SUCheckBox()
      Me.chkListaApenasGravaveis = New SUControls.SUCheckBox()
      Me.pgTransferencias = New System.Windows.Forms.TabPage()
      Me.tabMaterial = New SUControls.SUTab()
      Me.ocxTab_TabPage0 = New System.Windows.Forms.TabPage()
      Me.trgMaterial = New SUControls.SUGrid()
      Me.ocxTab_TabPage1 = New System.Windows.Forms.TabPage()
      Me.mskObservacao = New SUControls.SUMask()
      Me.trgTransferencias = New SUControls.SUGrid()
      Me.trgLote = New SUControls.SUGrid()
      CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
      Me.SuPanel1.SuspendLayout
      CType(Me.mskcdAlmoxOrigem,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.mskdtEmissao,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.mskdtMovimento,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.mskDocCancelamento,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.tabTransferencias,System.ComponentModel.ISupportInitialize).BeginInit
      Me.tabTransferencias.SuspendLayout
      Me.pgFiltros.SuspendLayout
      CType(Me.mskMaterial,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.msknrTransf,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.mskcdAlmoxDestino,System.ComponentModel.ISupportInitialize).BeginInit
      Me.pgTransferencias.SuspendLayout
      CType(Me.tabMaterial,System.ComponentModel.ISupportInitialize).BeginInit
      Me.tabMaterial.SuspendLayout
      Me.ocxTab_TabPage0.SuspendLayout
      CType(Me.trgMaterial,System.ComponentModel.ISupportInitialize).BeginInit
      Me.ocxTab_TabPage1.SuspendLayout
      CType(Me.mskObservacao,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.trgTransferencias,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.trgLote,System.ComponentModel.ISupportInitialize).BeginInit
      Me.SuspendLayout
      '
      'sbbButtonBar
      '
      Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
      Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
      SuButtonBarButton1.AccessKey = "C"
      SuButtonBarButton1.Text = "Consulta"
      SuButtonBarButton2.AccessKey = "R"
      SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton8.Picture"),System.Drawing.Image)
      SuButtonBarButton2.Text = "Retorna"
      SuButtonBarButton3.AccessKey = "G"
      SuButtonBarButton3.Default = true
      SuButtonBarButton3.Enabled = false
      SuButtonBarButton3.Text = "Grava"
      SuButtonBarButton4.AccessKey = "E"
      SuButtonBarButton4.CausesValidation = false
      SuButtonBarButton4.Picture = CType(resources.GetObject("SuButtonBarButton10.Picture"),System.Drawing.Image)
      SuButtonBarButton4.Text = "Estorna"
      SuButtonBarButton5.AccessKey = "I"
      SuButtonBarButton5.CausesValidation = false
      SuButtonBarButton5.Default = true
      SuButtonBarButton5.Text = "Imprime"
      SuButtonBarButton6.AccessKey = "L"
      SuButtonBarButton6.CausesValidation = false
      SuButtonBarButton6.Default = true
      SuButtonBarButton6.Text = "Limpa"
      Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
      Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
      Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
      Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
      Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
      Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
      Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
      Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.sbbButtonBar.KeyPreview = true
      Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
      Me.sbbButtonBar.Name = "sbbButtonBar"
      Me.sbbButtonBar.Size = New System.Drawing.Size(811, 33)
      Me.sbbButtonBar.TabIndex = 5
      '
      'SuPanel1
      '
      Me.SuPanel1.Controls.Add(Me.mskcdAlmoxOrigem)
      Me.SuPanel1.Controls.Add(Me.mskdtEmissao)
      Me.SuPanel1.Controls.Add(Me.mskdtMovimento)
      Me.SuPanel1.Controls.Add(Me.mskDocCancelamento)
      Me.SuPanel1.Dock = System.Windows.Forms.DockStyle.Top
      Me.SuPanel1.Location = New System.Drawing.Point(0, 33)
      Me.SuPanel1.Name = "SuPanel1"
      Me.SuPanel1.Size = New System.Drawing.Size(811, 60)
      Me.SuPanel1.TabIndex = 0
      '
      'mskcdAlmoxOrigem
      '
      Me.mskcdAlmoxOrigem.Alignment = SUControls.SUMaskAlignment.EsquerdaAli
      Me.mskcdAlmoxOrigem.Caption = "Almoxarifado de Origem:"
      Me.mskcdAlmoxOrigem.ConsiderNullAsZero = false
      Me.mskcdAlmoxOrigem.DataType = SUControls.SUMaskDataType.sudtNumerico
      Me.mskcdAlmoxOrigem.DescriptionLength = 50
      Me.mskcdAlmoxOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskcdAlmoxOrigem.HelpButton = true
      Me.mskcdAlmoxOrigem.KeyPreview = true
      Me.mskcdAlmoxOrigem.Location = New System.Drawing.Point(20, 5)
      Me.mskcdAlmoxOrigem.Mask = "####"
      Me.mskcdAlmoxOrigem.Name = "mskcdAlmoxOrigem"
      Me.mskcdAlmoxOrigem.Scrollbars = SUControls.SUMaskScrollbars.sbHorizontal
      Me.mskcdAlmoxOrigem.Size = New System.Drawing.Size(734, 20)
      Me.mskcdAlmoxOrigem.TabIndex = 0
      '
      'mskdtEmissao
      '
      Me.mskdtEmissao.Caption = "Data da Emissão:"
      Me.mskdtEmissao.ConsiderNullAsZero = false
      Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.sudtDataHora
      Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskdtEmissao.KeyPreview = true
      Me.mskdtEmissao.Location = New System.Drawing.Point(591, 31)
      Me.mskdtEmissao.Mask = "DD/MM/YYYY"
      Me.mskdtEmissao.Name = "mskdtEmissao"
      Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.sbHorizontal
      Me.mskdtEmissao.Size = New System.Drawing.Size(163, 20)
      Me.mskdtEmissao.TabIndex = 3
      '
      'mskdtMovimento
      '
      Me.mskdtMovimento.Caption = "Data do Movimento:"
      Me.mskdtMovimento.ConsiderNullAsZero = false
      Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.sudtDataHora
      Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskdtMovimento.KeyPreview = true
      Me.mskdtMovimento.Location = New System.Drawing.Point(313, 31)
      Me.mskdtMovimento.Mask = "DD/MM/YYYY"
      Me.mskdtMovimento.Name = "mskdtMovimento"
      Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.sbHorizontal
      Me.mskdtMovimento.Size = New System.Drawing.Size(175, 20)
      Me.mskdtMovimento.TabIndex = 2
      '
      'mskDocCancelamento
      '
      Me.mskDocCancelamento.Caption = "Número do Cancelamento:"
      Me.mskDocCancelamento.ConsiderNullAsZero = false
      Me.mskDocCancelamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskDocCancelamento.HelpButton = true
      Me.mskDocCancelamento.KeyPreview = true
      Me.mskDocCancelamento.Location = New System.Drawing.Point(8, 31)
      Me.mskDocCancelamento.MaxLength = 20
      Me.mskDocCancelamento.Name = "mskDocCancelamento"
      Me.mskDocCancelamento.Size = New System.Drawing.Size(245, 20)
      Me.mskDocCancelamento.TabIndex = 1
      '
      'mnuMarcaTodos
      '
      Me.mnuMarcaTodos.AccessibleDescription = "Marca Todos"
      Me.mnuMarcaTodos.AccessibleName = "MarcaTodos"
      Me.mnuMarcaTodos.Name = "mnuMarcaTodos"
      Me.mnuMarcaTodos.Size = New System.Drawing.Size(32, 19)
      Me.mnuMarcaTodos.Text = "Marca Todos"
      '
      'mnuDesmarcaTodos
      '
      Me.mnuDesmarcaTodos.AccessibleDescription = "Desmarca Todos"
      Me.mnuDesmarcaTodos.AccessibleName = "DesmarcaTodos"
      Me.mnuDesmarcaTodos.Name = "mnuDesmarcaTodos"
      Me.mnuDesmarcaTodos.Size = New System.Drawing.Size(32, 19)
      Me.mnuDesmarcaTodos.Text = "Desmarca Todos"
      '
      'tabTransferencias
      '
      Me.tabTransferencias.Controls.Add(Me.pgFiltros)
      Me.tabTransferencias.Controls.Add(Me.pgTransferencias)
      Me.tabTransferencias.Dock = System.Windows.Forms.DockStyle.Fill
      Me.tabTransferencias.Location = New System.Drawing.Point(0, 93)
      Me.tabTransferencias.Name = "tabTransferencias"
      Me.tabTransferencias.SelectedIndex = 0
      Me.tabTransferencias.Size = New System.Drawing.Size(811, 514)
      Me.tabTransferencias.Tab = CType(0,Short)
      Me.tabTransferencias.TabCaptionAlignment = System.Drawing.StringAlignment.Center
      Me.tabTransferencias.TabIndex = 7
      Me.tabTransferencias.TabMaxWidth = 0!
      '
      'pgFiltros
      '
      Me.pgFiltros.BackColor = System.Drawing.SystemColors.Control
      Me.pgFiltros.Controls.Add(Me.mskMaterial)
      Me.pgFiltros.Controls.Add(Me.msknrTransf)
      Me.pgFiltros.Controls.Add(Me.mskcdAlmoxDestino)
      Me.pgFiltros.Controls.Add(Me.chkListaApenasParciais)
      Me.pgFiltros.Controls.Add(Me.chkListaApenasGravaveis)
      Me.pgFiltros.Location = New System.Drawing.Point(4, 22)
      Me.pgFiltros.Name = "pgFiltros"
      Me.pgFiltros.Padding = New System.Windows.Forms.Padding(3)
      Me.pgFiltros.Size = New System.Drawing.Size(803, 488)
      Me.pgFiltros.TabIndex = 0
      Me.pgFiltros.Text = "Filtros"
      '
      'mskMaterial
      '
      Me.mskMaterial.Alignment = SUControls.SUMaskAlignment.EsquerdaAli
      Me.mskMaterial.Caption = "Material:"
      Me.mskMaterial.ConsiderNullAsZero = false
      Me.mskMaterial.DataType = SUControls.SUMaskDataType.sudtNumerico
      Me.mskMaterial.DescriptionLength = 45
      Me.mskMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskMaterial.HelpButton = true
      Me.mskMaterial.KeyPreview = true
      Me.mskMaterial.Location = New System.Drawing.Point(121, 120)
      Me.mskMaterial.Mask = "######"
      Me.mskMaterial.Name = "mskMaterial"
      Me.mskMaterial.Size = New System.Drawing.Size(655, 20)
      Me.mskMaterial.TabIndex = 9
      '
      'msknrTransf
      '
      Me.msknrTransf.Caption = "Documento da Transferência:"
      Me.msknrTransf.ConsiderNullAsZero = false
      Me.msknrTransf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.msknrTransf.HelpButton = true
      Me.msknrTransf.KeyPreview = true
      Me.msknrTransf.Location = New System.Drawing.Point(17, 94)
      Me.msknrTransf.MaxLength = 20
      Me.msknrTransf.Name = "msknrTransf"
      Me.msknrTransf.Size = New System.Drawing.Size(256, 20)
      Me.msknrTransf.TabIndex = 8
      '
      'mskcdAlmoxDestino
      '
      Me.mskcdAlmoxDestino.Alignment = SUControls.SUMaskAlignment.EsquerdaAli
      Me.mskcdAlmoxDestino.Caption = "Almoxarifado de Destino:"
      Me.mskcdAlmoxDestino.ConsiderNullAsZero = false
      Me.mskcdAlmoxDestino.DataType = SUControls.SUMaskDataType.sudtNumerico
      Me.mskcdAlmoxDestino.DescriptionLength = 50
      Me.mskcdAlmoxDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskcdAlmoxDestino.HelpButton = true
      Me.mskcdAlmoxDestino.KeyPreview = true
      Me.mskcdAlmoxDestino.Location = New System.Drawing.Point(41, 68)
      Me.mskcdAlmoxDestino.Mask = "####"
      Me.mskcdAlmoxDestino.Name = "mskcdAlmoxDestino"
      Me.mskcdAlmoxDestino.Scrollbars = SUControls.SUMaskScrollbars.sbHorizontal
      Me.mskcdAlmoxDestino.Size = New System.Drawing.Size(738, 20)
      Me.mskcdAlmoxDestino.TabIndex = 7
      '
      'chkListaApenasParciais
      '
      Me.chkListaApenasParciais.Location = New System.Drawing.Point(169, 40)
      Me.chkListaApenasParciais.Name = "chkListaApenasParciais"
      Me.chkListaApenasParciais.Size = New System.Drawing.Size(209, 22)
      Me.chkListaApenasParciais.TabIndex = 6
      Me.chkListaApenasParciais.Text = "Apenas recebidos parcialmente"
      Me.chkListaApenasParciais.UseVisualStyleBackColor = true
      '
      'chkListaApenasGravaveis
      '
      Me.chkListaApenasGravaveis.Location = New System.Drawing.Point(169, 12)
      Me.chkListaApenasGravaveis.Name = "chkListaApenasGravaveis"
      Me.chkListaApenasGravaveis.Size = New System.Drawing.Size(209, 22)
      Me.chkListaApenasGravaveis.TabIndex = 5
      Me.chkListaApenasGravaveis.Text = "Apenas passíveis de cancelamento"
      Me.chkListaApenasGravaveis.UseVisualStyleBackColor = true
      '
      'pgTransferencias
      '
      Me.pgTransferencias.Controls.Add(Me.tabMaterial)
      Me.pgTransferencias.Controls.Add(Me.trgTransferencias)
      Me.pgTransferencias.Controls.Add(Me.trgLote)
      Me.pgTransferencias.Location = New System.Drawing.Point(4, 22)
      Me.pgTransferencias.Name = "pgTransferencias"
      Me.pgTransferencias.Padding = New System.Windows.Forms.Padding(3)
      Me.pgTransferencias.Size = New System.Drawing.Size(803, 488)
      Me.pgTransferencias.TabIndex = 1
      Me.pgTransferencias.Text = "Transferências"
      Me.pgTransferencias.UseVisualStyleBackColor = true
      '
      'tabMaterial
      '
      Me.tabMaterial.Controls.Add(Me.ocxTab_TabPage0)
      Me.tabMaterial.Controls.Add(Me.ocxTab_TabPage1)
      Me.tabMaterial.Dock = System.Windows.Forms.DockStyle.Fill
      Me.tabMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.tabMaterial.ItemSize = New System.Drawing.Size(62, 0)
      Me.tabMaterial.Location = New System.Drawing.Point(3, 178)
      Me.tabMaterial.Multiline = true
      Me.tabMaterial.Name = "tabMaterial"
      Me.tabMaterial.SelectedIndex = 0
      Me.tabMaterial.ShowToolTips = true
      Me.tabMaterial.Size = New System.Drawing.Size(797, 240)
      Me.tabMaterial.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
      Me.tabMaterial.Tab = CType(0,Short)
      Me.tabMaterial.TabCaptionAlignment = System.Drawing.StringAlignment.Center
      Me.tabMaterial.TabIndex = 11
      Me.tabMaterial.TabMaxWidth = 0!
      '
      'ocxTab_TabPage0
      '
      Me.ocxTab_TabPage0.BackColor = System.Drawing.SystemColors.Control
      Me.ocxTab_TabPage0.Controls.Add(Me.trgMaterial)
      Me.ocxTab_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.ocxTab_TabPage0.Location = New System.Drawing.Point(4, 22)
      Me.ocxTab_TabPage0.Name = "ocxTab_TabPage0"
      Me.ocxTab_TabPage0.Size = New System.Drawing.Size(789, 214)
      Me.ocxTab_TabPage0.TabIndex = 0
      Me.ocxTab_TabPage0.Text = "Material"
      '
      'trgMaterial
      '
      Me.trgMaterial.AutoRedraw = true
      Me.trgMaterial.Dock = System.Windows.Forms.DockStyle.Fill
      Me.trgMaterial.ExitMode = SUControls.SUGridSelectionExitMode.seMoveToFirstCell
      Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbSolid
      Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.trgMaterial.Header = "Materiais da Transferência"
      Me.trgMaterial.KeyPreview = true
      SuGridColumn1.Alignment = SUControls.SUGridAlignment.agCenter
      SuGridColumn1.Header = "Código"
      SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.agCenter
      SuGridColumn1.Length = 0
      SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn1.VListStyle = 0
      SuGridColumn1.Width = 8
      SuGridColumn1.ZeroIsValid = false
      SuGridColumn2.Alignment = SUControls.SUGridAlignment.agLeft
      SuGridColumn2.Header = "Descrição do Material"
      SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.agLeft
      SuGridColumn2.Mask = "&&&&&"
      SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn2.ToolTipType = SUControls.SUGridToolTipType.ttInformative
      SuGridColumn2.VListStyle = 0
      SuGridColumn2.Width = 65
      SuGridColumn2.ZeroIsValid = false
      SuGridColumn3.Alignment = SUControls.SUGridAlignment.agLeft
      SuGridColumn3.Header = "Un."
      SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.agLeft
      SuGridColumn3.Mask = "&&&&&"
      SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn3.VListStyle = 0
      SuGridColumn3.Width = 5
      SuGridColumn3.ZeroIsValid = false
      SuGridColumn4.Alignment = SUControls.SUGridAlignment.agCenter
      SuGridColumn4.Header = "Quant. Original"
      SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.agCenter
      SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn4.VListStyle = 0
      SuGridColumn4.ZeroIsValid = false
      SuGridColumn5.Alignment = SUControls.SUGridAlignment.agCenter
      SuGridColumn5.DataType = SUControls.SUGridColumnDataType.sgdtDouble
      SuGridColumn5.Header = "Quant.Transferida"
      SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.agCenter
      SuGridColumn5.Length = 0
      SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn5.ThousandDelimiter = true
      SuGridColumn5.ToolTipType = SUControls.SUGridToolTipType.ttColumn
      SuGridColumn5.VListStyle = 0
      SuGridColumn5.ZeroIsValid = false
      SuGridColumn6.Alignment = SUControls.SUGridAlignment.agCenter
      SuGridColumn6.DataType = SUControls.SUGridColumnDataType.sgdtDouble
      SuGridColumn6.Header = "Quant. Pendente"
      SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.agCenter
      SuGridColumn6.Length = 0
      SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn6.ThousandDelimiter = true
      SuGridColumn6.VListStyle = 0
      SuGridColumn6.ZeroIsValid = false
      SuGridLayout1.Columns.Add(SuGridColumn1)
      SuGridLayout1.Columns.Add(SuGridColumn2)
      SuGridLayout1.Columns.Add(SuGridColumn3)
      SuGridLayout1.Columns.Add(SuGridColumn4)
      SuGridLayout1.Columns.Add(SuGridColumn5)
      SuGridLayout1.Columns.Add(SuGridColumn6)
      Me.trgMaterial.Layouts.Add(SuGridLayout1)
      Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.ltInsertAfterCurrentLine
      Me.trgMaterial.Location = New System.Drawing.Point(0, 0)
      Me.trgMaterial.Name = "trgMaterial"
      Me.trgMaterial.RemoveEmptyRowOnExit = true
      Me.trgMaterial.Size = New System.Drawing.Size(789, 214)
      Me.trgMaterial.TabIndex = 0
      '
      'ocxTab_TabPage1
      '
      Me.ocxTab_TabPage1.BackColor = System.Drawing.SystemColors.Control
      Me.ocxTab_TabPage1.Controls.Add(Me.mskObservacao)
      Me.ocxTab_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.ocxTab_TabPage1.Location = New System.Drawing.Point(4, 22)
      Me.ocxTab_TabPage1.Name = "ocxTab_TabPage1"
      Me.ocxTab_TabPage1.Size = New System.Drawing.Size(789, 214)
      Me.ocxTab_TabPage1.TabIndex = 1
      Me.ocxTab_TabPage1.Text = "Observação"
      '
      'mskObservacao
      '
      Me.mskObservacao.Caption = "Observações:"
      Me.mskObservacao.ConsiderNullAsZero = false
      Me.mskObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskObservacao.HelpContextID = 3
      Me.mskObservacao.KeyPreview = true
      Me.mskObservacao.Location = New System.Drawing.Point(8, 6)
      Me.mskObservacao.MaxLength = 2000
      Me.mskObservacao.MultiLine = true
      Me.mskObservacao.Name = "mskObservacao"
      Me.mskObservacao.Size = New System.Drawing.Size(787, 200)
      Me.mskObservacao.TabIndex = 1
      '
      'trgTransferencias
      '
      Me.trgTransferencias.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
      Me.trgTransferencias.AllowTabs = false
      Me.trgTransferencias.AutoRedraw = true
      Me.trgTransferencias.Dock = System.Windows.Forms.DockStyle.Top
      Me.trgTransferencias.ExitMode = SUControls.SUGridSelectionExitMode.seMoveToFirstCell
      Me.trgTransferencias.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbSolid
      Me.trgTransferencias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.trgTransferencias.HasPopUpMenu = true
      Me.trgTransferencias.Header = "Transferências que Aguardam o Recebimento"
      Me.trgTransferencias.KeyPreview = true
      SuGridColumn7.Header = "X"
      SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn7.ToolTipType = SUControls.SUGridToolTipType.ttColumn
      SuGridVListItem1.Data = "0"
      SuGridVListItem1.Picture = CType(resources.GetObject("SuGridVListItem4.Picture"),System.Drawing.Image)
      SuGridVListItem1.Text = ""
      SuGridVListItem2.Data = "-1"
      SuGridVListItem2.Picture = CType(resources.GetObject("SuGridVListItem5.Picture"),System.Drawing.Image)
      SuGridVListItem2.Text = ""
      SuGridVListItem3.Data = "1"
      SuGridVListItem3.Picture = CType(resources.GetObject("SuGridVListItem6.Picture"),System.Drawing.Image)
      SuGridVListItem3.Text = ""
      SuGridColumn7.VList.Add(SuGridVListItem1)
      SuGridColumn7.VList.Add(SuGridVListItem2)
      SuGridColumn7.VList.Add(SuGridVListItem3)
      SuGridColumn7.VListCycle = true
      SuGridColumn7.VListStyle = 80
      SuGridColumn7.VListTranslate = true
      SuGridColumn7.Width = 3
      SuGridColumn7.ZeroIsValid = false
      SuGridColumn8.Alignment = SUControls.SUGridAlignment.agCenter
      SuGridColumn8.Header = "Almoxarifado"
      SuGridColumn8.HeaderAlign = SUControls.SUGridAlignment.agCenter
      SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn8.VListStyle = 0
      SuGridColumn8.Width = 11
      SuGridColumn8.ZeroIsValid = false
      SuGridColumn9.Alignment = SUControls.SUGridAlignment.agLeft
      SuGridColumn9.Header = "Descrição do Almoxarifado de Destino"
      SuGridColumn9.HeaderAlign = SUControls.SUGridAlignment.agLeft
      SuGridColumn9.Length = 0
      SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn9.VListStyle = 0
      SuGridColumn9.Width = 62
      SuGridColumn9.ZeroIsValid = false
      SuGridColumn10.Alignment = SUControls.SUGridAlignment.agLeft
      SuGridColumn10.Header = "Número Transferência"
      SuGridColumn10.HeaderAlign = SUControls.SUGridAlignment.agLeft
      SuGridColumn10.Mask = "&&&&&"
      SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn10.VListStyle = 0
      SuGridColumn10.Width = 19
      SuGridColumn10.ZeroIsValid = false
      SuGridColumn11.Header = "Data Emissão"
      SuGridColumn11.Mask = "&&&&&"
      SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn11.VListStyle = 0
      SuGridColumn11.ZeroIsValid = false
      SuGridColumn12.Header = "Data Transferência"
      SuGridColumn12.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn12.VListStyle = 0
      SuGridColumn12.ZeroIsValid = false
      SuGridLayout2.Columns.Add(SuGridColumn7)
      SuGridLayout2.Columns.Add(SuGridColumn8)
      SuGridLayout2.Columns.Add(SuGridColumn9)
      SuGridLayout2.Columns.Add(SuGridColumn10)
      SuGridLayout2.Columns.Add(SuGridColumn11)
      SuGridLayout2.Columns.Add(SuGridColumn12)
      Me.trgTransferencias.Layouts.Add(SuGridLayout2)
      Me.trgTransferencias.LineInsertType = SUControls.SUGridLineInsertType.ltInsertAfterCurrentLine
      Me.trgTransferencias.Location = New System.Drawing.Point(3, 3)
      Me.trgTransferencias.Menus.Add(Me.mnuMarcaTodos)
      Me.trgTransferencias.Menus.Add(Me.mnuDesmarcaTodos)
      Me.trgTransferencias.Name = "trgTransferencias"
      Me.trgTransferencias.Size = New System.Drawing.Size(797, 175)
      Me.trgTransferencias.TabIndex = 10
      '
      'trgLote
      '
      Me.trgLote.Align = VBLibrary.VBRUN.AlignConstants.vbAlignBottom
      Me.trgLote.AutoRedraw = true
      Me.trgLote.Dock = System.Windows.Forms.DockStyle.Bottom
      Me.trgLote.ExitMode = SUControls.SUGridSelectionExitMode.seMoveToFirstCell
      Me.trgLote.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbSolid
      Me.trgLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.trgLote.Header = "Lotes"
      Me.trgLote.KeyPreview = true
      SuGridColumn13.Alignment = SUControls.SUGridAlignment.agLeft
      SuGridColumn13.Header = "Lote"
      SuGridColumn13.HeaderAlign = SUControls.SUGridAlignment.agLeft
      SuGridColumn13.Mask = "&&&&&"
      SuGridColumn13.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn13.VListStyle = 0
      SuGridColumn13.Width = 51
      SuGridColumn13.ZeroIsValid = false
      SuGridColumn14.Header = "Data Validade"
      SuGridColumn14.Mask = "&&&&&"
      SuGridColumn14.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn14.VListStyle = 0
      SuGridColumn14.Width = 14
      SuGridColumn14.ZeroIsValid = false
      SuGridColumn15.Header = "Data Fabricação"
      SuGridColumn15.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn15.VListStyle = 0
      SuGridColumn15.Width = 14
      SuGridColumn15.ZeroIsValid = false
      SuGridColumn16.Alignment = SUControls.SUGridAlignment.agCenter
      SuGridColumn16.Header = "Quant. Original"
      SuGridColumn16.HeaderAlign = SUControls.SUGridAlignment.agCenter
      SuGridColumn16.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn16.VListStyle = 0
      SuGridColumn16.ZeroIsValid = false
      SuGridColumn17.Alignment = SUControls.SUGridAlignment.agCenter
      SuGridColumn17.DataType = SUControls.SUGridColumnDataType.sgdtDouble
      SuGridColumn17.Header = "Quant.Transferida"
      SuGridColumn17.HeaderAlign = SUControls.SUGridAlignment.agCenter
      SuGridColumn17.Length = 0
      SuGridColumn17.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn17.ThousandDelimiter = true
      SuGridColumn17.ToolTipType = SUControls.SUGridToolTipType.ttColumn
      SuGridColumn17.VListStyle = 0
      SuGridColumn17.ZeroIsValid = false
      SuGridColumn18.Alignment = SUControls.SUGridAlignment.agCenter
      SuGridColumn18.DataType = SUControls.SUGridColumnDataType.sgdtDouble
      SuGridColumn18.Header = "Quant. Pendente"
      SuGridColumn18.HeaderAlign = SUControls.SUGridAlignment.agCenter
      SuGridColumn18.Length = 0
      SuGridColumn18.Scrollbar = SUControls.SUGridScrollBar.sbNone
      SuGridColumn18.ThousandDelimiter = true
      SuGridColumn18.VListStyle = 0
      SuGridColumn18.ZeroIsValid = false
      SuGridLayout3.Columns.Add(SuGridColumn13)
      SuGridLayout3.Columns.Add(SuGridColumn14)
      SuGridLayout3.Columns.Add(SuGridColumn15)
      SuGridLayout3.Columns.Add(SuGridColumn16)
      SuGridLayout3.Columns.Add(SuGridColumn17)
      SuGridLayout3.Columns.Add(SuGridColumn18)
      Me.trgLote.Layouts.Add(SuGridLayout3)
      Me.trgLote.LineInsertType = SUControls.SUGridLineInsertType.ltInsertAfterCurrentLine
      Me.trgLote.Location = New System.Drawing.Point(3, 418)
      Me.trgLote.Name = "trgLote"
      Me.trgLote.RemoveEmptyRowOnExit = true
      Me.trgLote.Size = New System.Drawing.Size(797, 67)
      Me.trgLote.TabIndex = 9
      '
      'frmCancelaRecebimentoTransferencia
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
      Me.ClientSize = New System.Drawing.Size(811, 607)
      Me.Controls.Add(Me.tabTransferencias)
      Me.Controls.Add(Me.SuPanel1)
      Me.Controls.Add(Me.sbbButtonBar)
      Me.HelpContextID = 994000009
      Me.KeyPreview = true
      Me.MaxButton = false
      Me.MDIChild = true
      Me.Name = "frmCancelaRecebimentoTransferencia"
      Me.Text = "Cancelamento do Recebimento da Transferência"
      CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
      Me.SuPanel1.ResumeLayout(false)
      CType(Me.mskcdAlmoxOrigem,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.mskdtEmissao,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.mskdtMovimento,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.mskDocCancelamento,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.tabTransferencias,System.ComponentModel.ISupportInitialize).EndInit
      Me.tabTransferencias.ResumeLayout(false)
      Me.pgFiltros.ResumeLayout(false)
      CType(Me.mskMaterial,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.msknrTransf,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.mskcdAlmoxDestino,System.ComponentModel.ISupportInitialize).EndInit
      Me.pgTransferencias.ResumeLayout(false)
      CType(Me.tabMaterial,System.ComponentModel.ISupportInitialize).EndInit
      Me.tabMaterial.ResumeLayout(false)
      Me.ocxTab_TabPage0.ResumeLayout(false)
      CType(Me.trgMaterial,System.ComponentModel.ISupportInitialize).EndInit
      Me.ocxTab_TabPage1.ResumeLayout(false)
      CType(Me.mskObservacao,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.trgTransferencias,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.trgLote,System.ComponentModel.ISupportInitialize).EndInit
      Me.ResumeLayout(false)

End Sub
  Friend WithEvents SuPanel1 As SUControls.SUPanel
   Public WithEvents mskcdAlmoxOrigem As SUControls.SUMask
   Public WithEvents mskdtEmissao As SUControls.SUMask
   Public WithEvents mskdtMovimento As SUControls.SUMask
   Public WithEvents mskDocCancelamento As SUControls.SUMask
   Public WithEvents sbbButtonBar As SUControls.SUButtonBar
   Friend WithEvents mnuMarcaTodos As VBLibrary.VB6Menu
   Friend WithEvents mnuDesmarcaTodos As VBLibrary.VB6Menu
   Friend WithEvents pgFiltros As System.Windows.Forms.TabPage
   Friend WithEvents pgTransferencias As System.Windows.Forms.TabPage
   Public WithEvents tabMaterial As SUControls.SUTab
   Public WithEvents ocxTab_TabPage0 As System.Windows.Forms.TabPage
   Public WithEvents trgMaterial As SUControls.SUGrid
   Public WithEvents ocxTab_TabPage1 As System.Windows.Forms.TabPage
   Public WithEvents mskObservacao As SUControls.SUMask
   Public WithEvents trgTransferencias As SUControls.SUGrid
   Public WithEvents trgLote As SUControls.SUGrid
   Friend WithEvents chkListaApenasGravaveis As SUControls.SUCheckBox
   Public WithEvents msknrTransf As SUControls.SUMask
   Public WithEvents mskcdAlmoxDestino As SUControls.SUMask
   Friend WithEvents chkListaApenasParciais As SUControls.SUCheckBox
   Friend WithEvents tabTransferencias As SUControls.SUSSTab
   Public WithEvents mskMaterial As SUControls.SUMask
End Class
