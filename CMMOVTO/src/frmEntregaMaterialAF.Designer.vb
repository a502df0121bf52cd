<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEntregaMaterialAF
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEntregaMaterialAF))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.chkCarregaItens = New SUControls.SUCheckBox()
        Me.picResto = New SUControls.SUPictureBox()
        Me.mskCdTanqueCombustivel = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.txtvlCustoMedio = New SUControls.SUMask()
        Me.txtqtdeFornecida = New SUControls.SUMask()
        Me.txtsldQuantidade = New SUControls.SUMask()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.txtqtdeEntregar = New SUControls.SUMask()
        Me.lblDsTanqueCombustivel = New SUControls.SULabel()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.mskdtRequisicao = New SUControls.SUMask()
        Me.txtnrRecibo = New SUControls.SUMask()
        Me.txtnrRequisicao = New SUControls.SUMask()
        Me.mskdtEmissao = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.mskCdTanqueCombustivel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeFornecida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeEntregar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRecibo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkCarregaItens
        '
        Me.chkCarregaItens.BackColor = System.Drawing.SystemColors.Control
        Me.chkCarregaItens.Checked = True
        Me.chkCarregaItens.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCarregaItens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCarregaItens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCarregaItens.Location = New System.Drawing.Point(484, 66)
        Me.chkCarregaItens.Name = "chkCarregaItens"
        Me.chkCarregaItens.Size = New System.Drawing.Size(95, 20)
        Me.chkCarregaItens.TabIndex = 4
        Me.chkCarregaItens.Text = "&Carrega Itens"
        Me.chkCarregaItens.UseVisualStyleBackColor = False
        '
        'picResto
        '
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picResto.Controls.Add(Me.mskCdTanqueCombustivel)
        Me.picResto.Controls.Add(Me.mskcdMaterial)
        Me.picResto.Controls.Add(Me.txtvlCustoMedio)
        Me.picResto.Controls.Add(Me.txtqtdeFornecida)
        Me.picResto.Controls.Add(Me.txtsldQuantidade)
        Me.picResto.Controls.Add(Me.trgMaterial)
        Me.picResto.Controls.Add(Me.txtqtdeEntregar)
        Me.picResto.Controls.Add(Me.lblDsTanqueCombustivel)
        Me.picResto.Controls.Add(Me.lbldaMaterial)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(6, 139)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(569, 442)
        Me.picResto.TabIndex = 9
        '
        'mskCdTanqueCombustivel
        '
        Me.mskCdTanqueCombustivel.Caption = "Cód. do Tanque :"
        Me.mskCdTanqueCombustivel.ConsiderNullAsZero = False
        Me.mskCdTanqueCombustivel.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskCdTanqueCombustivel.Enabled = False
        Me.mskCdTanqueCombustivel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTanqueCombustivel.HelpButton = True
        Me.mskCdTanqueCombustivel.KeyPreview = True
        Me.mskCdTanqueCombustivel.Location = New System.Drawing.Point(57, 23)
        Me.mskCdTanqueCombustivel.Mask = "####"
        Me.mskCdTanqueCombustivel.Name = "mskCdTanqueCombustivel"
        Me.mskCdTanqueCombustivel.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskCdTanqueCombustivel.Size = New System.Drawing.Size(150, 20)
        Me.mskCdTanqueCombustivel.TabIndex = 2
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(101, 0)
        Me.mskcdMaterial.MaxLength = 14
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskcdMaterial.Size = New System.Drawing.Size(180, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'txtvlCustoMedio
        '
        Me.txtvlCustoMedio.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtvlCustoMedio.Caption = "Custo Médio:"
        Me.txtvlCustoMedio.ConsiderNullAsZero = False
        Me.txtvlCustoMedio.Enabled = False
        Me.txtvlCustoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlCustoMedio.KeyPreview = True
        Me.txtvlCustoMedio.Location = New System.Drawing.Point(77, 72)
        Me.txtvlCustoMedio.MaxLength = 32767
        Me.txtvlCustoMedio.Name = "txtvlCustoMedio"
        Me.txtvlCustoMedio.Size = New System.Drawing.Size(182, 20)
        Me.txtvlCustoMedio.TabIndex = 6
        Me.txtvlCustoMedio.Tag = ""
        '
        'txtqtdeFornecida
        '
        Me.txtqtdeFornecida.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdeFornecida.Caption = "Quantidade Fornecida:"
        Me.txtqtdeFornecida.ConsiderNullAsZero = False
        Me.txtqtdeFornecida.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtqtdeFornecida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeFornecida.KeyPreview = True
        Me.txtqtdeFornecida.Location = New System.Drawing.Point(33, 48)
        Me.txtqtdeFornecida.Mask = "0"
        Me.txtqtdeFornecida.Name = "txtqtdeFornecida"
        Me.txtqtdeFornecida.Size = New System.Drawing.Size(226, 20)
        Me.txtqtdeFornecida.TabIndex = 4
        Me.txtqtdeFornecida.Tag = ""
        Me.txtqtdeFornecida.ThousandDelimiter = True
        '
        'txtsldQuantidade
        '
        Me.txtsldQuantidade.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtsldQuantidade.Caption = "Saldo do Material:"
        Me.txtsldQuantidade.ConsiderNullAsZero = False
        Me.txtsldQuantidade.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtsldQuantidade.Enabled = False
        Me.txtsldQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsldQuantidade.KeyPreview = True
        Me.txtsldQuantidade.Location = New System.Drawing.Point(358, 72)
        Me.txtsldQuantidade.Mask = "0"
        Me.txtsldQuantidade.Name = "txtsldQuantidade"
        Me.txtsldQuantidade.Size = New System.Drawing.Size(206, 20)
        Me.txtsldQuantidade.TabIndex = 7
        Me.txtsldQuantidade.Tag = ""
        Me.txtsldQuantidade.ThousandDelimiter = True
        '
        'trgMaterial
        '
        Me.trgMaterial.AllowTabs = False
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn1.Header = "Código"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn1.Length = 10
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 9
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn2.Header = "Descrição do Material"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Length = 17
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 40
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn3.Header = "Quantidade"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 17
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn4.Header = "Tanque"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 12
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn5.Header = "Controle"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn5.Mask = "&&&&&"
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 12
        SuGridColumn5.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        Me.trgMaterial.Layouts.Add(SuGridLayout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.Normal
        Me.trgMaterial.Location = New System.Drawing.Point(4, 98)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(562, 340)
        Me.trgMaterial.TabIndex = 8
        Me.trgMaterial.TabStop = False
        '
        'txtqtdeEntregar
        '
        Me.txtqtdeEntregar.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdeEntregar.Caption = "Quantidade a Entregar:"
        Me.txtqtdeEntregar.ConsiderNullAsZero = False
        Me.txtqtdeEntregar.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtqtdeEntregar.Enabled = False
        Me.txtqtdeEntregar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeEntregar.KeyPreview = True
        Me.txtqtdeEntregar.Location = New System.Drawing.Point(334, 48)
        Me.txtqtdeEntregar.Mask = "0"
        Me.txtqtdeEntregar.Name = "txtqtdeEntregar"
        Me.txtqtdeEntregar.Size = New System.Drawing.Size(230, 20)
        Me.txtqtdeEntregar.TabIndex = 5
        Me.txtqtdeEntregar.Tag = ""
        Me.txtqtdeEntregar.ThousandDelimiter = True
        '
        'lblDsTanqueCombustivel
        '
        Me.lblDsTanqueCombustivel.BackColor = System.Drawing.Color.Blue
        Me.lblDsTanqueCombustivel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsTanqueCombustivel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsTanqueCombustivel.Location = New System.Drawing.Point(209, 28)
        Me.lblDsTanqueCombustivel.Name = "lblDsTanqueCombustivel"
        Me.lblDsTanqueCombustivel.Size = New System.Drawing.Size(354, 13)
        Me.lblDsTanqueCombustivel.TabIndex = 3
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(292, 5)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(271, 13)
        Me.lbldaMaterial.TabIndex = 1
        '
        'mskdtRequisicao
        '
        Me.mskdtRequisicao.Caption = "Data da Requisição:"
        Me.mskdtRequisicao.ConsiderNullAsZero = False
        Me.mskdtRequisicao.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtRequisicao.Enabled = False
        Me.mskdtRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtRequisicao.KeyPreview = True
        Me.mskdtRequisicao.Location = New System.Drawing.Point(384, 91)
        Me.mskdtRequisicao.Mask = "DD/MM/YYYY"
        Me.mskdtRequisicao.Name = "mskdtRequisicao"
        Me.mskdtRequisicao.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskdtRequisicao.Size = New System.Drawing.Size(187, 20)
        Me.mskdtRequisicao.TabIndex = 6
        '
        'txtnrRecibo
        '
        Me.txtnrRecibo.Caption = "Número do Recibo de Entrega:"
        Me.txtnrRecibo.ConsiderNullAsZero = False
        Me.txtnrRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRecibo.HelpButton = True
        Me.txtnrRecibo.KeyPreview = True
        Me.txtnrRecibo.Location = New System.Drawing.Point(-1, 115)
        Me.txtnrRecibo.MaxLength = 15
        Me.txtnrRecibo.Name = "txtnrRecibo"
        Me.txtnrRecibo.Size = New System.Drawing.Size(336, 20)
        Me.txtnrRecibo.TabIndex = 7
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Número da Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(35, 91)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(300, 20)
        Me.txtnrRequisicao.TabIndex = 5
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtEmissao.Enabled = False
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(400, 115)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 8
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(51, 67)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskdtMovimento.Size = New System.Drawing.Size(183, 20)
        Me.mskdtMovimento.TabIndex = 3
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(83, 43)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(130, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "E"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Estorna"
        SuButtonBarButton3.AccessKey = "I"
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Imprime"
        SuButtonBarButton4.AccessKey = "L"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(581, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.Blue
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(218, 47)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(351, 13)
        Me.lbldsAlmoxarifado.TabIndex = 2
        '
        'frmEntregaMaterialAF
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(581, 582)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkCarregaItens)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.mskdtRequisicao)
        Me.Controls.Add(Me.txtnrRecibo)
        Me.Controls.Add(Me.txtnrRequisicao)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.lbldsAlmoxarifado)
        Me.HelpContextID = 202010101
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(271, 205)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmEntregaMaterialAF"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.mskCdTanqueCombustivel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeFornecida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeEntregar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRecibo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents chkCarregaItens As SUControls.SUCheckBox
    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents mskCdTanqueCombustivel As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents txtvlCustoMedio As SUControls.SUMask
    Public WithEvents txtqtdeFornecida As SUControls.SUMask
    Public WithEvents txtsldQuantidade As SUControls.SUMask
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public WithEvents txtqtdeEntregar As SUControls.SUMask
    Public WithEvents lblDsTanqueCombustivel As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents mskdtRequisicao As SUControls.SUMask
    Public WithEvents txtnrRecibo As SUControls.SUMask
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
End Class
