<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfirmaTransferencia
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim trgMaterial_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfirmaTransferencia))
        Dim sbbButtonBar_B03 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B04 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim trgTransferencias_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgTransferencias_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTransferencias_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTransferencias_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgTransferencias_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Me.ocxTab = New SUControls.SUTab()
        Me.ocxTab_TabPage0 = New System.Windows.Forms.TabPage()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.ocxTab_TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtObservacao = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.txtnrAutorizacao = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskdtEmissao = New SUControls.SUMask()
        Me.trgTransferencias = New SUControls.SUGrid()
        Me.mskcdAlmoxarifadoOrigem = New SUControls.SUMask()
        Me.msknrTransf = New SUControls.SUMask()
        CType(Me.ocxTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ocxTab.SuspendLayout()
        Me.ocxTab_TabPage0.SuspendLayout()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ocxTab_TabPage1.SuspendLayout()
        CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrAutorizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgTransferencias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifadoOrigem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrTransf, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ocxTab
        '
        Me.ocxTab.Controls.Add(Me.ocxTab_TabPage0)
        Me.ocxTab.Controls.Add(Me.ocxTab_TabPage1)
        Me.ocxTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxTab.ItemSize = New System.Drawing.Size(62, 0)
        Me.ocxTab.Location = New System.Drawing.Point(8, 292)
        Me.ocxTab.Multiline = True
        Me.ocxTab.Name = "ocxTab"
        Me.ocxTab.SelectedIndex = 0
        Me.ocxTab.ShowToolTips = True
        Me.ocxTab.Size = New System.Drawing.Size(825, 309)
        Me.ocxTab.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.ocxTab.Tab = CType(0, Short)
        Me.ocxTab.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.ocxTab.TabIndex = 8
        Me.ocxTab.TabMaxWidth = 0.0!
        '
        'ocxTab_TabPage0
        '
        Me.ocxTab_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.ocxTab_TabPage0.Controls.Add(Me.trgMaterial)
        Me.ocxTab_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxTab_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.ocxTab_TabPage0.Name = "ocxTab_TabPage0"
        Me.ocxTab_TabPage0.Size = New System.Drawing.Size(817, 283)
        Me.ocxTab_TabPage0.TabIndex = 0
        Me.ocxTab_TabPage0.Text = "Material"
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.Editable = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.Header = "Materiais da Transferência"
        Me.trgMaterial.KeyPreview = True
        trgMaterial_L01C01.Alignment = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_L01C01.Header = "Código"
        trgMaterial_L01C01.HeaderAlign = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_L01C01.Length = 0
        trgMaterial_L01C01.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgMaterial_L01C01.VListStyle = 0
        trgMaterial_L01C01.Width = 8
        trgMaterial_L01C01.ZeroIsValid = False
        trgMaterial_L01C02.Alignment = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_L01C02.Header = "Descrição do Material"
        trgMaterial_L01C02.HeaderAlign = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_L01C02.Mask = "&&&&&"
        trgMaterial_L01C02.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgMaterial_L01C02.VListStyle = 0
        trgMaterial_L01C02.Width = 68
        trgMaterial_L01C02.ZeroIsValid = False
        trgMaterial_L01C03.Alignment = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_L01C03.Header = "Un."
        trgMaterial_L01C03.HeaderAlign = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_L01C03.Mask = "&&&&&"
        trgMaterial_L01C03.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgMaterial_L01C03.VListStyle = 0
        trgMaterial_L01C03.Width = 5
        trgMaterial_L01C03.ZeroIsValid = False
        trgMaterial_L01C04.Alignment = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_L01C04.DataType = SUControls.SUGridColumnDataType.SUGridNumeric
        trgMaterial_L01C04.Header = "Quant.Transferida"
        trgMaterial_L01C04.HeaderAlign = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_L01C04.Length = 0
        trgMaterial_L01C04.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgMaterial_L01C04.ThousandDelimiter = True
        trgMaterial_L01C04.ToolTipType = SUControls.SUGridToolTipType.SUGridToolTipContinuous
        trgMaterial_L01C04.VListStyle = 0
        trgMaterial_L01C04.ZeroIsValid = False
        trgMaterial_L01C05.Alignment = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_L01C05.DataType = SUControls.SUGridColumnDataType.SUGridNumeric
        trgMaterial_L01C05.Header = "Quant. Pendente"
        trgMaterial_L01C05.HeaderAlign = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_L01C05.Length = 0
        trgMaterial_L01C05.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgMaterial_L01C05.ThousandDelimiter = True
        trgMaterial_L01C05.VListStyle = 0
        trgMaterial_L01C05.ZeroIsValid = False
        trgMaterial_L01C06.Alignment = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_L01C06.DataType = SUControls.SUGridColumnDataType.SUGridNumeric
        trgMaterial_L01C06.Editable = True
        trgMaterial_L01C06.Header = "Quant. a Receber"
        trgMaterial_L01C06.HeaderAlign = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_L01C06.Length = 0
        trgMaterial_L01C06.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgMaterial_L01C06.ThousandDelimiter = True
        trgMaterial_L01C06.VListStyle = 0
        trgMaterial_L01C06.ZeroIsValid = False
        trgMaterial_L01.Columns.Add(trgMaterial_L01C01)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C02)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C03)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C04)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C05)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C06)
        Me.trgMaterial.Layouts.Add(trgMaterial_L01)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.SUGridInsertHere
        Me.trgMaterial.Location = New System.Drawing.Point(8, 32)
        Me.trgMaterial.MarqueeStyle = SUControls.SUGridMarqueeStyle.SUGridMarqueeHighlightCellOnly
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(804, 247)
        Me.trgMaterial.TabIndex = 0
        '
        'ocxTab_TabPage1
        '
        Me.ocxTab_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.ocxTab_TabPage1.Controls.Add(Me.txtObservacao)
        Me.ocxTab_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxTab_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.ocxTab_TabPage1.Name = "ocxTab_TabPage1"
        Me.ocxTab_TabPage1.Size = New System.Drawing.Size(817, 283)
        Me.ocxTab_TabPage1.TabIndex = 1
        Me.ocxTab_TabPage1.Text = "Observação"
        '
        'txtObservacao
        '
        Me.txtObservacao.BackColor = System.Drawing.SystemColors.Menu
        Me.txtObservacao.BorderStyle = SUControls.SUMaskBorderStyle.SULine
        Me.txtObservacao.Caption = "Observações:"
        Me.txtObservacao.ConsiderNullAsZero = False
        Me.txtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.KeyPreview = True
        Me.txtObservacao.Location = New System.Drawing.Point(8, 40)
        Me.txtObservacao.Locked6 = True
        Me.txtObservacao.MaxLength = 2000
        Me.txtObservacao.MultiLine = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(794, 255)
        Me.txtObservacao.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "G"
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Enabled = False
        sbbButtonBar_B01.Text = "Grava"
        sbbButtonBar_B02.AccessKey = "E"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        sbbButtonBar_B02.Text = "Estorna"
        sbbButtonBar_B03.AccessKey = "I"
        sbbButtonBar_B03.CausesValidation = False
        sbbButtonBar_B03.Default = True
        sbbButtonBar_B03.Text = "Imprime"
        sbbButtonBar_B04.AccessKey = "L"
        sbbButtonBar_B04.CausesValidation = False
        sbbButtonBar_B04.Default = True
        sbbButtonBar_B04.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B03)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B04)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(840, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'txtnrAutorizacao
        '
        Me.txtnrAutorizacao.Caption = "Número do Documento:"
        Me.txtnrAutorizacao.ConsiderNullAsZero = False
        Me.txtnrAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrAutorizacao.HelpButton = True
        Me.txtnrAutorizacao.KeyPreview = True
        Me.txtnrAutorizacao.Location = New System.Drawing.Point(10, 67)
        Me.txtnrAutorizacao.MaxLength = 20
        Me.txtnrAutorizacao.Name = "txtnrAutorizacao"
        Me.txtnrAutorizacao.Size = New System.Drawing.Size(304, 20)
        Me.txtnrAutorizacao.TabIndex = 2
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.SUMaskDate
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(338, 69)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.SUMaskScrollbarHorizontal
        Me.mskdtMovimento.Size = New System.Drawing.Size(175, 20)
        Me.mskdtMovimento.TabIndex = 3
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.LeftJustify
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.SUMaskInteger
        Me.mskcdAlmoxarifado.DescriptionLength = 50
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(62, 42)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.SUMaskScrollbarHorizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(683, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.SUMaskDate
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(666, 71)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.SUMaskScrollbarHorizontal
        Me.mskdtEmissao.Size = New System.Drawing.Size(163, 20)
        Me.mskdtEmissao.TabIndex = 4
        '
        'trgTransferencias
        '
        Me.trgTransferencias.AllowTabs = False
        Me.trgTransferencias.AutoRedraw = True
        Me.trgTransferencias.ExitMode = SUControls.SUGridSelectionExitMode.SUGridHighLightOnExit
        Me.trgTransferencias.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgTransferencias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgTransferencias.Header = "Transferências que Aguardam o Recebimento"
        Me.trgTransferencias.KeyPreview = True
        trgTransferencias_L01C01.Alignment = SUControls.SUGridAlignment.CenterJustify
        trgTransferencias_L01C01.Header = "Almoxarifado"
        trgTransferencias_L01C01.HeaderAlign = SUControls.SUGridAlignment.CenterJustify
        trgTransferencias_L01C01.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgTransferencias_L01C01.VListStyle = 0
        trgTransferencias_L01C01.Width = 11
        trgTransferencias_L01C01.ZeroIsValid = False
        trgTransferencias_L01C02.Alignment = SUControls.SUGridAlignment.LeftJustify
        trgTransferencias_L01C02.Header = "Descrição do Almoxarifado de Origem"
        trgTransferencias_L01C02.HeaderAlign = SUControls.SUGridAlignment.LeftJustify
        trgTransferencias_L01C02.Length = 0
        trgTransferencias_L01C02.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgTransferencias_L01C02.VListStyle = 0
        trgTransferencias_L01C02.Width = 80
        trgTransferencias_L01C02.ZeroIsValid = False
        trgTransferencias_L01C03.Alignment = SUControls.SUGridAlignment.LeftJustify
        trgTransferencias_L01C03.Header = "Número da Transferência"
        trgTransferencias_L01C03.HeaderAlign = SUControls.SUGridAlignment.LeftJustify
        trgTransferencias_L01C03.Mask = "&&&&&"
        trgTransferencias_L01C03.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgTransferencias_L01C03.VListStyle = 0
        trgTransferencias_L01C03.Width = 23
        trgTransferencias_L01C03.ZeroIsValid = False
        trgTransferencias_L01C04.Header = "Data de Emissão"
        trgTransferencias_L01C04.Mask = "&&&&&"
        trgTransferencias_L01C04.Scrollbar = SUControls.SUGridScrollBar.SUGridScrollNone
        trgTransferencias_L01C04.VListStyle = 0
        trgTransferencias_L01C04.ZeroIsValid = False
        trgTransferencias_L01.Columns.Add(trgTransferencias_L01C01)
        trgTransferencias_L01.Columns.Add(trgTransferencias_L01C02)
        trgTransferencias_L01.Columns.Add(trgTransferencias_L01C03)
        trgTransferencias_L01.Columns.Add(trgTransferencias_L01C04)
        Me.trgTransferencias.Layouts.Add(trgTransferencias_L01)
        Me.trgTransferencias.LineInsertType = SUControls.SUGridLineInsertType.SUGridInsertHere
        Me.trgTransferencias.Location = New System.Drawing.Point(6, 129)
        Me.trgTransferencias.Name = "trgTransferencias"
        Me.trgTransferencias.Size = New System.Drawing.Size(827, 157)
        Me.trgTransferencias.TabIndex = 7
        '
        'mskcdAlmoxarifadoOrigem
        '
        Me.mskcdAlmoxarifadoOrigem.Alignment = SUControls.SUMaskAlignment.LeftJustify
        Me.mskcdAlmoxarifadoOrigem.Caption = "Almoxarifado Origem:"
        Me.mskcdAlmoxarifadoOrigem.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifadoOrigem.DataType = SUControls.SUMaskDataType.SUMaskInteger
        Me.mskcdAlmoxarifadoOrigem.DescriptionLength = 25
        Me.mskcdAlmoxarifadoOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifadoOrigem.HelpButton = True
        Me.mskcdAlmoxarifadoOrigem.KeyPreview = True
        Me.mskcdAlmoxarifadoOrigem.Location = New System.Drawing.Point(25, 96)
        Me.mskcdAlmoxarifadoOrigem.Mask = "####"
        Me.mskcdAlmoxarifadoOrigem.Name = "mskcdAlmoxarifadoOrigem"
        Me.mskcdAlmoxarifadoOrigem.Scrollbars = SUControls.SUMaskScrollbars.SUMaskScrollbarHorizontal
        Me.mskcdAlmoxarifadoOrigem.Size = New System.Drawing.Size(444, 20)
        Me.mskcdAlmoxarifadoOrigem.TabIndex = 5
        '
        'msknrTransf
        '
        Me.msknrTransf.Caption = "Documento da Transferência:"
        Me.msknrTransf.ConsiderNullAsZero = False
        Me.msknrTransf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrTransf.KeyPreview = True
        Me.msknrTransf.Location = New System.Drawing.Point(500, 96)
        Me.msknrTransf.MaxLength = 20
        Me.msknrTransf.Name = "msknrTransf"
        Me.msknrTransf.Size = New System.Drawing.Size(332, 20)
        Me.msknrTransf.TabIndex = 6
        '
        'frmConfirmaTransferencia
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(840, 605)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.ocxTab)
        Me.Controls.Add(Me.txtnrAutorizacao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.trgTransferencias)
        Me.Controls.Add(Me.mskcdAlmoxarifadoOrigem)
        Me.Controls.Add(Me.msknrTransf)
        Me.HelpContextID = 208000000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(85, 132)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConfirmaTransferencia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Recebimento da Transferência"
        CType(Me.ocxTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ocxTab.ResumeLayout(False)
        Me.ocxTab_TabPage0.ResumeLayout(False)
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ocxTab_TabPage1.ResumeLayout(False)
        CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrAutorizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgTransferencias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifadoOrigem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrTransf, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ocxTab As SUControls.SUTab
    Public WithEvents ocxTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public trgMaterial_L01C06 As SUControls.SUGridColumn
    Public WithEvents ocxTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents txtObservacao As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents txtnrAutorizacao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents trgTransferencias As SUControls.SUGrid
    Public trgTransferencias_L01 As SUControls.SUGridLayout
    Public trgTransferencias_L01C01 As SUControls.SUGridColumn
    Public trgTransferencias_L01C02 As SUControls.SUGridColumn
    Public trgTransferencias_L01C03 As SUControls.SUGridColumn
    Public trgTransferencias_L01C04 As SUControls.SUGridColumn
    Public WithEvents mskcdAlmoxarifadoOrigem As SUControls.SUMask
    Public WithEvents msknrTransf As SUControls.SUMask
End Class
