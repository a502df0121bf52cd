<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDigitacaoLocalFisico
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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDigitacaoLocalFisico))
        Me.Text1 = New SUControls.SUTextBox()
        Me.txtTotalMaterial = New SUControls.SUMask()
        Me.trgLocalFisico = New SUControls.SUGrid()
        Me.txtTipo = New SUControls.SUMask()
        Me.txtsldQuantidade = New SUControls.SUMask()
        Me.mskcdLocalFisico = New SUControls.SUMask()
        Me.txtqtdeMaterial = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Label3 = New SUControls.SULabel()
        Me.lbldtMovimento = New SUControls.SULabel()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.lblTotQuantidade = New SUControls.SULabel()
        CType(Me.txtTotalMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.Location = New System.Drawing.Point(16, 428)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(441, 20)
        Me.Text1.TabIndex = 12
        Me.Text1.Text = "Este campo foi criado para corrigir um problema de foco do form."
        '
        'txtTotalMaterial
        '
        Me.txtTotalMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtTotalMaterial.Caption = "Total da Entrada:"
        Me.txtTotalMaterial.ConsiderNullAsZero = False
        Me.txtTotalMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtTotalMaterial.Enabled = False
        Me.txtTotalMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalMaterial.HelpContextID = 200
        Me.txtTotalMaterial.KeyPreview = True
        Me.txtTotalMaterial.Location = New System.Drawing.Point(297, 111)
        Me.txtTotalMaterial.Mask = "##########0,00"
        Me.txtTotalMaterial.Name = "txtTotalMaterial"
        Me.txtTotalMaterial.Size = New System.Drawing.Size(221, 20)
        Me.txtTotalMaterial.TabIndex = 6
        Me.txtTotalMaterial.Tag = ""
        Me.txtTotalMaterial.ThousandDelimiter = True
        '
        'trgLocalFisico
        '
        Me.trgLocalFisico.AutoRedraw = True
        Me.trgLocalFisico.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgLocalFisico.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn1.Header = "Local Físico"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn1.Length = 10
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 10
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn2.Header = "Descrição"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Length = 30
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 34
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn3.Header = "Saldo"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 18
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn4.Header = "Quantidade"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn4.Length = 15
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 18
        SuGridColumn4.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        Me.trgLocalFisico.Layouts.Add(SuGridLayout1)
        Me.trgLocalFisico.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgLocalFisico.Location = New System.Drawing.Point(4, 135)
        Me.trgLocalFisico.Name = "trgLocalFisico"
        Me.trgLocalFisico.RemoveEmptyRowOnExit = True
        Me.trgLocalFisico.Size = New System.Drawing.Size(522, 196)
        Me.trgLocalFisico.TabIndex = 7
        Me.trgLocalFisico.TabStop = False
        '
        'txtTipo
        '
        Me.txtTipo.ConsiderNullAsZero = False
        Me.txtTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipo.KeyPreview = True
        Me.txtTipo.Location = New System.Drawing.Point(397, 37)
        Me.txtTipo.MaxLength = 32767
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(121, 20)
        Me.txtTipo.TabIndex = 2
        Me.txtTipo.Text = "Entrada/Saida"
        Me.txtTipo.Visible = False
        '
        'txtsldQuantidade
        '
        Me.txtsldQuantidade.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtsldQuantidade.Caption = "Saldo:"
        Me.txtsldQuantidade.ConsiderNullAsZero = False
        Me.txtsldQuantidade.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtsldQuantidade.Enabled = False
        Me.txtsldQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsldQuantidade.HelpContextID = 200
        Me.txtsldQuantidade.KeyPreview = True
        Me.txtsldQuantidade.Location = New System.Drawing.Point(349, 84)
        Me.txtsldQuantidade.Mask = "##########0,00"
        Me.txtsldQuantidade.Name = "txtsldQuantidade"
        Me.txtsldQuantidade.Size = New System.Drawing.Size(169, 20)
        Me.txtsldQuantidade.TabIndex = 5
        Me.txtsldQuantidade.Tag = ""
        Me.txtsldQuantidade.ThousandDelimiter = True
        '
        'mskcdLocalFisico
        '
        Me.mskcdLocalFisico.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdLocalFisico.Caption = "Local Físico:"
        Me.mskcdLocalFisico.ConsiderNullAsZero = False
        Me.mskcdLocalFisico.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdLocalFisico.DescriptionLength = 32
        Me.mskcdLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalFisico.HelpButton = True
        Me.mskcdLocalFisico.HelpContextID = 1
        Me.mskcdLocalFisico.KeyPreview = True
        Me.mskcdLocalFisico.Location = New System.Drawing.Point(0, 60)
        Me.mskcdLocalFisico.Mask = "#####"
        Me.mskcdLocalFisico.Name = "mskcdLocalFisico"
        Me.mskcdLocalFisico.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdLocalFisico.Size = New System.Drawing.Size(501, 20)
        Me.mskcdLocalFisico.TabIndex = 3
        '
        'txtqtdeMaterial
        '
        Me.txtqtdeMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdeMaterial.Caption = "Quantidade:"
        Me.txtqtdeMaterial.ConsiderNullAsZero = False
        Me.txtqtdeMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtqtdeMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterial.HelpContextID = 4
        Me.txtqtdeMaterial.KeyPreview = True
        Me.txtqtdeMaterial.Location = New System.Drawing.Point(4, 84)
        Me.txtqtdeMaterial.Mask = "#######0,00"
        Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
        Me.txtqtdeMaterial.Size = New System.Drawing.Size(165, 20)
        Me.txtqtdeMaterial.TabIndex = 4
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(530, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(274, 340)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 13)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Quantidade Digitada:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldtMovimento
        '
        Me.lbldtMovimento.AutoSize = True
        Me.lbldtMovimento.BackColor = System.Drawing.Color.White
        Me.lbldtMovimento.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lbldtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtMovimento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtMovimento.Location = New System.Drawing.Point(135, 399)
        Me.lbldtMovimento.Name = "lbldtMovimento"
        Me.lbldtMovimento.Size = New System.Drawing.Size(115, 20)
        Me.lbldtMovimento.TabIndex = 10
        Me.lbldtMovimento.Text = "lbldtMovimento"
        Me.lbldtMovimento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(4, 41)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(329, 13)
        Me.lbldaMaterial.TabIndex = 1
        Me.lbldaMaterial.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTotQuantidade
        '
        Me.lblTotQuantidade.BackColor = System.Drawing.Color.White
        Me.lblTotQuantidade.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblTotQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotQuantidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotQuantidade.Location = New System.Drawing.Point(387, 340)
        Me.lblTotQuantidade.Name = "lblTotQuantidade"
        Me.lblTotQuantidade.Size = New System.Drawing.Size(131, 13)
        Me.lblTotQuantidade.TabIndex = 16
        Me.lblTotQuantidade.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmDigitacaoLocalFisico
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(530, 367)
        Me.Controls.Add(Me.lblTotQuantidade)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.txtTotalMaterial)
        Me.Controls.Add(Me.trgLocalFisico)
        Me.Controls.Add(Me.txtTipo)
        Me.Controls.Add(Me.txtsldQuantidade)
        Me.Controls.Add(Me.mskcdLocalFisico)
        Me.Controls.Add(Me.txtqtdeMaterial)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lbldtMovimento)
        Me.Controls.Add(Me.lbldaMaterial)
        Me.HelpContextID = 8
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(332, 189)
        Me.MaxButton = False
        Me.Name = "frmDigitacaoLocalFisico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Digitação do Local Físico dos Materiais"
        CType(Me.txtTotalMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public WithEvents Text1 As SUControls.SUTextBox
    Public WithEvents txtTotalMaterial As SUControls.SUMask
    Public WithEvents trgLocalFisico As SUControls.SUGrid
    Public trgLocalFisico_L01 As SUControls.SUGridLayout
    Public trgLocalFisico_L01C01 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C02 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C03 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C04 As SUControls.SUGridColumn
    Public WithEvents txtTipo As SUControls.SUMask
    Public WithEvents txtsldQuantidade As SUControls.SUMask
    Public WithEvents mskcdLocalFisico As SUControls.SUMask
    Public WithEvents txtqtdeMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents lbldtMovimento As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents lblTotQuantidade As SUControls.SULabel
End Class
