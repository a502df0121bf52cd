Imports SUControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBaixaInservivel
    Inherits SUControls.SUForm

#Region "Inicialização de Componentes"
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
        
    End Sub
#End Region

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaixaInservivel))
        Dim SuGridLayout1 As SuGridLayout = New SuGridLayout()
        Dim SuGridColumn1 As SuGridColumn = New SuGridColumn()
        Dim SuGridColumn2 As SuGridColumn = New SuGridColumn()
        Dim SuGridColumn3 As SuGridColumn = New SuGridColumn()
        Dim SuGridColumn4 As SuGridColumn = New SuGridColumn()
        Dim SuGridColumn5 As SuGridColumn = New SuGridColumn()
        Dim SuGridColumn6 As SuGridColumn = New SuGridColumn()
        Dim SuButtonBarButton1 As SuButtonBarButton = New SuButtonBarButton()
        Dim SuButtonBarButton2 As SuButtonBarButton = New SuButtonBarButton()
        Dim SuButtonBarButton3 As SuButtonBarButton = New SuButtonBarButton()
        Me.mskvlTotalBaixa = New SUControls.SUMask()
        Me.fraItens = New SUControls.SUFrame()
        Me.picvlUnitario = New SUControls.SUPictureBox()
        Me.trgItens = New SUControls.SUGrid()
        Me.mskdsJustificativa = New SUControls.SUMask()
        Me.mskvlUnitario = New SUControls.SUMask()
        Me.msksldMaterial = New SUControls.SUMask()
        Me.mskqtdBaixar = New SUControls.SUMask()
        Me.mskdsProduto = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskvlCustoMedio = New SUControls.SUMask()
        Me.lblUnidadeMedida = New SUControls.SULabel()
        Me.lbldsUnidade = New SUControls.SULabel()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.mskcdMotivo = New SUControls.SUMask()
        Me.msknrBaixa = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.mskvlTotalBaixa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraItens.SuspendLayout()
        CType(Me.picvlUnitario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgItens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsJustificativa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlUnitario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msksldMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskqtdBaixar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlCustoMedio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrBaixa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskvlTotalBaixa
        '
        Me.mskvlTotalBaixa.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskvlTotalBaixa.Caption = "Valor Total da Baixa:"
        Me.mskvlTotalBaixa.ConsiderNullAsZero = False
        Me.mskvlTotalBaixa.Enabled = False
        Me.mskvlTotalBaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlTotalBaixa.KeyPreview = True
        Me.mskvlTotalBaixa.Location = New System.Drawing.Point(402, 522)
        Me.mskvlTotalBaixa.MaxLength = 32767
        Me.mskvlTotalBaixa.Name = "mskvlTotalBaixa"
        Me.mskvlTotalBaixa.Size = New System.Drawing.Size(217, 20)
        Me.mskvlTotalBaixa.TabIndex = 5
        '
        'fraItens
        '
        Me.fraItens.BackColor = System.Drawing.SystemColors.Control
        Me.fraItens.Controls.Add(Me.picvlUnitario)
        Me.fraItens.Controls.Add(Me.trgItens)
        Me.fraItens.Controls.Add(Me.mskdsJustificativa)
        Me.fraItens.Controls.Add(Me.mskvlUnitario)
        Me.fraItens.Controls.Add(Me.msksldMaterial)
        Me.fraItens.Controls.Add(Me.mskqtdBaixar)
        Me.fraItens.Controls.Add(Me.mskdsProduto)
        Me.fraItens.Controls.Add(Me.mskcdMaterial)
        Me.fraItens.Controls.Add(Me.mskvlCustoMedio)
        Me.fraItens.Controls.Add(Me.lblUnidadeMedida)
        Me.fraItens.Controls.Add(Me.lbldsUnidade)
        Me.fraItens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraItens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraItens.Location = New System.Drawing.Point(2, 116)
        Me.fraItens.Name = "fraItens"
        Me.fraItens.Size = New System.Drawing.Size(619, 397)
        Me.fraItens.TabIndex = 4
        Me.fraItens.TabStop = False
        Me.fraItens.Text = "Materiais"
        '
        'picvlUnitario
        '
        Me.picvlUnitario.BackColor = System.Drawing.SystemColors.Control
        Me.picvlUnitario.BackgroundImage = CType(resources.GetObject("picvlUnitario.BackgroundImage"), System.Drawing.Image)
        Me.picvlUnitario.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picvlUnitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picvlUnitario.ForeColor = System.Drawing.SystemColors.Control
        Me.picvlUnitario.Location = New System.Drawing.Point(24, 98)
        Me.picvlUnitario.Name = "picvlUnitario"
        Me.picvlUnitario.Size = New System.Drawing.Size(17, 17)
        Me.picvlUnitario.TabIndex = 6
        Me.picvlUnitario.TabStop = False
        Me.picvlUnitario.Visible = False
        '
        'trgItens
        '
        Me.trgItens.AutoRedraw = True
        Me.trgItens.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgItens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItens.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn1.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn1.Header = "Código"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn1.Length = 0
        SuGridColumn1.Mask = "##########"
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 8
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn2.Header = "Descrição do Material"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 33
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn3.Header = "Unidade"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 12
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn4.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn4.Header = "Saldo"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 13
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn5.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn5.Header = "Quantidade"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn5.Length = 0
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 13
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn6.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn6.Header = "Valor Total"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn6.Length = 0
        SuGridColumn6.Mask = "########0.00"
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 13
        SuGridColumn6.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        Me.trgItens.Layouts.Add(SuGridLayout1)
        Me.trgItens.Location = New System.Drawing.Point(8, 220)
        Me.trgItens.Name = "trgItens"
        Me.trgItens.Size = New System.Drawing.Size(603, 160)
        Me.trgItens.TabIndex = 10
        Me.trgItens.UserLayout = False
        '
        'mskdsJustificativa
        '
        Me.mskdsJustificativa.Caption = "Justificativa:"
        Me.mskdsJustificativa.ConsiderNullAsZero = False
        Me.mskdsJustificativa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsJustificativa.KeyPreview = True
        Me.mskdsJustificativa.Location = New System.Drawing.Point(52, 120)
        Me.mskdsJustificativa.MaxLength = 400
        Me.mskdsJustificativa.MultiLine = True
        Me.mskdsJustificativa.Name = "mskdsJustificativa"
        Me.mskdsJustificativa.Size = New System.Drawing.Size(553, 93)
        Me.mskdsJustificativa.TabIndex = 9
        '
        'mskvlUnitario
        '
        Me.mskvlUnitario.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskvlUnitario.Caption = "Valor Unitário:"
        Me.mskvlUnitario.ConsiderNullAsZero = False
        Me.mskvlUnitario.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskvlUnitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlUnitario.KeyPreview = True
        Me.mskvlUnitario.Location = New System.Drawing.Point(44, 96)
        Me.mskvlUnitario.Mask = "########0,0000"
        Me.mskvlUnitario.Name = "mskvlUnitario"
        Me.mskvlUnitario.Size = New System.Drawing.Size(181, 20)
        Me.mskvlUnitario.TabIndex = 7
        '
        'msksldMaterial
        '
        Me.msksldMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.msksldMaterial.Caption = "Saldo do Material:"
        Me.msksldMaterial.ConsiderNullAsZero = False
        Me.msksldMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.msksldMaterial.Enabled = False
        Me.msksldMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msksldMaterial.KeyPreview = True
        Me.msksldMaterial.Location = New System.Drawing.Point(402, 72)
        Me.msksldMaterial.Mask = "0"
        Me.msksldMaterial.Name = "msksldMaterial"
        Me.msksldMaterial.Size = New System.Drawing.Size(191, 20)
        Me.msksldMaterial.TabIndex = 5
        Me.msksldMaterial.ThousandDelimiter = True
        '
        'mskqtdBaixar
        '
        Me.mskqtdBaixar.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskqtdBaixar.Caption = "Quantidade a Baixar:"
        Me.mskqtdBaixar.ConsiderNullAsZero = False
        Me.mskqtdBaixar.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskqtdBaixar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskqtdBaixar.KeyPreview = True
        Me.mskqtdBaixar.Location = New System.Drawing.Point(12, 72)
        Me.mskqtdBaixar.Mask = "0"
        Me.mskqtdBaixar.Name = "mskqtdBaixar"
        Me.mskqtdBaixar.Size = New System.Drawing.Size(203, 20)
        Me.mskqtdBaixar.TabIndex = 4
        Me.mskqtdBaixar.ThousandDelimiter = True
        '
        'mskdsProduto
        '
        Me.mskdsProduto.Caption = "Descrição do Material:"
        Me.mskdsProduto.ConsiderNullAsZero = False
        Me.mskdsProduto.Enabled = False
        Me.mskdsProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsProduto.KeyPreview = True
        Me.mskdsProduto.Location = New System.Drawing.Point(4, 48)
        Me.mskdsProduto.MaxLength = 50
        Me.mskdsProduto.Name = "mskdsProduto"
        Me.mskdsProduto.Size = New System.Drawing.Size(601, 20)
        Me.mskdsProduto.TabIndex = 3
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(72, 24)
        Me.mskcdMaterial.Mask = "##############"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Size = New System.Drawing.Size(183, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'mskvlCustoMedio
        '
        Me.mskvlCustoMedio.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskvlCustoMedio.Caption = "Custo Médio:"
        Me.mskvlCustoMedio.ConsiderNullAsZero = False
        Me.mskvlCustoMedio.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskvlCustoMedio.Enabled = False
        Me.mskvlCustoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlCustoMedio.KeyPreview = True
        Me.mskvlCustoMedio.Location = New System.Drawing.Point(426, 96)
        Me.mskvlCustoMedio.Mask = "########0,0000"
        Me.mskvlCustoMedio.Name = "mskvlCustoMedio"
        Me.mskvlCustoMedio.Size = New System.Drawing.Size(177, 20)
        Me.mskvlCustoMedio.TabIndex = 8
        '
        'lblUnidadeMedida
        '
        Me.lblUnidadeMedida.BackColor = System.Drawing.SystemColors.Control
        Me.lblUnidadeMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidadeMedida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnidadeMedida.Location = New System.Drawing.Point(532, 24)
        Me.lblUnidadeMedida.Name = "lblUnidadeMedida"
        Me.lblUnidadeMedida.Size = New System.Drawing.Size(61, 15)
        Me.lblUnidadeMedida.TabIndex = 2
        '
        'lbldsUnidade
        '
        Me.lbldsUnidade.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsUnidade.Location = New System.Drawing.Point(426, 24)
        Me.lbldsUnidade.Name = "lbldsUnidade"
        Me.lbldsUnidade.Size = New System.Drawing.Size(103, 17)
        Me.lbldsUnidade.TabIndex = 1
        Me.lbldsUnidade.Text = "Unidade de Medida:"
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.DateTime
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(28, 92)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Size = New System.Drawing.Size(177, 20)
        Me.mskdtMovimento.TabIndex = 3
        '
        'mskcdMotivo
        '
        Me.mskcdMotivo.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMotivo.Caption = "Motivo:"
        Me.mskcdMotivo.ConsiderNullAsZero = False
        Me.mskcdMotivo.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMotivo.DescriptionLength = 22
        Me.mskcdMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMotivo.HelpButton = True
        Me.mskcdMotivo.KeyPreview = True
        Me.mskcdMotivo.Location = New System.Drawing.Point(254, 68)
        Me.mskcdMotivo.Mask = "####"
        Me.mskcdMotivo.Name = "mskcdMotivo"
        Me.mskcdMotivo.Size = New System.Drawing.Size(355, 20)
        Me.mskcdMotivo.TabIndex = 2
        '
        'msknrBaixa
        '
        Me.msknrBaixa.Caption = "Número da Baixa:"
        Me.msknrBaixa.ConsiderNullAsZero = False
        Me.msknrBaixa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrBaixa.HelpButton = True
        Me.msknrBaixa.KeyPreview = True
        Me.msknrBaixa.Location = New System.Drawing.Point(40, 68)
        Me.msknrBaixa.MaxLength = 15
        Me.msknrBaixa.Name = "msknrBaixa"
        Me.msknrBaixa.Size = New System.Drawing.Size(209, 20)
        Me.msknrBaixa.TabIndex = 1
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.DescriptionLength = 38
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(60, 44)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(551, 20)
        Me.mskcdAlmoxarifado.TabIndex = 0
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
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Estorna"
        SuButtonBarButton3.AccessKey = "L"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(626, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'ToolTip2
        '
        Me.ToolTip2.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'frmBaixaInservivel
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(626, 550)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskvlTotalBaixa)
        Me.Controls.Add(Me.fraItens)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdMotivo)
        Me.Controls.Add(Me.msknrBaixa)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(457, 86)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmBaixaInservivel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Baixa de Inservível"
        CType(Me.mskvlTotalBaixa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraItens.ResumeLayout(False)
        CType(Me.picvlUnitario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgItens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsJustificativa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlUnitario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msksldMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskqtdBaixar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlCustoMedio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrBaixa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskvlTotalBaixa As SUControls.SUMask
    Public WithEvents fraItens As SUControls.SUFrame
    Public WithEvents picvlUnitario As SUControls.SUPictureBox
    Public WithEvents trgItens As SUControls.SUGrid
    Public trgItens_L01 As SUControls.SUGridLayout
    Public trgItens_L01C01 As SUControls.SUGridColumn
    Public trgItens_L01C02 As SUControls.SUGridColumn
    Public trgItens_L01C03 As SUControls.SUGridColumn
    Public trgItens_L01C04 As SUControls.SUGridColumn
    Public trgItens_L01C05 As SUControls.SUGridColumn
    Public trgItens_L01C06 As SUControls.SUGridColumn
    Public WithEvents mskdsJustificativa As SUControls.SUMask
    Public WithEvents mskvlUnitario As SUControls.SUMask
    Public WithEvents msksldMaterial As SUControls.SUMask
    Public WithEvents mskqtdBaixar As SUControls.SUMask
    Public WithEvents mskdsProduto As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskvlCustoMedio As SUControls.SUMask
    Public WithEvents lblUnidadeMedida As SUControls.SULabel
    Public WithEvents lbldsUnidade As SUControls.SULabel
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents mskcdMotivo As SUControls.SUMask
    Public WithEvents msknrBaixa As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
End Class
