<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaNotaCompra
    Inherits SUControls.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim trgNotaCompra_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgNotaCompra_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C08 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C09 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgNotaCompra_L01C13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTotaisNota_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgTotaisNota_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTotaisNota_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTotaisNota_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTotaisNota_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTotaisNota_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTotaisNota_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTotaisNota_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTotaisNota_L01C08 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTotaisNota_L01C09 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemNota_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgItemNota_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemNota_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemNota_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemNota_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemNota_L01C04V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgItemNota_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemNota_L01C05V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgItemNota_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemNota_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemNota_L01C07V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgItemNota_L01C07V02 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgItemNota_L01C08 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemNota_L01C08V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgDetalhesMaterial_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgDetalhesMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C04V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgEmpenhosMaterial_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgEmpenhosMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEmpenhosMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaNotaCompra))
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.tabNotaCompra = New SUControls.SUTab()
        Me.tabNotaCompra_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Frame3D = New SUControls.SUFrame()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.txtnrEmpenho = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskcdFornecedor = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.mskNrNFe = New SUControls.SUMask()
        Me.txtnrSerie = New SUControls.SUMask()
        Me.txtnrNota = New SUControls.SUMask()
        Me.mskNrNFSe = New SUControls.SUMask()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.mskdtFim = New SUControls.SUMask()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.Frame3D8 = New SUControls.SUFrame()
        Me.optdtEmissao = New SUControls.SUOptionButton()
        Me.optdtMovimento = New SUControls.SUOptionButton()
        Me.optinAplicacao = New SUControls.SUOptionButton()
        Me.tabNotaCompra_TabPage1 = New System.Windows.Forms.TabPage()
        Me.trgNotaCompra = New SUControls.SUGrid()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.VisualizarAnexosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tabNotaCompra_TabPage2 = New System.Windows.Forms.TabPage()
        Me.trgTotaisNota = New SUControls.SUGrid()
        Me.tabNotaCompra_TabPage3 = New System.Windows.Forms.TabPage()
        Me.trgItemNota = New SUControls.SUGrid()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.lblNota = New SUControls.SULabel()
        Me.Label4 = New SUControls.SULabel()
        Me.Label10 = New SUControls.SULabel()
        Me.lblSerie = New SUControls.SULabel()
        Me.tabNotaCompra_TabPage4 = New System.Windows.Forms.TabPage()
        Me.trgDetalhesMaterial = New SUControls.SUGrid()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.lbldsMaterial = New SUControls.SULabel()
        Me.Label5 = New SUControls.SULabel()
        Me.tabNotaCompra_TabPage5 = New System.Windows.Forms.TabPage()
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.lblnrSerieEmpenho = New SUControls.SULabel()
        Me.Label12 = New SUControls.SULabel()
        Me.Label13 = New SUControls.SULabel()
        Me.lblnrNotaEmpenho = New SUControls.SULabel()
        Me.trgEmpenhosMaterial = New SUControls.SUGrid()
        DirectCast(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.tabNotaCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabNotaCompra.SuspendLayout()
        Me.tabNotaCompra_TabPage0.SuspendLayout()
        Me.Frame3D.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        DirectCast(Me.txtnrEmpenho, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D4.SuspendLayout()
        DirectCast(Me.mskNrNFe, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.txtnrNota, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.mskNrNFSe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D3.SuspendLayout()
        DirectCast(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D8.SuspendLayout()
        Me.tabNotaCompra_TabPage1.SuspendLayout()
        DirectCast(Me.trgNotaCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.tabNotaCompra_TabPage2.SuspendLayout()
        DirectCast(Me.trgTotaisNota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabNotaCompra_TabPage3.SuspendLayout()
        DirectCast(Me.trgItemNota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D2.SuspendLayout()
        Me.tabNotaCompra_TabPage4.SuspendLayout()
        DirectCast(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D5.SuspendLayout()
        Me.tabNotaCompra_TabPage5.SuspendLayout()
        Me.Frame3D6.SuspendLayout()
        DirectCast(Me.trgEmpenhosMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "O"
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Text = "Consulta"
        sbbButtonBar_B02.AccessKey = "L"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(827, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'tabNotaCompra
        '
        Me.tabNotaCompra.Controls.Add(Me.tabNotaCompra_TabPage0)
        Me.tabNotaCompra.Controls.Add(Me.tabNotaCompra_TabPage1)
        Me.tabNotaCompra.Controls.Add(Me.tabNotaCompra_TabPage2)
        Me.tabNotaCompra.Controls.Add(Me.tabNotaCompra_TabPage3)
        Me.tabNotaCompra.Controls.Add(Me.tabNotaCompra_TabPage4)
        Me.tabNotaCompra.Controls.Add(Me.tabNotaCompra_TabPage5)
        Me.tabNotaCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabNotaCompra.ItemSize = New System.Drawing.Size(62, 0)
        Me.tabNotaCompra.Location = New System.Drawing.Point(8, 40)
        Me.tabNotaCompra.Multiline = True
        Me.tabNotaCompra.Name = "tabNotaCompra"
        Me.tabNotaCompra.SelectedIndex = 0
        Me.tabNotaCompra.ShowToolTips = True
        Me.tabNotaCompra.Size = New System.Drawing.Size(817, 552)
        Me.tabNotaCompra.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabNotaCompra.Tab = CType(0, Short)
        Me.tabNotaCompra.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabNotaCompra.TabIndex = 22
        Me.tabNotaCompra.TabMaxWidth = 0.0!
        '
        'tabNotaCompra_TabPage0
        '
        Me.tabNotaCompra_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabNotaCompra_TabPage0.Controls.Add(Me.Frame3D)
        Me.tabNotaCompra_TabPage0.Controls.Add(Me.Frame3D1)
        Me.tabNotaCompra_TabPage0.Controls.Add(Me.Frame3D4)
        Me.tabNotaCompra_TabPage0.Controls.Add(Me.Frame3D3)
        Me.tabNotaCompra_TabPage0.Controls.Add(Me.Frame3D8)
        Me.tabNotaCompra_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabNotaCompra_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.tabNotaCompra_TabPage0.Name = "tabNotaCompra_TabPage0"
        Me.tabNotaCompra_TabPage0.Size = New System.Drawing.Size(809, 526)
        Me.tabNotaCompra_TabPage0.TabIndex = 0
        Me.tabNotaCompra_TabPage0.Text = "Seleção"
        '
        'Frame3D
        '
        Me.Frame3D.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D.Location = New System.Drawing.Point(8, 32)
        Me.Frame3D.Name = "Frame3D"
        Me.Frame3D.Size = New System.Drawing.Size(304, 109)
        Me.Frame3D.TabIndex = 1
        Me.Frame3D.TabStop = False
        Me.Frame3D.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 304040009
        Me.chkTipoProduto1.Location = New System.Drawing.Point(31, 54)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(118, 18)
        Me.chkTipoProduto1.TabIndex = 3
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 304040008
        Me.chkTipoProduto0.Location = New System.Drawing.Point(31, 29)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(155, 18)
        Me.chkTipoProduto0.TabIndex = 2
        Me.chkTipoProduto0.Text = "M&ateriais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Checked = True
        Me.chkTipoProduto2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 304040010
        Me.chkTipoProduto2.Location = New System.Drawing.Point(31, 81)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(132, 18)
        Me.chkTipoProduto2.TabIndex = 4
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.txtnrEmpenho)
        Me.Frame3D1.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D1.Controls.Add(Me.mskcdFornecedor)
        Me.Frame3D1.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(8, 152)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(797, 133)
        Me.Frame3D1.TabIndex = 8
        Me.Frame3D1.TabStop = False
        '
        'txtnrEmpenho
        '
        Me.txtnrEmpenho.Caption = "Empenho:"
        Me.txtnrEmpenho.ConsiderNullAsZero = False
        Me.txtnrEmpenho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrEmpenho.HelpButton = True
        Me.txtnrEmpenho.HelpContextID = 304040003
        Me.txtnrEmpenho.KeyPreview = True
        Me.txtnrEmpenho.Location = New System.Drawing.Point(40, 106)
        Me.txtnrEmpenho.MaxLength = 32767
        Me.txtnrEmpenho.Name = "txtnrEmpenho"
        Me.txtnrEmpenho.Size = New System.Drawing.Size(160, 20)
        Me.txtnrEmpenho.TabIndex = 12
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.LeftJustify
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdAlmoxarifado.DescriptionLength = 40
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(24, 45)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(581, 20)
        Me.mskcdAlmoxarifado.TabIndex = 10
        '
        'mskcdFornecedor
        '
        Me.mskcdFornecedor.Alignment = SUControls.SUMaskAlignment.LeftJustify
        Me.mskcdFornecedor.Caption = "Fornecedor:"
        Me.mskcdFornecedor.ConsiderNullAsZero = False
        Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdFornecedor.DescriptionLength = 40
        Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedor.HelpButton = True
        Me.mskcdFornecedor.HelpContextID = 304040002
        Me.mskcdFornecedor.KeyPreview = True
        Me.mskcdFornecedor.Location = New System.Drawing.Point(28, 75)
        Me.mskcdFornecedor.Mask = "######"
        Me.mskcdFornecedor.Name = "mskcdFornecedor"
        Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdFornecedor.Size = New System.Drawing.Size(585, 20)
        Me.mskcdFornecedor.TabIndex = 11
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.LeftJustify
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Integer
        Me.mskUnidadeGestora.DescriptionLength = 40
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(4, 15)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(601, 20)
        Me.mskUnidadeGestora.TabIndex = 9
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.mskNrNFe)
        Me.Frame3D4.Controls.Add(Me.txtnrSerie)
        Me.Frame3D4.Controls.Add(Me.txtnrNota)
        Me.Frame3D4.Controls.Add(Me.mskNrNFSe)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(8, 294)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(534, 136)
        Me.Frame3D4.TabIndex = 13
        Me.Frame3D4.TabStop = False
        '
        'mskNrNFe
        '
        Me.mskNrNFe.Alignment = SUControls.SUMaskAlignment.LeftJustify
        Me.mskNrNFe.Caption = "Número da NF-e:"
        Me.mskNrNFe.ConsiderNullAsZero = False
        Me.mskNrNFe.DataType = SUControls.SUMaskDataType.Integer
        Me.mskNrNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrNFe.HelpButton = True
        Me.mskNrNFe.KeyPreview = True
        Me.mskNrNFe.Location = New System.Drawing.Point(9, 55)
        Me.mskNrNFe.Mask = "#### #### #### #### #### #### #### #### #### #### ####"
        Me.mskNrNFe.Name = "mskNrNFe"
        Me.mskNrNFe.Size = New System.Drawing.Size(456, 20)
        Me.mskNrNFe.TabIndex = 16
        '
        'txtnrSerie
        '
        Me.txtnrSerie.Alignment = SUControls.SUMaskAlignment.LeftJustify
        Me.txtnrSerie.Caption = "Série:"
        Me.txtnrSerie.ConsiderNullAsZero = False
        Me.txtnrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrSerie.HelpButton = True
        Me.txtnrSerie.HelpContextID = 304040007
        Me.txtnrSerie.KeyPreview = True
        Me.txtnrSerie.Location = New System.Drawing.Point(293, 23)
        Me.txtnrSerie.MaxLength = 32767
        Me.txtnrSerie.Name = "txtnrSerie"
        Me.txtnrSerie.Size = New System.Drawing.Size(124, 20)
        Me.txtnrSerie.TabIndex = 15
        '
        'txtnrNota
        '
        Me.txtnrNota.Alignment = SUControls.SUMaskAlignment.LeftJustify
        Me.txtnrNota.Caption = "Nota:"
        Me.txtnrNota.ConsiderNullAsZero = False
        Me.txtnrNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrNota.HelpButton = True
        Me.txtnrNota.HelpContextID = 304040004
        Me.txtnrNota.KeyPreview = True
        Me.txtnrNota.Location = New System.Drawing.Point(64, 22)
        Me.txtnrNota.MaxLength = 32767
        Me.txtnrNota.Name = "txtnrNota"
        Me.txtnrNota.Size = New System.Drawing.Size(172, 20)
        Me.txtnrNota.TabIndex = 14
        '
        'mskNrNFSe
        '
        Me.mskNrNFSe.Alignment = SUControls.SUMaskAlignment.LeftJustify
        Me.mskNrNFSe.Caption = "Número da NFS-e:"
        Me.mskNrNFSe.ConsiderNullAsZero = False
        Me.mskNrNFSe.DataType = SUControls.SUMaskDataType.Integer
        Me.mskNrNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrNFSe.HelpButton = True
        Me.mskNrNFSe.KeyPreview = True
        Me.mskNrNFSe.Location = New System.Drawing.Point(5, 87)
        Me.mskNrNFSe.Mask = "###############"
        Me.mskNrNFSe.Name = "mskNrNFSe"
        Me.mskNrNFSe.Size = New System.Drawing.Size(227, 20)
        Me.mskNrNFSe.TabIndex = 17
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.mskdtFim)
        Me.Frame3D3.Controls.Add(Me.mskdtInicio)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(321, 32)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(485, 109)
        Me.Frame3D3.TabIndex = 5
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Período"
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 304040006
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(29, 63)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtFim.Size = New System.Drawing.Size(105, 20)
        Me.mskdtFim.TabIndex = 7
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 304040005
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(29, 26)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtInicio.Size = New System.Drawing.Size(105, 20)
        Me.mskdtInicio.TabIndex = 6
        '
        'Frame3D8
        '
        Me.Frame3D8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D8.Controls.Add(Me.optdtEmissao)
        Me.Frame3D8.Controls.Add(Me.optdtMovimento)
        Me.Frame3D8.Controls.Add(Me.optinAplicacao)
        Me.Frame3D8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D8.Location = New System.Drawing.Point(548, 294)
        Me.Frame3D8.Name = "Frame3D8"
        Me.Frame3D8.Size = New System.Drawing.Size(250, 136)
        Me.Frame3D8.TabIndex = 18
        Me.Frame3D8.TabStop = False
        Me.Frame3D8.Text = "Listar por"
        '
        'optdtEmissao
        '
        Me.optdtEmissao.BackColor = System.Drawing.SystemColors.Control
        Me.optdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optdtEmissao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optdtEmissao.HelpContextID = 304040011
        Me.optdtEmissao.Location = New System.Drawing.Point(19, 60)
        Me.optdtEmissao.Name = "optdtEmissao"
        Me.optdtEmissao.Size = New System.Drawing.Size(131, 20)
        Me.optdtEmissao.TabIndex = 20
        Me.optdtEmissao.TabStop = True
        Me.optdtEmissao.Text = "Data da Emissã&o"
        Me.optdtEmissao.UseVisualStyleBackColor = False
        '
        'optdtMovimento
        '
        Me.optdtMovimento.BackColor = System.Drawing.SystemColors.Control
        Me.optdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optdtMovimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optdtMovimento.HelpContextID = 304040011
        Me.optdtMovimento.Location = New System.Drawing.Point(19, 96)
        Me.optdtMovimento.Name = "optdtMovimento"
        Me.optdtMovimento.Size = New System.Drawing.Size(121, 20)
        Me.optdtMovimento.TabIndex = 21
        Me.optdtMovimento.TabStop = True
        Me.optdtMovimento.Text = "Data do Mo&vimento"
        Me.optdtMovimento.UseVisualStyleBackColor = False
        '
        'optinAplicacao
        '
        Me.optinAplicacao.BackColor = System.Drawing.SystemColors.Control
        Me.optinAplicacao.Checked = True
        Me.optinAplicacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optinAplicacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optinAplicacao.HelpContextID = 304040011
        Me.optinAplicacao.Location = New System.Drawing.Point(19, 24)
        Me.optinAplicacao.Name = "optinAplicacao"
        Me.optinAplicacao.Size = New System.Drawing.Size(132, 20)
        Me.optinAplicacao.TabIndex = 19
        Me.optinAplicacao.TabStop = True
        Me.optinAplicacao.Text = "Tipo da A&plicação"
        Me.optinAplicacao.UseVisualStyleBackColor = False
        '
        'tabNotaCompra_TabPage1
        '
        Me.tabNotaCompra_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabNotaCompra_TabPage1.Controls.Add(Me.trgNotaCompra)
        Me.tabNotaCompra_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabNotaCompra_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabNotaCompra_TabPage1.Name = "tabNotaCompra_TabPage1"
        Me.tabNotaCompra_TabPage1.Size = New System.Drawing.Size(809, 526)
        Me.tabNotaCompra_TabPage1.TabIndex = 1
        Me.tabNotaCompra_TabPage1.Text = "Notas"
        '
        'trgNotaCompra
        '
        Me.trgNotaCompra.AutoRedraw = True
        Me.trgNotaCompra.ContextMenuStrip = Me.ContextMenuStrip1
        Me.trgNotaCompra.DataMode = SUControls.SUGridDataMode.Locked
        Me.trgNotaCompra.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgNotaCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgNotaCompra.KeyPreview = True
        trgNotaCompra_L01C01.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C01.ColumnType = SUControls.SUGridColumnType.Standard
        trgNotaCompra_L01C01.Field = "inAplicacao"
        trgNotaCompra_L01C01.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C01.Length = 0
        trgNotaCompra_L01C01.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C01.Visible = False
        trgNotaCompra_L01C01.VListStyle = CType(0, Short)
        trgNotaCompra_L01C01.Width = 0
        trgNotaCompra_L01C01.ZeroIsValid = False
        trgNotaCompra_L01C02.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C02.ColumnType = SUControls.SUGridColumnType.Standard
        trgNotaCompra_L01C02.Field = "cdAlmoxarifado"
        trgNotaCompra_L01C02.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C02.Length = 0
        trgNotaCompra_L01C02.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C02.Visible = False
        trgNotaCompra_L01C02.VListStyle = CType(0, Short)
        trgNotaCompra_L01C02.Width = 0
        trgNotaCompra_L01C02.ZeroIsValid = False
        trgNotaCompra_L01C03.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgNotaCompra_L01C03.Field = "cdUnidadeGestora"
        trgNotaCompra_L01C03.Header = "Unidade Gestora"
        trgNotaCompra_L01C03.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgNotaCompra_L01C03.Mask = "&&&&&"
        trgNotaCompra_L01C03.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C03.VListStyle = CType(0, Short)
        trgNotaCompra_L01C03.ZeroIsValid = False
        trgNotaCompra_L01C04.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C04.FetchAttributes = True
        trgNotaCompra_L01C04.Header = "Almoxarifado"
        trgNotaCompra_L01C04.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C04.Length = 0
        trgNotaCompra_L01C04.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C04.VListStyle = CType(0, Short)
        trgNotaCompra_L01C04.Width = 32
        trgNotaCompra_L01C04.ZeroIsValid = False
        trgNotaCompra_L01C05.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C05.ColumnType = SUControls.SUGridColumnType.Standard
        trgNotaCompra_L01C05.Field = "cdFornecedor"
        trgNotaCompra_L01C05.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C05.Length = 0
        trgNotaCompra_L01C05.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C05.Visible = False
        trgNotaCompra_L01C05.VListStyle = CType(0, Short)
        trgNotaCompra_L01C05.Width = 0
        trgNotaCompra_L01C05.ZeroIsValid = False
        trgNotaCompra_L01C06.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C06.FetchAttributes = True
        trgNotaCompra_L01C06.Header = "Fornecedor"
        trgNotaCompra_L01C06.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C06.Length = 0
        trgNotaCompra_L01C06.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C06.VListStyle = CType(0, Short)
        trgNotaCompra_L01C06.Width = 35
        trgNotaCompra_L01C06.ZeroIsValid = False
        trgNotaCompra_L01C07.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C07.Editable = True
        trgNotaCompra_L01C07.FetchAttributes = True
        trgNotaCompra_L01C07.Header = "Tipo Nota"
        trgNotaCompra_L01C07.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C07.Length = 0
        trgNotaCompra_L01C07.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C07.VListStyle = CType(0, Short)
        trgNotaCompra_L01C07.Width = 9
        trgNotaCompra_L01C07.ZeroIsValid = False
        trgNotaCompra_L01C08.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C08.ColumnType = SUControls.SUGridColumnType.Standard
        trgNotaCompra_L01C08.Field = "nrNota"
        trgNotaCompra_L01C08.Header = "Número Nota"
        trgNotaCompra_L01C08.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C08.Length = 0
        trgNotaCompra_L01C08.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C08.VListStyle = CType(0, Short)
        trgNotaCompra_L01C08.Width = 20
        trgNotaCompra_L01C08.ZeroIsValid = False
        trgNotaCompra_L01C09.ColumnType = SUControls.SUGridColumnType.Standard
        trgNotaCompra_L01C09.Field = "TEMANEXO"
        trgNotaCompra_L01C09.Header = "Anexos"
        trgNotaCompra_L01C09.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C09.VListStyle = CType(0, Short)
        trgNotaCompra_L01C09.Width = 7
        trgNotaCompra_L01C09.ZeroIsValid = False
        trgNotaCompra_L01C10.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C10.ColumnType = SUControls.SUGridColumnType.Standard
        trgNotaCompra_L01C10.Field = "nrSerie"
        trgNotaCompra_L01C10.Header = "Série"
        trgNotaCompra_L01C10.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C10.Length = 0
        trgNotaCompra_L01C10.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C10.VListStyle = CType(0, Short)
        trgNotaCompra_L01C10.Width = 7
        trgNotaCompra_L01C10.ZeroIsValid = False
        trgNotaCompra_L01C11.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C11.ColumnType = SUControls.SUGridColumnType.Standard
        trgNotaCompra_L01C11.Field = "dtMovimento"
        trgNotaCompra_L01C11.Header = "Movimento"
        trgNotaCompra_L01C11.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C11.Length = 0
        trgNotaCompra_L01C11.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C11.VListStyle = CType(0, Short)
        trgNotaCompra_L01C11.Width = 12
        trgNotaCompra_L01C11.ZeroIsValid = False
        trgNotaCompra_L01C12.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C12.ColumnType = SUControls.SUGridColumnType.Standard
        trgNotaCompra_L01C12.Field = "dtEmissao"
        trgNotaCompra_L01C12.Header = "Emissão"
        trgNotaCompra_L01C12.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgNotaCompra_L01C12.Length = 0
        trgNotaCompra_L01C12.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C12.VListStyle = CType(0, Short)
        trgNotaCompra_L01C12.Width = 11
        trgNotaCompra_L01C12.ZeroIsValid = False
        trgNotaCompra_L01C13.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgNotaCompra_L01C13.ColumnType = SUControls.SUGridColumnType.Standard
        trgNotaCompra_L01C13.Field = "NrNFeNFSe"
        trgNotaCompra_L01C13.Header = "NF-e/NFS-e"
        trgNotaCompra_L01C13.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgNotaCompra_L01C13.Length = 0
        trgNotaCompra_L01C13.Scrollbar = SUControls.SUGridScrollBar.None
        trgNotaCompra_L01C13.VListStyle = CType(0, Short)
        trgNotaCompra_L01C13.Width = 44
        trgNotaCompra_L01C13.ZeroIsValid = False
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C01)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C02)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C03)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C04)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C05)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C06)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C07)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C08)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C09)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C10)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C11)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C12)
        trgNotaCompra_L01.Columns.Add(trgNotaCompra_L01C13)
        Me.trgNotaCompra.Layouts.Add(trgNotaCompra_L01)
        Me.trgNotaCompra.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgNotaCompra.Location = New System.Drawing.Point(8, 3)
        Me.trgNotaCompra.Name = "trgNotaCompra"
        Me.trgNotaCompra.RemoveEmptyRowOnExit = True
        Me.trgNotaCompra.Size = New System.Drawing.Size(796, 520)
        Me.trgNotaCompra.TabIndex = 35
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VisualizarAnexosToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(165, 26)
        '
        'VisualizarAnexosToolStripMenuItem
        '
        Me.VisualizarAnexosToolStripMenuItem.Name = "VisualizarAnexosToolStripMenuItem"
        Me.VisualizarAnexosToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.VisualizarAnexosToolStripMenuItem.Text = "Visualizar Anexos"
        '
        'tabNotaCompra_TabPage2
        '
        Me.tabNotaCompra_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabNotaCompra_TabPage2.Controls.Add(Me.trgTotaisNota)
        Me.tabNotaCompra_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabNotaCompra_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.tabNotaCompra_TabPage2.Name = "tabNotaCompra_TabPage2"
        Me.tabNotaCompra_TabPage2.Size = New System.Drawing.Size(809, 526)
        Me.tabNotaCompra_TabPage2.TabIndex = 2
        Me.tabNotaCompra_TabPage2.Text = "Totais"
        '
        'trgTotaisNota
        '
        Me.trgTotaisNota.AutoRedraw = True
        Me.trgTotaisNota.DataMode = SUControls.SUGridDataMode.Locked
        Me.trgTotaisNota.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgTotaisNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgTotaisNota.KeyPreview = True
        trgTotaisNota_L01C01.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgTotaisNota_L01C01.ColumnType = SUControls.SUGridColumnType.Standard
        trgTotaisNota_L01C01.Field = "cdFornecedor"
        trgTotaisNota_L01C01.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgTotaisNota_L01C01.Length = 0
        trgTotaisNota_L01C01.Scrollbar = SUControls.SUGridScrollBar.None
        trgTotaisNota_L01C01.Visible = False
        trgTotaisNota_L01C01.VListStyle = CType(0, Short)
        trgTotaisNota_L01C01.Width = 0
        trgTotaisNota_L01C01.ZeroIsValid = False
        trgTotaisNota_L01C02.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C02.ColumnType = SUControls.SUGridColumnType.Standard
        trgTotaisNota_L01C02.DataType = SUControls.SUGridColumnDataType.Currency
        trgTotaisNota_L01C02.Field = "vlTotalProduto"
        trgTotaisNota_L01C02.Header = "Total Produtos"
        trgTotaisNota_L01C02.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C02.Length = 0
        trgTotaisNota_L01C02.Mask = "#,##0.00"
        trgTotaisNota_L01C02.Scrollbar = SUControls.SUGridScrollBar.None
        trgTotaisNota_L01C02.VListStyle = CType(0, Short)
        trgTotaisNota_L01C02.ZeroIsValid = False
        trgTotaisNota_L01C03.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C03.ColumnType = SUControls.SUGridColumnType.Standard
        trgTotaisNota_L01C03.DataType = SUControls.SUGridColumnDataType.Currency
        trgTotaisNota_L01C03.Field = "vlDesconto"
        trgTotaisNota_L01C03.Header = "Desconto"
        trgTotaisNota_L01C03.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C03.Length = 0
        trgTotaisNota_L01C03.Mask = "#,##0.00"
        trgTotaisNota_L01C03.Scrollbar = SUControls.SUGridScrollBar.None
        trgTotaisNota_L01C03.VListStyle = CType(0, Short)
        trgTotaisNota_L01C03.ZeroIsValid = False
        trgTotaisNota_L01C04.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C04.ColumnType = SUControls.SUGridColumnType.Standard
        trgTotaisNota_L01C04.DataType = SUControls.SUGridColumnDataType.Currency
        trgTotaisNota_L01C04.Field = "vlIPI"
        trgTotaisNota_L01C04.Header = "IPI"
        trgTotaisNota_L01C04.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C04.Length = 0
        trgTotaisNota_L01C04.Mask = "#,##0.00"
        trgTotaisNota_L01C04.Scrollbar = SUControls.SUGridScrollBar.None
        trgTotaisNota_L01C04.VListStyle = CType(0, Short)
        trgTotaisNota_L01C04.ZeroIsValid = False
        trgTotaisNota_L01C05.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C05.ColumnType = SUControls.SUGridColumnType.Standard
        trgTotaisNota_L01C05.DataType = SUControls.SUGridColumnDataType.Currency
        trgTotaisNota_L01C05.Field = "vlFrete"
        trgTotaisNota_L01C05.Header = "Frete"
        trgTotaisNota_L01C05.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C05.Length = 0
        trgTotaisNota_L01C05.Mask = "#,##0.00"
        trgTotaisNota_L01C05.Scrollbar = SUControls.SUGridScrollBar.None
        trgTotaisNota_L01C05.VListStyle = CType(0, Short)
        trgTotaisNota_L01C05.ZeroIsValid = False
        trgTotaisNota_L01C06.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C06.ColumnType = SUControls.SUGridColumnType.Standard
        trgTotaisNota_L01C06.DataType = SUControls.SUGridColumnDataType.Currency
        trgTotaisNota_L01C06.Field = "vlDespesa"
        trgTotaisNota_L01C06.Header = "Despesas"
        trgTotaisNota_L01C06.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C06.Length = 0
        trgTotaisNota_L01C06.Mask = "#,##0.00"
        trgTotaisNota_L01C06.Scrollbar = SUControls.SUGridScrollBar.None
        trgTotaisNota_L01C06.VListStyle = CType(0, Short)
        trgTotaisNota_L01C06.ZeroIsValid = False
        trgTotaisNota_L01C07.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C07.ColumnType = SUControls.SUGridColumnType.Standard
        trgTotaisNota_L01C07.DataType = SUControls.SUGridColumnDataType.Currency
        trgTotaisNota_L01C07.Field = "vlTotalNota"
        trgTotaisNota_L01C07.Header = "Total da Nota"
        trgTotaisNota_L01C07.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C07.Length = 0
        trgTotaisNota_L01C07.Mask = "#,##0.00"
        trgTotaisNota_L01C07.Scrollbar = SUControls.SUGridScrollBar.None
        trgTotaisNota_L01C07.VListStyle = CType(0, Short)
        trgTotaisNota_L01C07.ZeroIsValid = False
        trgTotaisNota_L01C08.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C08.ColumnType = SUControls.SUGridColumnType.Standard
        trgTotaisNota_L01C08.DataType = SUControls.SUGridColumnDataType.Currency
        trgTotaisNota_L01C08.Field = "vlBaseDesconto"
        trgTotaisNota_L01C08.Header = "Base Desconto"
        trgTotaisNota_L01C08.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C08.Length = 0
        trgTotaisNota_L01C08.Mask = "#,##0.00"
        trgTotaisNota_L01C08.Scrollbar = SUControls.SUGridScrollBar.None
        trgTotaisNota_L01C08.VListStyle = CType(0, Short)
        trgTotaisNota_L01C08.ZeroIsValid = False
        trgTotaisNota_L01C09.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C09.ColumnType = SUControls.SUGridColumnType.Standard
        trgTotaisNota_L01C09.DataType = SUControls.SUGridColumnDataType.Currency
        trgTotaisNota_L01C09.Field = "vlBaseIPI"
        trgTotaisNota_L01C09.Header = "Base do IPI"
        trgTotaisNota_L01C09.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgTotaisNota_L01C09.Length = 0
        trgTotaisNota_L01C09.Mask = "#,##0.00"
        trgTotaisNota_L01C09.Scrollbar = SUControls.SUGridScrollBar.None
        trgTotaisNota_L01C09.VListStyle = CType(0, Short)
        trgTotaisNota_L01C09.ZeroIsValid = False
        trgTotaisNota_L01.Columns.Add(trgTotaisNota_L01C01)
        trgTotaisNota_L01.Columns.Add(trgTotaisNota_L01C02)
        trgTotaisNota_L01.Columns.Add(trgTotaisNota_L01C03)
        trgTotaisNota_L01.Columns.Add(trgTotaisNota_L01C04)
        trgTotaisNota_L01.Columns.Add(trgTotaisNota_L01C05)
        trgTotaisNota_L01.Columns.Add(trgTotaisNota_L01C06)
        trgTotaisNota_L01.Columns.Add(trgTotaisNota_L01C07)
        trgTotaisNota_L01.Columns.Add(trgTotaisNota_L01C08)
        trgTotaisNota_L01.Columns.Add(trgTotaisNota_L01C09)
        Me.trgTotaisNota.Layouts.Add(trgTotaisNota_L01)
        Me.trgTotaisNota.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgTotaisNota.Location = New System.Drawing.Point(8, 3)
        Me.trgTotaisNota.Name = "trgTotaisNota"
        Me.trgTotaisNota.RemoveEmptyRowOnExit = True
        Me.trgTotaisNota.Size = New System.Drawing.Size(793, 520)
        Me.trgTotaisNota.TabIndex = 40
        '
        'tabNotaCompra_TabPage3
        '
        Me.tabNotaCompra_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.tabNotaCompra_TabPage3.Controls.Add(Me.trgItemNota)
        Me.tabNotaCompra_TabPage3.Controls.Add(Me.Frame3D2)
        Me.tabNotaCompra_TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabNotaCompra_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.tabNotaCompra_TabPage3.Name = "tabNotaCompra_TabPage3"
        Me.tabNotaCompra_TabPage3.Size = New System.Drawing.Size(809, 526)
        Me.tabNotaCompra_TabPage3.TabIndex = 3
        Me.tabNotaCompra_TabPage3.Text = "Itens"
        '
        'trgItemNota
        '
        Me.trgItemNota.AutoRedraw = True
        Me.trgItemNota.DataMode = SUControls.SUGridDataMode.Locked
        Me.trgItemNota.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgItemNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItemNota.KeyPreview = True
        trgItemNota_L01C01.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgItemNota_L01C01.ColumnType = SUControls.SUGridColumnType.Standard
        trgItemNota_L01C01.Field = "cdMaterial"
        trgItemNota_L01C01.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgItemNota_L01C01.Length = 0
        trgItemNota_L01C01.Scrollbar = SUControls.SUGridScrollBar.None
        trgItemNota_L01C01.Visible = False
        trgItemNota_L01C01.VListStyle = CType(0, Short)
        trgItemNota_L01C01.Width = 0
        trgItemNota_L01C01.ZeroIsValid = False
        trgItemNota_L01C02.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgItemNota_L01C02.FetchAttributes = True
        trgItemNota_L01C02.Header = "Produto"
        trgItemNota_L01C02.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgItemNota_L01C02.Length = 0
        trgItemNota_L01C02.Scrollbar = SUControls.SUGridScrollBar.None
        trgItemNota_L01C02.VListStyle = CType(0, Short)
        trgItemNota_L01C02.Width = 50
        trgItemNota_L01C02.ZeroIsValid = False
        trgItemNota_L01C03.Alignment = SUControls.SUGridAlignment.LeftAlignCell
        trgItemNota_L01C03.FetchAttributes = True
        trgItemNota_L01C03.Header = "Unid."
        trgItemNota_L01C03.HeaderAlign = SUControls.SUGridAlignment.LeftAlignCell
        trgItemNota_L01C03.Length = 0
        trgItemNota_L01C03.Scrollbar = SUControls.SUGridScrollBar.None
        trgItemNota_L01C03.VListStyle = CType(0, Short)
        trgItemNota_L01C03.Width = 5
        trgItemNota_L01C03.ZeroIsValid = False
        trgItemNota_L01C04.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgItemNota_L01C04.ColumnType = SUControls.SUGridColumnType.Standard
        trgItemNota_L01C04.DataType = SUControls.SUGridColumnDataType.Currency
        trgItemNota_L01C04.Field = "qtdeComprada"
        trgItemNota_L01C04.Header = "Quantidade"
        trgItemNota_L01C04.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgItemNota_L01C04.Length = 0
        trgItemNota_L01C04.Mask = "#,##0.00"
        trgItemNota_L01C04.Scrollbar = SUControls.SUGridScrollBar.None
        trgItemNota_L01C04V01.Data = "N 9,2"
        trgItemNota_L01C04V01.Text = "N 5,2"
        trgItemNota_L01C04.VList.Add(trgItemNota_L01C04V01)
        trgItemNota_L01C04.VListDefault = CType(1, Short)
        trgItemNota_L01C04.VListStyle = CType(0, Short)
        trgItemNota_L01C04.ZeroIsValid = False
        trgItemNota_L01C05.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgItemNota_L01C05.ColumnType = SUControls.SUGridColumnType.Standard
        trgItemNota_L01C05.DataType = SUControls.SUGridColumnDataType.Currency
        trgItemNota_L01C05.Field = "vlPrecoUnitario"
        trgItemNota_L01C05.Header = "Preço Unitário"
        trgItemNota_L01C05.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgItemNota_L01C05.Length = 0
        trgItemNota_L01C05.Mask = "#,##0.00"
        trgItemNota_L01C05.Scrollbar = SUControls.SUGridScrollBar.None
        trgItemNota_L01C05V01.Data = "N 9,2"
        trgItemNota_L01C05V01.Text = "N 9,2"
        trgItemNota_L01C05.VList.Add(trgItemNota_L01C05V01)
        trgItemNota_L01C05.VListDefault = CType(1, Short)
        trgItemNota_L01C05.VListStyle = CType(0, Short)
        trgItemNota_L01C05.Width = 14
        trgItemNota_L01C05.ZeroIsValid = False
        trgItemNota_L01C06.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgItemNota_L01C06.ColumnType = SUControls.SUGridColumnType.Standard
        trgItemNota_L01C06.DataType = SUControls.SUGridColumnDataType.Currency
        trgItemNota_L01C06.FetchAttributes = True
        trgItemNota_L01C06.Field = "sldValor"
        trgItemNota_L01C06.Header = "Total do Item"
        trgItemNota_L01C06.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgItemNota_L01C06.Length = 0
        trgItemNota_L01C06.Mask = "#,##0.00"
        trgItemNota_L01C06.Scrollbar = SUControls.SUGridScrollBar.None
        trgItemNota_L01C06.VListStyle = CType(0, Short)
        trgItemNota_L01C06.Width = 20
        trgItemNota_L01C06.ZeroIsValid = False
        trgItemNota_L01C07.ColumnType = SUControls.SUGridColumnType.Standard
        trgItemNota_L01C07.Field = "inIncideIPI"
        trgItemNota_L01C07.Header = "Incide IPI"
        trgItemNota_L01C07.Length = 0
        trgItemNota_L01C07.Scrollbar = SUControls.SUGridScrollBar.None
        trgItemNota_L01C07V01.Data = "-1"
        trgItemNota_L01C07V01.Text = "SIM"
        trgItemNota_L01C07V02.Data = "0"
        trgItemNota_L01C07V02.Text = "NÃO"
        trgItemNota_L01C07.VList.Add(trgItemNota_L01C07V01)
        trgItemNota_L01C07.VList.Add(trgItemNota_L01C07V02)
        trgItemNota_L01C07.VListDefault = CType(1, Short)
        trgItemNota_L01C07.VListStyle = CType(16, Short)
        trgItemNota_L01C07.VListTranslate = True
        trgItemNota_L01C07.Width = 10
        trgItemNota_L01C07.ZeroIsValid = False
        trgItemNota_L01C08.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgItemNota_L01C08.ColumnType = SUControls.SUGridColumnType.Standard
        trgItemNota_L01C08.DataType = SUControls.SUGridColumnDataType.Currency
        trgItemNota_L01C08.Field = "perIPI"
        trgItemNota_L01C08.Header = "% do IPI"
        trgItemNota_L01C08.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgItemNota_L01C08.Length = 0
        trgItemNota_L01C08.Mask = "#####.0000"
        trgItemNota_L01C08.Scrollbar = SUControls.SUGridScrollBar.None
        trgItemNota_L01C08V01.Data = "N 5,4"
        trgItemNota_L01C08V01.Text = "N 5,4"
        trgItemNota_L01C08.VList.Add(trgItemNota_L01C08V01)
        trgItemNota_L01C08.VListDefault = CType(1, Short)
        trgItemNota_L01C08.VListStyle = CType(0, Short)
        trgItemNota_L01C08.Width = 10
        trgItemNota_L01C08.ZeroIsValid = False
        trgItemNota_L01.Columns.Add(trgItemNota_L01C01)
        trgItemNota_L01.Columns.Add(trgItemNota_L01C02)
        trgItemNota_L01.Columns.Add(trgItemNota_L01C03)
        trgItemNota_L01.Columns.Add(trgItemNota_L01C04)
        trgItemNota_L01.Columns.Add(trgItemNota_L01C05)
        trgItemNota_L01.Columns.Add(trgItemNota_L01C06)
        trgItemNota_L01.Columns.Add(trgItemNota_L01C07)
        trgItemNota_L01.Columns.Add(trgItemNota_L01C08)
        Me.trgItemNota.Layouts.Add(trgItemNota_L01)
        Me.trgItemNota.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgItemNota.Location = New System.Drawing.Point(8, 37)
        Me.trgItemNota.Name = "trgItemNota"
        Me.trgItemNota.RemoveEmptyRowOnExit = True
        Me.trgItemNota.Size = New System.Drawing.Size(791, 484)
        Me.trgItemNota.TabIndex = 34
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.lblNota)
        Me.Frame3D2.Controls.Add(Me.Label4)
        Me.Frame3D2.Controls.Add(Me.Label10)
        Me.Frame3D2.Controls.Add(Me.lblSerie)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(8, 5)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(791, 29)
        Me.Frame3D2.TabIndex = 29
        Me.Frame3D2.TabStop = False
        '
        'lblNota
        '
        Me.lblNota.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNota.Location = New System.Drawing.Point(44, 12)
        Me.lblNota.Name = "lblNota"
        Me.lblNota.Size = New System.Drawing.Size(185, 13)
        Me.lblNota.TabIndex = 33
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(4, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 17)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Nota:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(256, 12)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 17)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Série:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSerie
        '
        Me.lblSerie.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSerie.Location = New System.Drawing.Point(304, 12)
        Me.lblSerie.Name = "lblSerie"
        Me.lblSerie.Size = New System.Drawing.Size(444, 13)
        Me.lblSerie.TabIndex = 30
        '
        'tabNotaCompra_TabPage4
        '
        Me.tabNotaCompra_TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.tabNotaCompra_TabPage4.Controls.Add(Me.trgDetalhesMaterial)
        Me.tabNotaCompra_TabPage4.Controls.Add(Me.Frame3D5)
        Me.tabNotaCompra_TabPage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabNotaCompra_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.tabNotaCompra_TabPage4.Name = "tabNotaCompra_TabPage4"
        Me.tabNotaCompra_TabPage4.Size = New System.Drawing.Size(809, 526)
        Me.tabNotaCompra_TabPage4.TabIndex = 4
        Me.tabNotaCompra_TabPage4.Text = "Detalhes"
        '
        'trgDetalhesMaterial
        '
        Me.trgDetalhesMaterial.AutoRedraw = True
        Me.trgDetalhesMaterial.DataMode = SUControls.SUGridDataMode.Locked
        Me.trgDetalhesMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDetalhesMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDetalhesMaterial.KeyPreview = True
        trgDetalhesMaterial_L01C01.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgDetalhesMaterial_L01C01.ColumnType = SUControls.SUGridColumnType.Standard
        trgDetalhesMaterial_L01C01.Field = "nrLote"
        trgDetalhesMaterial_L01C01.Header = "Lote"
        trgDetalhesMaterial_L01C01.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgDetalhesMaterial_L01C01.Length = 0
        trgDetalhesMaterial_L01C01.Scrollbar = SUControls.SUGridScrollBar.None
        trgDetalhesMaterial_L01C01.VListStyle = CType(0, Short)
        trgDetalhesMaterial_L01C01.Width = 40
        trgDetalhesMaterial_L01C01.ZeroIsValid = False
        trgDetalhesMaterial_L01C02.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgDetalhesMaterial_L01C02.ColumnType = SUControls.SUGridColumnType.Standard
        trgDetalhesMaterial_L01C02.Field = "dtValidade"
        trgDetalhesMaterial_L01C02.Header = "Validade"
        trgDetalhesMaterial_L01C02.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgDetalhesMaterial_L01C02.Length = 0
        trgDetalhesMaterial_L01C02.Scrollbar = SUControls.SUGridScrollBar.None
        trgDetalhesMaterial_L01C02.VListStyle = CType(0, Short)
        trgDetalhesMaterial_L01C02.Width = 29
        trgDetalhesMaterial_L01C02.ZeroIsValid = False
        trgDetalhesMaterial_L01C03.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgDetalhesMaterial_L01C03.ColumnType = SUControls.SUGridColumnType.Standard
        trgDetalhesMaterial_L01C03.Field = "DATA_FABRICACAO"
        trgDetalhesMaterial_L01C03.Header = "Data de Fabricação"
        trgDetalhesMaterial_L01C03.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgDetalhesMaterial_L01C03.Scrollbar = SUControls.SUGridScrollBar.None
        trgDetalhesMaterial_L01C03.VListStyle = CType(0, Short)
        trgDetalhesMaterial_L01C03.Width = 16
        trgDetalhesMaterial_L01C03.ZeroIsValid = False
        trgDetalhesMaterial_L01C04.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgDetalhesMaterial_L01C04.ColumnType = SUControls.SUGridColumnType.Standard
        trgDetalhesMaterial_L01C04.DataType = SUControls.SUGridColumnDataType.Currency
        trgDetalhesMaterial_L01C04.Field = "qtdeMovimentada"
        trgDetalhesMaterial_L01C04.Header = "Quantidade"
        trgDetalhesMaterial_L01C04.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgDetalhesMaterial_L01C04.Length = 0
        trgDetalhesMaterial_L01C04.Mask = "#,##0.00"
        trgDetalhesMaterial_L01C04.Scrollbar = SUControls.SUGridScrollBar.None
        trgDetalhesMaterial_L01C04V01.Data = "N 9,2"
        trgDetalhesMaterial_L01C04V01.Text = "N 9,2"
        trgDetalhesMaterial_L01C04.VList.Add(trgDetalhesMaterial_L01C04V01)
        trgDetalhesMaterial_L01C04.VListDefault = CType(1, Short)
        trgDetalhesMaterial_L01C04.VListStyle = CType(0, Short)
        trgDetalhesMaterial_L01C04.Width = 16
        trgDetalhesMaterial_L01C04.ZeroIsValid = False
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C01)
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C02)
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C03)
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C04)
        Me.trgDetalhesMaterial.Layouts.Add(trgDetalhesMaterial_L01)
        Me.trgDetalhesMaterial.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgDetalhesMaterial.Location = New System.Drawing.Point(8, 56)
        Me.trgDetalhesMaterial.Name = "trgDetalhesMaterial"
        Me.trgDetalhesMaterial.RemoveEmptyRowOnExit = True
        Me.trgDetalhesMaterial.Size = New System.Drawing.Size(797, 466)
        Me.trgDetalhesMaterial.TabIndex = 39
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.lbldsMaterial)
        Me.Frame3D5.Controls.Add(Me.Label5)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(8, 24)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(797, 29)
        Me.Frame3D5.TabIndex = 36
        Me.Frame3D5.TabStop = False
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(60, 11)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(722, 13)
        Me.lbldsMaterial.TabIndex = 38
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(-2, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 17)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "Material:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'tabNotaCompra_TabPage5
        '
        Me.tabNotaCompra_TabPage5.BackColor = System.Drawing.SystemColors.Control
        Me.tabNotaCompra_TabPage5.Controls.Add(Me.Frame3D6)
        Me.tabNotaCompra_TabPage5.Controls.Add(Me.trgEmpenhosMaterial)
        Me.tabNotaCompra_TabPage5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabNotaCompra_TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.tabNotaCompra_TabPage5.Name = "tabNotaCompra_TabPage5"
        Me.tabNotaCompra_TabPage5.Size = New System.Drawing.Size(809, 526)
        Me.tabNotaCompra_TabPage5.TabIndex = 5
        Me.tabNotaCompra_TabPage5.Text = "Empenhos"
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.lblnrSerieEmpenho)
        Me.Frame3D6.Controls.Add(Me.Label12)
        Me.Frame3D6.Controls.Add(Me.Label13)
        Me.Frame3D6.Controls.Add(Me.lblnrNotaEmpenho)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(8, 24)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(796, 29)
        Me.Frame3D6.TabIndex = 24
        Me.Frame3D6.TabStop = False
        '
        'lblnrSerieEmpenho
        '
        Me.lblnrSerieEmpenho.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnrSerieEmpenho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrSerieEmpenho.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrSerieEmpenho.Location = New System.Drawing.Point(334, 12)
        Me.lblnrSerieEmpenho.Name = "lblnrSerieEmpenho"
        Me.lblnrSerieEmpenho.Size = New System.Drawing.Size(443, 13)
        Me.lblnrSerieEmpenho.TabIndex = 28
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(284, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 17)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Série:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(4, 12)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 17)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Nota:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrNotaEmpenho
        '
        Me.lblnrNotaEmpenho.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnrNotaEmpenho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrNotaEmpenho.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrNotaEmpenho.Location = New System.Drawing.Point(44, 12)
        Me.lblnrNotaEmpenho.Name = "lblnrNotaEmpenho"
        Me.lblnrNotaEmpenho.Size = New System.Drawing.Size(201, 13)
        Me.lblnrNotaEmpenho.TabIndex = 25
        '
        'trgEmpenhosMaterial
        '
        Me.trgEmpenhosMaterial.AutoRedraw = True
        Me.trgEmpenhosMaterial.DataMode = SUControls.SUGridDataMode.Locked
        Me.trgEmpenhosMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgEmpenhosMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgEmpenhosMaterial.KeyPreview = True
        trgEmpenhosMaterial_L01C01.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgEmpenhosMaterial_L01C01.ColumnType = SUControls.SUGridColumnType.Standard
        trgEmpenhosMaterial_L01C01.Field = "nrEmpenho"
        trgEmpenhosMaterial_L01C01.Header = "Empenho"
        trgEmpenhosMaterial_L01C01.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgEmpenhosMaterial_L01C01.Length = 0
        trgEmpenhosMaterial_L01C01.Scrollbar = SUControls.SUGridScrollBar.None
        trgEmpenhosMaterial_L01C01.VListStyle = CType(0, Short)
        trgEmpenhosMaterial_L01C01.Width = 45
        trgEmpenhosMaterial_L01C01.ZeroIsValid = False
        trgEmpenhosMaterial_L01C02.Alignment = SUControls.SUGridAlignment.CenterAlignCell
        trgEmpenhosMaterial_L01C02.ColumnType = SUControls.SUGridColumnType.Standard
        trgEmpenhosMaterial_L01C02.Field = "qtdeEmpenho"
        trgEmpenhosMaterial_L01C02.Header = "Quantidade"
        trgEmpenhosMaterial_L01C02.HeaderAlign = SUControls.SUGridAlignment.CenterAlignCell
        trgEmpenhosMaterial_L01C02.Length = 0
        trgEmpenhosMaterial_L01C02.Scrollbar = SUControls.SUGridScrollBar.None
        trgEmpenhosMaterial_L01C02.VListStyle = CType(0, Short)
        trgEmpenhosMaterial_L01C02.Width = 13
        trgEmpenhosMaterial_L01C02.ZeroIsValid = False
        trgEmpenhosMaterial_L01.Columns.Add(trgEmpenhosMaterial_L01C01)
        trgEmpenhosMaterial_L01.Columns.Add(trgEmpenhosMaterial_L01C02)
        Me.trgEmpenhosMaterial.Layouts.Add(trgEmpenhosMaterial_L01)
        Me.trgEmpenhosMaterial.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgEmpenhosMaterial.Location = New System.Drawing.Point(8, 56)
        Me.trgEmpenhosMaterial.Name = "trgEmpenhosMaterial"
        Me.trgEmpenhosMaterial.RemoveEmptyRowOnExit = True
        Me.trgEmpenhosMaterial.Size = New System.Drawing.Size(796, 466)
        Me.trgEmpenhosMaterial.TabIndex = 23
        '
        'frmConsultaNotaCompra
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(827, 597)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabNotaCompra)
        Me.HelpContextID = 304040000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(122, 102)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaNotaCompra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Nota de Compra"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabNotaCompra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabNotaCompra.ResumeLayout(False)
        Me.tabNotaCompra_TabPage0.ResumeLayout(False)
        Me.Frame3D.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.txtnrEmpenho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.mskNrNFe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrNFSe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D8.ResumeLayout(False)
        Me.tabNotaCompra_TabPage1.ResumeLayout(False)
        CType(Me.trgNotaCompra, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.tabNotaCompra_TabPage2.ResumeLayout(False)
        CType(Me.trgTotaisNota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabNotaCompra_TabPage3.ResumeLayout(False)
        CType(Me.trgItemNota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        Me.tabNotaCompra_TabPage4.ResumeLayout(False)
        CType(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D5.ResumeLayout(False)
        Me.tabNotaCompra_TabPage5.ResumeLayout(False)
        Me.Frame3D6.ResumeLayout(False)
        CType(Me.trgEmpenhosMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents tabNotaCompra As SUControls.SUTab
    Public WithEvents tabNotaCompra_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Frame3D As SUControls.SUFrame
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents txtnrEmpenho As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdFornecedor As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents mskNrNFe As SUControls.SUMask
    Public WithEvents txtnrSerie As SUControls.SUMask
    Public WithEvents txtnrNota As SUControls.SUMask
    Public WithEvents mskNrNFSe As SUControls.SUMask
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents Frame3D8 As SUControls.SUFrame
    Public WithEvents optdtEmissao As SUControls.SUOptionButton
    Public WithEvents optdtMovimento As SUControls.SUOptionButton
    Public WithEvents optinAplicacao As SUControls.SUOptionButton
    Public WithEvents tabNotaCompra_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgNotaCompra As SUControls.SUGrid
    Public trgNotaCompra_L01 As SUControls.SUGridLayout
    Public trgNotaCompra_L01C01 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C02 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C03 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C04 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C05 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C06 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C07 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C08 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C09 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C10 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C11 As SUControls.SUGridColumn
    Public trgNotaCompra_L01C12 As SUControls.SUGridColumn
    Public WithEvents tabNotaCompra_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents trgTotaisNota As SUControls.SUGrid
    Public trgTotaisNota_L01 As SUControls.SUGridLayout
    Public trgTotaisNota_L01C01 As SUControls.SUGridColumn
    Public trgTotaisNota_L01C02 As SUControls.SUGridColumn
    Public trgTotaisNota_L01C03 As SUControls.SUGridColumn
    Public trgTotaisNota_L01C04 As SUControls.SUGridColumn
    Public trgTotaisNota_L01C05 As SUControls.SUGridColumn
    Public trgTotaisNota_L01C06 As SUControls.SUGridColumn
    Public trgTotaisNota_L01C07 As SUControls.SUGridColumn
    Public trgTotaisNota_L01C08 As SUControls.SUGridColumn
    Public trgTotaisNota_L01C09 As SUControls.SUGridColumn
    Public WithEvents tabNotaCompra_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents trgItemNota As SUControls.SUGrid
    Public trgItemNota_L01 As SUControls.SUGridLayout
    Public trgItemNota_L01C01 As SUControls.SUGridColumn
    Public trgItemNota_L01C02 As SUControls.SUGridColumn
    Public trgItemNota_L01C03 As SUControls.SUGridColumn
    Public trgItemNota_L01C04 As SUControls.SUGridColumn
    Public trgItemNota_L01C04V01 As SUControls.SUGridVListItem
    Public trgItemNota_L01C05 As SUControls.SUGridColumn
    Public trgItemNota_L01C05V01 As SUControls.SUGridVListItem
    Public trgItemNota_L01C06 As SUControls.SUGridColumn
    Public trgItemNota_L01C07 As SUControls.SUGridColumn
    Public trgItemNota_L01C07V01 As SUControls.SUGridVListItem
    Public trgItemNota_L01C07V02 As SUControls.SUGridVListItem
    Public trgItemNota_L01C08 As SUControls.SUGridColumn
    Public trgItemNota_L01C08V01 As SUControls.SUGridVListItem
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents lblNota As SUControls.SULabel
    Public WithEvents Label4 As SUControls.SULabel
    Public WithEvents Label10 As SUControls.SULabel
    Public WithEvents lblSerie As SUControls.SULabel
    Public WithEvents tabNotaCompra_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents trgDetalhesMaterial As SUControls.SUGrid
    Public trgDetalhesMaterial_L01 As SUControls.SUGridLayout
    Public trgDetalhesMaterial_L01C01 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C02 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C03 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C03V01 As SUControls.SUGridVListItem
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents lbldsMaterial As SUControls.SULabel
    Public WithEvents Label5 As SUControls.SULabel
    Public WithEvents tabNotaCompra_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents lblnrSerieEmpenho As SUControls.SULabel
    Public WithEvents Label12 As SUControls.SULabel
    Public WithEvents Label13 As SUControls.SULabel
    Public WithEvents lblnrNotaEmpenho As SUControls.SULabel
    Public WithEvents trgEmpenhosMaterial As SUControls.SUGrid
    Public trgEmpenhosMaterial_L01 As SUControls.SUGridLayout
    Public trgEmpenhosMaterial_L01C01 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C02 As SUControls.SUGridColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents VisualizarAnexosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
