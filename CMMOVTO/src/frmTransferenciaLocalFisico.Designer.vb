<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransferenciaLocalFisico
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
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransferenciaLocalFisico))
        Me.mskcdAlmoxarifadoDestino = New SUControls.SUMask()
        Me.mskcdAlmoxarifadoOrigem = New SUControls.SUMask()
        Me.fraLocalFisico = New SUControls.SUFrame()
        Me.panTotQuantidade = New SUControls.SULabel()
        Me.trgLocalfisico = New SUControls.SUGrid()
        Me.picLote = New SUControls.SUPictureBox()
        Me.mskLote = New SUControls.SUMask()
        Me.mskdtValidade = New SUControls.SUMask()
        Me.txtsldQuantidadeDestino = New SUControls.SUMask()
        Me.txtsldQuantidadeOrigem = New SUControls.SUMask()
        Me.txtqtdeMaterial = New SUControls.SUMask()
        Me.mskcdLocalFisicoOrigem = New SUControls.SUMask()
        Me.mskcdLocalFisicoDestino = New SUControls.SUMask()
        Me.Label3 = New SUControls.SULabel()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Label10 = New SUControls.SULabel()
        Me.lblDsUnidade = New SUControls.SULabel()
        CType(Me.mskcdAlmoxarifadoDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifadoOrigem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraLocalFisico.SuspendLayout()
        CType(Me.trgLocalfisico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picLote.SuspendLayout()
        CType(Me.mskLote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtValidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsldQuantidadeDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsldQuantidadeOrigem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLocalFisicoOrigem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLocalFisicoDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskcdAlmoxarifadoDestino
        '
        Me.mskcdAlmoxarifadoDestino.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifadoDestino.Caption = "Almoxarifado de Destino:"
        Me.mskcdAlmoxarifadoDestino.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifadoDestino.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdAlmoxarifadoDestino.DescriptionLength = 45
        Me.mskcdAlmoxarifadoDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifadoDestino.HelpButton = True
        Me.mskcdAlmoxarifadoDestino.KeyPreview = True
        Me.mskcdAlmoxarifadoDestino.Location = New System.Drawing.Point(4, 63)
        Me.mskcdAlmoxarifadoDestino.Mask = "####"
        Me.mskcdAlmoxarifadoDestino.Name = "mskcdAlmoxarifadoDestino"
        Me.mskcdAlmoxarifadoDestino.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdAlmoxarifadoDestino.Size = New System.Drawing.Size(682, 20)
        Me.mskcdAlmoxarifadoDestino.TabIndex = 1
        '
        'mskcdAlmoxarifadoOrigem
        '
        Me.mskcdAlmoxarifadoOrigem.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifadoOrigem.Caption = "Almoxarifado de Origem:"
        Me.mskcdAlmoxarifadoOrigem.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifadoOrigem.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdAlmoxarifadoOrigem.DescriptionLength = 45
        Me.mskcdAlmoxarifadoOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifadoOrigem.HelpButton = True
        Me.mskcdAlmoxarifadoOrigem.KeyPreview = True
        Me.mskcdAlmoxarifadoOrigem.Location = New System.Drawing.Point(8, 40)
        Me.mskcdAlmoxarifadoOrigem.Mask = "####"
        Me.mskcdAlmoxarifadoOrigem.Name = "mskcdAlmoxarifadoOrigem"
        Me.mskcdAlmoxarifadoOrigem.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdAlmoxarifadoOrigem.Size = New System.Drawing.Size(678, 20)
        Me.mskcdAlmoxarifadoOrigem.TabIndex = 0
        '
        'fraLocalFisico
        '
        Me.fraLocalFisico.BackColor = System.Drawing.SystemColors.Control
        Me.fraLocalFisico.Controls.Add(Me.panTotQuantidade)
        Me.fraLocalFisico.Controls.Add(Me.trgLocalfisico)
        Me.fraLocalFisico.Controls.Add(Me.picLote)
        Me.fraLocalFisico.Controls.Add(Me.txtsldQuantidadeDestino)
        Me.fraLocalFisico.Controls.Add(Me.txtsldQuantidadeOrigem)
        Me.fraLocalFisico.Controls.Add(Me.txtqtdeMaterial)
        Me.fraLocalFisico.Controls.Add(Me.mskcdLocalFisicoOrigem)
        Me.fraLocalFisico.Controls.Add(Me.mskcdLocalFisicoDestino)
        Me.fraLocalFisico.Controls.Add(Me.Label3)
        Me.fraLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLocalFisico.Location = New System.Drawing.Point(2, 155)
        Me.fraLocalFisico.Name = "fraLocalFisico"
        Me.fraLocalFisico.Size = New System.Drawing.Size(686, 425)
        Me.fraLocalFisico.TabIndex = 19
        Me.fraLocalFisico.TabStop = False
        '
        'panTotQuantidade
        '
        Me.panTotQuantidade.BackColor = System.Drawing.SystemColors.Control
        Me.panTotQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panTotQuantidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panTotQuantidade.Location = New System.Drawing.Point(528, 402)
        Me.panTotQuantidade.Name = "panTotQuantidade"
        Me.panTotQuantidade.Size = New System.Drawing.Size(113, 15)
        Me.panTotQuantidade.TabIndex = 20
        Me.panTotQuantidade.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgLocalfisico
        '
        Me.trgLocalfisico.AutoRedraw = True
        Me.trgLocalfisico.ExitMode = SUControls.SUGridSelectionExitMode.Column
        Me.trgLocalfisico.FillStyle = 0
        Me.trgLocalfisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgLocalfisico.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn1.Header = "Lote"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn1.Mask = "&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&"
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.Default
        SUGridColumn1.VListStyle = CType(0, Short)
        SUGridColumn1.Width = 40
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn2.Header = "Local Físico Origem"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn2.Mask = "&&&&&&&&&&&&&&&&&&&"
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.Default
        SUGridColumn2.Visible = False
        SUGridColumn2.VListStyle = CType(0, Short)
        SUGridColumn2.Width = 10
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn3.Editable = True
        SUGridColumn3.Header = "Local Físico de Origem"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn3.Mask = "&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&"
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.Default
        SUGridColumn3.VListStyle = CType(0, Short)
        SUGridColumn3.Width = 25
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn4.Header = "Local Físico Destino"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn4.Mask = "&&&&&&&&&&&&&&&&&&&&"
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.Default
        SUGridColumn4.Visible = False
        SUGridColumn4.VListStyle = CType(0, Short)
        SUGridColumn4.Width = 20
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn5.Editable = True
        SUGridColumn5.Header = "Local Físico de Destino"
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn5.Mask = "&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&&"
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.Default
        SUGridColumn5.VListStyle = CType(0, Short)
        SUGridColumn5.Width = 25
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn6.Editable = True
        SUGridColumn6.Header = "Quantidade"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn6.Mask = "&&&&&&&&&&&&&"
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.Default
        SUGridColumn6.VListStyle = CType(0, Short)
        SUGridColumn6.Width = 10
        SUGridColumn6.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        SUGridLayout1.Columns.Add(SUGridColumn6)
        Me.trgLocalfisico.Layouts.Add(SUGridLayout1)
        Me.trgLocalfisico.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgLocalfisico.Location = New System.Drawing.Point(12, 108)
        Me.trgLocalfisico.Name = "trgLocalfisico"
        Me.trgLocalfisico.SelectedBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgLocalfisico.SelectedForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.trgLocalfisico.Size = New System.Drawing.Size(665, 286)
        Me.trgLocalfisico.TabIndex = 8
        Me.trgLocalfisico.TabStop = False
        Me.trgLocalfisico.UserLayout = False
        '
        'picLote
        '
        Me.picLote.BackColor = System.Drawing.SystemColors.Control
        Me.picLote.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picLote.Controls.Add(Me.mskLote)
        Me.picLote.Controls.Add(Me.mskdtValidade)
        Me.picLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLote.ForeColor = System.Drawing.SystemColors.Control
        Me.picLote.Location = New System.Drawing.Point(8, 11)
        Me.picLote.Name = "picLote"
        Me.picLote.Size = New System.Drawing.Size(725, 21)
        Me.picLote.TabIndex = 6
        Me.picLote.Visible = False
        '
        'mskLote
        '
        Me.mskLote.Caption = "Lote:"
        Me.mskLote.ConsiderNullAsZero = False
        Me.mskLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLote.HelpButton = True
        Me.mskLote.KeyPreview = True
        Me.mskLote.Location = New System.Drawing.Point(90, 0)
        Me.mskLote.Mask = "&&&&&&&&&&&&&&&&&&&&"
        Me.mskLote.MaxLength = 32767
        Me.mskLote.Name = "mskLote"
        Me.mskLote.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskLote.Size = New System.Drawing.Size(279, 20)
        Me.mskLote.TabIndex = 5
        '
        'mskdtValidade
        '
        Me.mskdtValidade.Caption = "Validade:"
        Me.mskdtValidade.ConsiderNullAsZero = False
        Me.mskdtValidade.DataType = SUControls.SUMaskDataType.ShortDate
        Me.mskdtValidade.Enabled = False
        Me.mskdtValidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtValidade.KeyPreview = True
        Me.mskdtValidade.Location = New System.Drawing.Point(535, 0)
        Me.mskdtValidade.Mask = "DD/MM/YYYY"
        Me.mskdtValidade.Name = "mskdtValidade"
        Me.mskdtValidade.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtValidade.Size = New System.Drawing.Size(131, 20)
        Me.mskdtValidade.TabIndex = 7
        '
        'txtsldQuantidadeDestino
        '
        Me.txtsldQuantidadeDestino.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtsldQuantidadeDestino.Caption = "Saldo:"
        Me.txtsldQuantidadeDestino.ConsiderNullAsZero = False
        Me.txtsldQuantidadeDestino.DataType = SUControls.SUMaskDataType.Integer
        Me.txtsldQuantidadeDestino.Enabled = False
        Me.txtsldQuantidadeDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsldQuantidadeDestino.KeyPreview = True
        Me.txtsldQuantidadeDestino.Location = New System.Drawing.Point(555, 57)
        Me.txtsldQuantidadeDestino.Mask = "0"
        Me.txtsldQuantidadeDestino.Name = "txtsldQuantidadeDestino"
        Me.txtsldQuantidadeDestino.Size = New System.Drawing.Size(129, 20)
        Me.txtsldQuantidadeDestino.TabIndex = 9
        Me.txtsldQuantidadeDestino.Tag = ""
        Me.txtsldQuantidadeDestino.ThousandDelimiter = True
        '
        'txtsldQuantidadeOrigem
        '
        Me.txtsldQuantidadeOrigem.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtsldQuantidadeOrigem.Caption = "Saldo:"
        Me.txtsldQuantidadeOrigem.ConsiderNullAsZero = False
        Me.txtsldQuantidadeOrigem.DataType = SUControls.SUMaskDataType.Integer
        Me.txtsldQuantidadeOrigem.Enabled = False
        Me.txtsldQuantidadeOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsldQuantidadeOrigem.KeyPreview = True
        Me.txtsldQuantidadeOrigem.Location = New System.Drawing.Point(555, 36)
        Me.txtsldQuantidadeOrigem.Mask = "0"
        Me.txtsldQuantidadeOrigem.Name = "txtsldQuantidadeOrigem"
        Me.txtsldQuantidadeOrigem.Size = New System.Drawing.Size(129, 20)
        Me.txtsldQuantidadeOrigem.TabIndex = 11
        Me.txtsldQuantidadeOrigem.Tag = ""
        Me.txtsldQuantidadeOrigem.ThousandDelimiter = True
        '
        'txtqtdeMaterial
        '
        Me.txtqtdeMaterial.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtqtdeMaterial.Caption = "Quantidade:"
        Me.txtqtdeMaterial.ConsiderNullAsZero = False
        Me.txtqtdeMaterial.DataType = SUControls.SUMaskDataType.Integer
        Me.txtqtdeMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterial.KeyPreview = True
        Me.txtqtdeMaterial.Location = New System.Drawing.Point(62, 80)
        Me.txtqtdeMaterial.Mask = "0"
        Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
        Me.txtqtdeMaterial.Size = New System.Drawing.Size(165, 20)
        Me.txtqtdeMaterial.TabIndex = 12
        Me.txtqtdeMaterial.Tag = ""
        Me.txtqtdeMaterial.ThousandDelimiter = True
        '
        'mskcdLocalFisicoOrigem
        '
        Me.mskcdLocalFisicoOrigem.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdLocalFisicoOrigem.Caption = "Local Físico de Origem:"
        Me.mskcdLocalFisicoOrigem.ConsiderNullAsZero = False
        Me.mskcdLocalFisicoOrigem.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdLocalFisicoOrigem.DescriptionLength = 32
        Me.mskcdLocalFisicoOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalFisicoOrigem.HelpButton = True
        Me.mskcdLocalFisicoOrigem.KeyPreview = True
        Me.mskcdLocalFisicoOrigem.Location = New System.Drawing.Point(10, 34)
        Me.mskcdLocalFisicoOrigem.Mask = "#####"
        Me.mskcdLocalFisicoOrigem.Name = "mskcdLocalFisicoOrigem"
        Me.mskcdLocalFisicoOrigem.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdLocalFisicoOrigem.Size = New System.Drawing.Size(537, 20)
        Me.mskcdLocalFisicoOrigem.TabIndex = 8
        '
        'mskcdLocalFisicoDestino
        '
        Me.mskcdLocalFisicoDestino.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdLocalFisicoDestino.Caption = "Local Físico de Destino:"
        Me.mskcdLocalFisicoDestino.ConsiderNullAsZero = False
        Me.mskcdLocalFisicoDestino.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdLocalFisicoDestino.DescriptionLength = 32
        Me.mskcdLocalFisicoDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalFisicoDestino.HelpButton = True
        Me.mskcdLocalFisicoDestino.KeyPreview = True
        Me.mskcdLocalFisicoDestino.Location = New System.Drawing.Point(6, 57)
        Me.mskcdLocalFisicoDestino.Mask = "#####"
        Me.mskcdLocalFisicoDestino.Name = "mskcdLocalFisicoDestino"
        Me.mskcdLocalFisicoDestino.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdLocalFisicoDestino.Size = New System.Drawing.Size(541, 20)
        Me.mskcdLocalFisicoDestino.TabIndex = 10
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BackStyle = 0
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(415, 404)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Quantidade Digitada:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.ShortDate
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(28, 85)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtMovimento.Size = New System.Drawing.Size(183, 20)
        Me.mskdtMovimento.TabIndex = 2
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DescriptionLength = 37
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(84, 108)
        Me.mskcdMaterial.MaxLength = 14
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(599, 20)
        Me.mskcdMaterial.TabIndex = 3
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, VBLibrary.VBRUN.AlignConstants)
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(696, 39)
        Me.sbbButtonBar.TabIndex = 14
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(11, 132)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(113, 15)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Unidade de Medida:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDsUnidade
        '
        Me.lblDsUnidade.BackColor = System.Drawing.SystemColors.Control
        Me.lblDsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsUnidade.Location = New System.Drawing.Point(132, 132)
        Me.lblDsUnidade.Name = "lblDsUnidade"
        Me.lblDsUnidade.Size = New System.Drawing.Size(453, 17)
        Me.lblDsUnidade.TabIndex = 18
        '
        'frmTransferenciaLocalFisico
        '
        Me.BorderStyle = CType(1, VBLibrary.VBRUN.FormBorderStyleConstants)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(696, 583)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdAlmoxarifadoDestino)
        Me.Controls.Add(Me.mskcdAlmoxarifadoOrigem)
        Me.Controls.Add(Me.fraLocalFisico)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblDsUnidade)
        Me.HelpContextID = 204020000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(41, 110)
        Me.MaxButton = False
        Me.Name = "frmTransferenciaLocalFisico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Digitação de Transferência de Local Físico"
        CType(Me.mskcdAlmoxarifadoDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifadoOrigem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraLocalFisico.ResumeLayout(False)
        Me.fraLocalFisico.PerformLayout()
        CType(Me.trgLocalfisico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picLote.ResumeLayout(False)
        CType(Me.mskLote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtValidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsldQuantidadeDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsldQuantidadeOrigem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLocalFisicoOrigem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLocalFisicoDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskcdAlmoxarifadoDestino As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifadoOrigem As SUControls.SUMask
    Public WithEvents fraLocalFisico As SUControls.SUFrame
    Public WithEvents trgLocalfisico As SUControls.SUGrid
    Public trgLocalfisico_L01 As SUControls.SUGridLayout
    Public trgLocalfisico_L01C01 As SUControls.SUGridColumn
    Public trgLocalfisico_L01C02 As SUControls.SUGridColumn
    Public trgLocalfisico_L01C03 As SUControls.SUGridColumn
    Public trgLocalfisico_L01C04 As SUControls.SUGridColumn
    Public trgLocalfisico_L01C05 As SUControls.SUGridColumn
    Public trgLocalfisico_L01C06 As SUControls.SUGridColumn
    Public WithEvents picLote As SUControls.SUPictureBox
    Public WithEvents mskLote As SUControls.SUMask
    Public WithEvents mskdtValidade As SUControls.SUMask
    Public WithEvents txtsldQuantidadeDestino As SUControls.SUMask
    Public WithEvents txtsldQuantidadeOrigem As SUControls.SUMask
    Public WithEvents txtqtdeMaterial As SUControls.SUMask
    Public WithEvents mskcdLocalFisicoOrigem As SUControls.SUMask
    Public WithEvents mskcdLocalFisicoDestino As SUControls.SUMask
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Label10 As SUControls.SULabel
    Public WithEvents lblDsUnidade As SUControls.SULabel
    Public WithEvents panTotQuantidade As SUControls.SULabel

End Class
