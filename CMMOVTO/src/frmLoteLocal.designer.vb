<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLoteLocal
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SuGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridLayout3 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoteLocal))
        Me.picTabs = New SUControls.SUTab
        Me.picTabs_TabPage0 = New System.Windows.Forms.TabPage
        Me.picVencimento = New SUControls.SUPictureBox
        Me.cmdDigitaLocal = New SUControls.SUCommandButton
        Me.panTotQuantidade = New SUControls.SULabel
        Me.trgMaterial = New SUControls.SUGrid
        Me.Label3 = New SUControls.SULabel
        Me.picTabs_TabPage1 = New System.Windows.Forms.TabPage
        Me.picLocalFisico = New SUControls.SUPictureBox
        Me.txtSaldoLocal = New SUControls.SUMask
        Me.panTotQuantidadeL = New SUControls.SULabel
        Me.txtqtdeMaterialL = New SUControls.SUMask
        Me.mskcdLocalFisico = New SUControls.SUMask
        Me.txtTotalLote = New SUControls.SUMask
        Me.trgLocalFisico = New SUControls.SUGrid
        Me.Label5 = New SUControls.SULabel
        Me.label2_001 = New SUControls.SULabel
        Me.lbldsLocalFisico = New SUControls.SULabel
        Me.txtTotalMaterial = New SUControls.SUMask
        Me.txtTipo = New SUControls.SUMask
        Me.txtsldQuantidade = New SUControls.SUMask
        Me.mskdtValidade = New SUControls.SUMask
        Me.mskLote = New SUControls.SUMask
        Me.txtqtdeMaterial = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.lblTipo = New SUControls.SULabel
        Me.lbldtMovimento = New SUControls.SULabel
        Me.lbldaMaterial = New SUControls.SULabel
        Me.label2_000 = New SUControls.SULabel
        Me.mskdtFabricacao = New SUControls.SUMask
        CType(Me.picTabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTabs.SuspendLayout()
        Me.picTabs_TabPage0.SuspendLayout()
        CType(Me.picVencimento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picVencimento.SuspendLayout()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTabs_TabPage1.SuspendLayout()
        CType(Me.picLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picLocalFisico.SuspendLayout()
        CType(Me.txtSaldoLocal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeMaterialL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalLote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtValidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFabricacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picTabs
        '
        Me.picTabs.Controls.Add(Me.picTabs_TabPage0)
        Me.picTabs.Controls.Add(Me.picTabs_TabPage1)
        Me.picTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs.ItemSize = New System.Drawing.Size(62, 20)
        Me.picTabs.Location = New System.Drawing.Point(4, 128)
        Me.picTabs.Multiline = True
        Me.picTabs.Name = "picTabs"
        Me.picTabs.SelectedIndex = 0
        Me.picTabs.ShowToolTips = True
        Me.picTabs.Size = New System.Drawing.Size(677, 233)
        Me.picTabs.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picTabs.Tab = 0
        Me.picTabs.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picTabs.TabIndex = 11
        Me.picTabs.TabMaxWidth = 0!
        '
        'picTabs_TabPage0
        '
        Me.picTabs_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs_TabPage0.Controls.Add(Me.picVencimento)
        Me.picTabs_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picTabs_TabPage0.Name = "picTabs_TabPage0"
        Me.picTabs_TabPage0.Size = New System.Drawing.Size(669, 205)
        Me.picTabs_TabPage0.TabIndex = 0
        Me.picTabs_TabPage0.Text = "Vencimento"
        '
        'picVencimento
        '
        Me.picVencimento.AutoRedraw = True
        Me.picVencimento.BackColor = System.Drawing.SystemColors.Control
        Me.picVencimento.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picVencimento.Controls.Add(Me.cmdDigitaLocal)
        Me.picVencimento.Controls.Add(Me.panTotQuantidade)
        Me.picVencimento.Controls.Add(Me.trgMaterial)
        Me.picVencimento.Controls.Add(Me.Label3)
        Me.picVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picVencimento.ForeColor = System.Drawing.SystemColors.Control
        Me.picVencimento.Location = New System.Drawing.Point(4, 4)
        Me.picVencimento.Name = "picVencimento"
        Me.picVencimento.Size = New System.Drawing.Size(659, 199)
        Me.picVencimento.TabIndex = 22
        '
        'cmdDigitaLocal
        '
        Me.cmdDigitaLocal.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDigitaLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDigitaLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDigitaLocal.Location = New System.Drawing.Point(8, 172)
        Me.cmdDigitaLocal.Name = "cmdDigitaLocal"
        Me.cmdDigitaLocal.Size = New System.Drawing.Size(145, 21)
        Me.cmdDigitaLocal.TabIndex = 4
        Me.cmdDigitaLocal.TabStop = False
        Me.cmdDigitaLocal.Text = "&Digita Local Físico >>"
        Me.cmdDigitaLocal.UseVisualStyleBackColor = False
        '
        'panTotQuantidade
        '
        Me.panTotQuantidade.BackColor = System.Drawing.SystemColors.Control
        Me.panTotQuantidade.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panTotQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.24!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panTotQuantidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTotQuantidade.Location = New System.Drawing.Point(336, 152)
        Me.panTotQuantidade.Name = "panTotQuantidade"
        Me.panTotQuantidade.Size = New System.Drawing.Size(173, 17)
        Me.panTotQuantidade.TabIndex = 23
        Me.panTotQuantidade.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn1.Header = "Lote"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn1.Length = 10
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 33
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Header = "Data de Fabricação"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Length = 17
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 17
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Header = "Data de Validade"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn3.Length = 17
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn4.Header = "Quantidade"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn4.Length = 15
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 16
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn5.Header = "Saldo"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn5.Length = 0
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn1)
        SuGridLayout2.Columns.Add(SuGridColumn2)
        SuGridLayout2.Columns.Add(SuGridColumn3)
        SuGridLayout2.Columns.Add(SuGridColumn4)
        SuGridLayout2.Columns.Add(SuGridColumn5)
        Me.trgMaterial.Layouts.Add(SuGridLayout2)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.Last
        Me.trgMaterial.Location = New System.Drawing.Point(8, 8)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(649, 142)
        Me.trgMaterial.TabIndex = 3
        Me.trgMaterial.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(223, 154)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Quantidade Digitada:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picTabs_TabPage1
        '
        Me.picTabs_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs_TabPage1.Controls.Add(Me.picLocalFisico)
        Me.picTabs_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabs_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picTabs_TabPage1.Name = "picTabs_TabPage1"
        Me.picTabs_TabPage1.Size = New System.Drawing.Size(669, 205)
        Me.picTabs_TabPage1.TabIndex = 1
        Me.picTabs_TabPage1.Text = "Local Físico"
        '
        'picLocalFisico
        '
        Me.picLocalFisico.AutoRedraw = True
        Me.picLocalFisico.BackColor = System.Drawing.SystemColors.Control
        Me.picLocalFisico.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picLocalFisico.Controls.Add(Me.txtSaldoLocal)
        Me.picLocalFisico.Controls.Add(Me.panTotQuantidadeL)
        Me.picLocalFisico.Controls.Add(Me.txtqtdeMaterialL)
        Me.picLocalFisico.Controls.Add(Me.mskcdLocalFisico)
        Me.picLocalFisico.Controls.Add(Me.txtTotalLote)
        Me.picLocalFisico.Controls.Add(Me.trgLocalFisico)
        Me.picLocalFisico.Controls.Add(Me.Label5)
        Me.picLocalFisico.Controls.Add(Me.label2_001)
        Me.picLocalFisico.Controls.Add(Me.lbldsLocalFisico)
        Me.picLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLocalFisico.ForeColor = System.Drawing.SystemColors.Control
        Me.picLocalFisico.Location = New System.Drawing.Point(4, 4)
        Me.picLocalFisico.Name = "picLocalFisico"
        Me.picLocalFisico.Size = New System.Drawing.Size(662, 201)
        Me.picLocalFisico.TabIndex = 21
        '
        'txtSaldoLocal
        '
        Me.txtSaldoLocal.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtSaldoLocal.Caption = "Saldo:"
        Me.txtSaldoLocal.ConsiderNullAsZero = False
        Me.txtSaldoLocal.DataType = SUControls.SUMaskDataType.Currency
        Me.txtSaldoLocal.Enabled = False
        Me.txtSaldoLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaldoLocal.HelpContextID = 200
        Me.txtSaldoLocal.KeyPreview = True
        Me.txtSaldoLocal.Location = New System.Drawing.Point(504, 8)
        Me.txtSaldoLocal.Mask = "##########0,00"
        Me.txtSaldoLocal.Name = "txtSaldoLocal"
        Me.txtSaldoLocal.Size = New System.Drawing.Size(149, 20)
        Me.txtSaldoLocal.TabIndex = 5
        Me.txtSaldoLocal.TabStop = False
        Me.txtSaldoLocal.Tag = ""
        Me.txtSaldoLocal.ThousandDelimiter = True
        '
        'panTotQuantidadeL
        '
        Me.panTotQuantidadeL.BackColor = System.Drawing.SystemColors.Control
        Me.panTotQuantidadeL.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panTotQuantidadeL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panTotQuantidadeL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTotQuantidadeL.Location = New System.Drawing.Point(193, 180)
        Me.panTotQuantidadeL.Name = "panTotQuantidadeL"
        Me.panTotQuantidadeL.Size = New System.Drawing.Size(179, 17)
        Me.panTotQuantidadeL.TabIndex = 6
        Me.panTotQuantidadeL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtqtdeMaterialL
        '
        Me.txtqtdeMaterialL.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdeMaterialL.Caption = "Quantidade:"
        Me.txtqtdeMaterialL.ConsiderNullAsZero = False
        Me.txtqtdeMaterialL.DataType = SUControls.SUMaskDataType.Currency
        Me.txtqtdeMaterialL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterialL.HelpContextID = 4
        Me.txtqtdeMaterialL.KeyPreview = True
        Me.txtqtdeMaterialL.Location = New System.Drawing.Point(4, 28)
        Me.txtqtdeMaterialL.Mask = "#######0,00"
        Me.txtqtdeMaterialL.Name = "txtqtdeMaterialL"
        Me.txtqtdeMaterialL.Size = New System.Drawing.Size(178, 20)
        Me.txtqtdeMaterialL.TabIndex = 10
        Me.txtqtdeMaterialL.Tag = ""
        Me.txtqtdeMaterialL.ThousandDelimiter = True
        '
        'mskcdLocalFisico
        '
        Me.mskcdLocalFisico.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdLocalFisico.ConsiderNullAsZero = False
        Me.mskcdLocalFisico.DataType = SUControls.SUMaskDataType.Currency
        Me.mskcdLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalFisico.HelpButton = True
        Me.mskcdLocalFisico.HelpContextID = 1
        Me.mskcdLocalFisico.KeyPreview = True
        Me.mskcdLocalFisico.Location = New System.Drawing.Point(72, 8)
        Me.mskcdLocalFisico.Mask = "#####"
        Me.mskcdLocalFisico.Name = "mskcdLocalFisico"
        Me.mskcdLocalFisico.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdLocalFisico.Size = New System.Drawing.Size(66, 20)
        Me.mskcdLocalFisico.TabIndex = 8
        '
        'txtTotalLote
        '
        Me.txtTotalLote.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtTotalLote.Caption = "Total da Entrada:"
        Me.txtTotalLote.ConsiderNullAsZero = False
        Me.txtTotalLote.DataType = SUControls.SUMaskDataType.Currency
        Me.txtTotalLote.Enabled = False
        Me.txtTotalLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalLote.HelpContextID = 200
        Me.txtTotalLote.KeyPreview = True
        Me.txtTotalLote.Location = New System.Drawing.Point(452, 28)
        Me.txtTotalLote.Mask = "##########0,00"
        Me.txtTotalLote.Name = "txtTotalLote"
        Me.txtTotalLote.Size = New System.Drawing.Size(201, 20)
        Me.txtTotalLote.TabIndex = 25
        Me.txtTotalLote.TabStop = False
        Me.txtTotalLote.Tag = ""
        Me.txtTotalLote.ThousandDelimiter = True
        '
        'trgLocalFisico
        '
        Me.trgLocalFisico.AutoRedraw = True
        Me.trgLocalFisico.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgLocalFisico.KeyPreview = True
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn6.Header = "Local Físico"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn6.Length = 12
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 10
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn7.Header = "Descrição"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn7.Length = 30
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 25
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn8.Header = "Saldo"
        SuGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn8.Length = 0
        SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 14
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn9.Header = "Quantidade"
        SuGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn9.Length = 15
        SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 14
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn10.Header = "Lote"
        SuGridColumn10.Length = 0
        SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 25
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Header = "Vencto."
        SuGridColumn11.Length = 0
        SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.No
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.Width = 10
        SuGridColumn11.ZeroIsValid = False
        SuGridLayout3.Columns.Add(SuGridColumn6)
        SuGridLayout3.Columns.Add(SuGridColumn7)
        SuGridLayout3.Columns.Add(SuGridColumn8)
        SuGridLayout3.Columns.Add(SuGridColumn9)
        SuGridLayout3.Columns.Add(SuGridColumn10)
        SuGridLayout3.Columns.Add(SuGridColumn11)
        Me.trgLocalFisico.Layouts.Add(SuGridLayout3)
        Me.trgLocalFisico.LineInsertType = SUControls.SUGridLineInsertType.Last
        Me.trgLocalFisico.Location = New System.Drawing.Point(4, 52)
        Me.trgLocalFisico.Name = "trgLocalFisico"
        Me.trgLocalFisico.RemoveEmptyRowOnExit = True
        Me.trgLocalFisico.Size = New System.Drawing.Size(650, 124)
        Me.trgLocalFisico.TabIndex = 24
        Me.trgLocalFisico.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(75, 184)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(107, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Quantidade Digitada:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'label2_001
        '
        Me.label2_001.BackColor = System.Drawing.SystemColors.Control
        Me.label2_001.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.label2_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.label2_001.Location = New System.Drawing.Point(0, 12)
        Me.label2_001.Name = "label2_001"
        Me.label2_001.Size = New System.Drawing.Size(70, 13)
        Me.label2_001.TabIndex = 12
        Me.label2_001.Text = "Local Físico:"
        Me.label2_001.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsLocalFisico
        '
        Me.lbldsLocalFisico.BackColor = System.Drawing.Color.Blue
        Me.lbldsLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocalFisico.Location = New System.Drawing.Point(140, 12)
        Me.lbldsLocalFisico.Name = "lbldsLocalFisico"
        Me.lbldsLocalFisico.Size = New System.Drawing.Size(321, 13)
        Me.lbldsLocalFisico.TabIndex = 17
        Me.lbldsLocalFisico.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtTotalMaterial
        '
        Me.txtTotalMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtTotalMaterial.Caption = "Total da Entrada:"
        Me.txtTotalMaterial.ConsiderNullAsZero = False
        Me.txtTotalMaterial.DataType = SUControls.SUMaskDataType.Currency
        Me.txtTotalMaterial.Enabled = False
        Me.txtTotalMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalMaterial.HelpContextID = 200
        Me.txtTotalMaterial.KeyPreview = True
        Me.txtTotalMaterial.Location = New System.Drawing.Point(445, 106)
        Me.txtTotalMaterial.Mask = "##########0,00"
        Me.txtTotalMaterial.Name = "txtTotalMaterial"
        Me.txtTotalMaterial.Size = New System.Drawing.Size(221, 20)
        Me.txtTotalMaterial.TabIndex = 10
        Me.txtTotalMaterial.Tag = ""
        Me.txtTotalMaterial.ThousandDelimiter = True
        '
        'txtTipo
        '
        Me.txtTipo.ConsiderNullAsZero = False
        Me.txtTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipo.KeyPreview = True
        Me.txtTipo.Location = New System.Drawing.Point(544, 62)
        Me.txtTipo.MaxLength = 32767
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(121, 20)
        Me.txtTipo.TabIndex = 4
        Me.txtTipo.Text = "Entrada/Saida"
        Me.txtTipo.Visible = False
        '
        'txtsldQuantidade
        '
        Me.txtsldQuantidade.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtsldQuantidade.Caption = "Saldo:"
        Me.txtsldQuantidade.ConsiderNullAsZero = False
        Me.txtsldQuantidade.DataType = SUControls.SUMaskDataType.Currency
        Me.txtsldQuantidade.Enabled = False
        Me.txtsldQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsldQuantidade.HelpContextID = 200
        Me.txtsldQuantidade.KeyPreview = True
        Me.txtsldQuantidade.Location = New System.Drawing.Point(497, 84)
        Me.txtsldQuantidade.Mask = "##########0,00"
        Me.txtsldQuantidade.Name = "txtsldQuantidade"
        Me.txtsldQuantidade.Size = New System.Drawing.Size(169, 20)
        Me.txtsldQuantidade.TabIndex = 8
        Me.txtsldQuantidade.Tag = ""
        Me.txtsldQuantidade.ThousandDelimiter = True
        '
        'mskdtValidade
        '
        Me.mskdtValidade.Alignment = SUControls.SUMaskAlignment.Center
        Me.mskdtValidade.ConsiderNullAsZero = False
        Me.mskdtValidade.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtValidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtValidade.HelpContextID = 2
        Me.mskdtValidade.KeyPreview = True
        Me.mskdtValidade.Location = New System.Drawing.Point(102, 84)
        Me.mskdtValidade.Mask = "DD/MM/YYYY"
        Me.mskdtValidade.Name = "mskdtValidade"
        Me.mskdtValidade.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtValidade.Size = New System.Drawing.Size(83, 20)
        Me.mskdtValidade.TabIndex = 6
        '
        'mskLote
        '
        Me.mskLote.Caption = "Lote:"
        Me.mskLote.CausesValidation = False
        Me.mskLote.ConsiderNullAsZero = False
        Me.mskLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLote.HelpButton = True
        Me.mskLote.HelpContextID = 1
        Me.mskLote.KeyPreview = True
        Me.mskLote.Location = New System.Drawing.Point(70, 62)
        Me.mskLote.MaxLength = 20
        Me.mskLote.Name = "mskLote"
        Me.mskLote.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskLote.Size = New System.Drawing.Size(279, 20)
        Me.mskLote.TabIndex = 3
        '
        'txtqtdeMaterial
        '
        Me.txtqtdeMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdeMaterial.Caption = "Quantidade:"
        Me.txtqtdeMaterial.ConsiderNullAsZero = False
        Me.txtqtdeMaterial.DataType = SUControls.SUMaskDataType.Currency
        Me.txtqtdeMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterial.HelpContextID = 4
        Me.txtqtdeMaterial.KeyPreview = True
        Me.txtqtdeMaterial.Location = New System.Drawing.Point(34, 106)
        Me.txtqtdeMaterial.Mask = "#######0,00"
        Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
        Me.txtqtdeMaterial.Size = New System.Drawing.Size(165, 20)
        Me.txtqtdeMaterial.TabIndex = 9
        Me.txtqtdeMaterial.Tag = ""
        Me.txtqtdeMaterial.ThousandDelimiter = True
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(686, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'lblTipo
        '
        Me.lblTipo.AutoSize = True
        Me.lblTipo.BackColor = System.Drawing.Color.White
        Me.lblTipo.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipo.Location = New System.Drawing.Point(6, 62)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(32, 13)
        Me.lblTipo.TabIndex = 2
        Me.lblTipo.Text = "TIPO"
        Me.lblTipo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblTipo.Visible = False
        '
        'lbldtMovimento
        '
        Me.lbldtMovimento.AutoSize = True
        Me.lbldtMovimento.BackColor = System.Drawing.Color.White
        Me.lbldtMovimento.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lbldtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtMovimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtMovimento.Location = New System.Drawing.Point(135, 299)
        Me.lbldtMovimento.Name = "lbldtMovimento"
        Me.lbldtMovimento.Size = New System.Drawing.Size(115, 20)
        Me.lbldtMovimento.TabIndex = 16
        Me.lbldtMovimento.Text = "lbldtMovimento"
        Me.lbldtMovimento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(6, 43)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(630, 13)
        Me.lbldaMaterial.TabIndex = 1
        Me.lbldaMaterial.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'label2_000
        '
        Me.label2_000.BackColor = System.Drawing.SystemColors.Control
        Me.label2_000.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.label2_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label2_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.label2_000.Location = New System.Drawing.Point(6, 88)
        Me.label2_000.Name = "label2_000"
        Me.label2_000.Size = New System.Drawing.Size(94, 13)
        Me.label2_000.TabIndex = 5
        Me.label2_000.Text = "Data de Validade:"
        Me.label2_000.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskdtFabricacao
        '
        Me.mskdtFabricacao.Caption = "Data de Fabricação:"
        Me.mskdtFabricacao.ConsiderNullAsZero = False
        Me.mskdtFabricacao.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFabricacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFabricacao.HelpContextID = 2
        Me.mskdtFabricacao.KeyPreview = True
        Me.mskdtFabricacao.Location = New System.Drawing.Point(220, 84)
        Me.mskdtFabricacao.Mask = "DD/MM/YYYY"
        Me.mskdtFabricacao.Name = "mskdtFabricacao"
        Me.mskdtFabricacao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtFabricacao.Size = New System.Drawing.Size(192, 20)
        Me.mskdtFabricacao.TabIndex = 7
        '
        'frmLoteLocal
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(686, 367)
        Me.Controls.Add(Me.mskdtFabricacao)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picTabs)
        Me.Controls.Add(Me.txtTotalMaterial)
        Me.Controls.Add(Me.txtTipo)
        Me.Controls.Add(Me.txtsldQuantidade)
        Me.Controls.Add(Me.mskdtValidade)
        Me.Controls.Add(Me.mskLote)
        Me.Controls.Add(Me.txtqtdeMaterial)
        Me.Controls.Add(Me.lblTipo)
        Me.Controls.Add(Me.lbldtMovimento)
        Me.Controls.Add(Me.lbldaMaterial)
        Me.Controls.Add(Me.label2_000)
        Me.HelpContextID = 8
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(169, 208)
        Me.MaxButton = False
        Me.Name = "frmLoteLocal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Digitação do Vencimento dos Materiais"
        CType(Me.picTabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTabs.ResumeLayout(False)
        Me.picTabs_TabPage0.ResumeLayout(False)
        CType(Me.picVencimento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picVencimento.ResumeLayout(False)
        Me.picVencimento.PerformLayout()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTabs_TabPage1.ResumeLayout(False)
        CType(Me.picLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picLocalFisico.ResumeLayout(False)
        Me.picLocalFisico.PerformLayout()
        CType(Me.txtSaldoLocal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeMaterialL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalLote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtValidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFabricacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents picTabs As SUControls.SUTab
    Public WithEvents picTabs_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picVencimento As SUControls.SUPictureBox
    Public WithEvents cmdDigitaLocal As SUControls.SUCommandButton
    Public WithEvents panTotQuantidade As SUControls.SULabel
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents picTabs_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picLocalFisico As SUControls.SUPictureBox
    Public WithEvents txtSaldoLocal As SUControls.SUMask
    Public WithEvents panTotQuantidadeL As SUControls.SULabel
    Public WithEvents txtqtdeMaterialL As SUControls.SUMask
    Public WithEvents mskcdLocalFisico As SUControls.SUMask
    Public WithEvents txtTotalLote As SUControls.SUMask
    Public WithEvents trgLocalFisico As SUControls.SUGrid
    Public trgLocalFisico_L01 As SUControls.SUGridLayout
    Public trgLocalFisico_L01C01 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C02 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C03 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C04 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C05 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C06 As SUControls.SUGridColumn
    Public WithEvents Label5 As SUControls.SULabel
    Public WithEvents label2_001 As SUControls.SULabel
    Public WithEvents lbldsLocalFisico As SUControls.SULabel
    Public WithEvents txtTotalMaterial As SUControls.SUMask
    Public WithEvents txtTipo As SUControls.SUMask
    Public WithEvents txtsldQuantidade As SUControls.SUMask
    Public WithEvents mskdtValidade As SUControls.SUMask
    Public WithEvents mskLote As SUControls.SUMask
    Public WithEvents txtqtdeMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents lblTipo As SUControls.SULabel
    Public WithEvents lbldtMovimento As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents label2_000 As SUControls.SULabel
    Public WithEvents mskdtFabricacao As SUControls.SUMask

End Class
