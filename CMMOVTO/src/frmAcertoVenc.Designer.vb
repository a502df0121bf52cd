<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcertoVenc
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
        Me.components = New System.ComponentModel.Container
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcertoVenc))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Me.txtfoco = New SUControls.SUTextBox
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.trgMaterial = New SUControls.SUGrid
        Me.mskcdMaterial = New SUControls.SUMask
        Me.mskdtMovimento = New SUControls.SUMask
        Me.msknrAcerto = New SUControls.SUMask
        Me.mskcdMotivo = New SUControls.SUMask
        Me.mskAlterarSaldo = New SUControls.SUMask
        Me.msksldQuantidade = New SUControls.SUMask
        Me.Label3 = New SUControls.SULabel
        Me.lblCustoMedio = New SUControls.SULabel
        Me.Label1 = New SUControls.SULabel
        Me.lblSaldo = New SUControls.SULabel
        Me.lblGLFControle = New SUControls.SULabel
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrAcerto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskAlterarSaldo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msksldQuantidade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtfoco
        '
        Me.txtfoco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfoco.Location = New System.Drawing.Point(576, 820)
        Me.txtfoco.Name = "txtfoco"
        Me.txtfoco.Size = New System.Drawing.Size(77, 20)
        Me.txtfoco.TabIndex = 7
        Me.txtfoco.Text = "Text1"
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(789, 39)
        Me.sbbButtonBar.TabIndex = 8
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.RDM_Numeric
        Me.mskcdAlmoxarifado.DescriptionLength = 35
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(56, 46)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.SU_Horizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(520, 20)
        Me.mskcdAlmoxarifado.TabIndex = 0
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.Editable = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.HeaderAlign = SUControls.SUGridAlignment.ALG_Left
        Me.trgMaterial.HelpContextID = 8
        Me.trgMaterial.InsertEmptyRowOnEnter = True
        Me.trgMaterial.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Lote"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.LeaveIfZero = True
        SuGridColumn1.Length = 20
        SuGridColumn1.Mask = "&&&&&&&&&&&&&&&&&&&&"
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.SU_Horizontal
        SuGridColumn1.ToolTipType = SUControls.SUGridToolTipType.TIP_Empty
        SuGridColumn1.VListStyle = SUControls.SUGridVListStyles.SU_Standard
        SuGridColumn1.Width = 20
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.DataType = SUControls.SUGridColumnDataType.GRDT_Date
        SuGridColumn2.Editable = True
        SuGridColumn2.Header = "Data de Validade"
        SuGridColumn2.Length = 10
        SuGridColumn2.Mask = "DD/MM/YYYY"
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.SU_Horizontal
        SuGridColumn2.VListStyle = SUControls.SUGridVListStyles.SU_Standard
        SuGridColumn2.Width = 14
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.DataType = SUControls.SUGridColumnDataType.GRDT_Date
        SuGridColumn3.Editable = True
        SuGridColumn3.Header = "Data de Fabricação"
        SuGridColumn3.Length = 10
        SuGridColumn3.Mask = "DD/MM/YYYY"
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.SU_Horizontal
        SuGridColumn3.VListStyle = SUControls.SUGridVListStyles.SU_Standard
        SuGridColumn3.Width = 16
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn4.DataType = SUControls.SUGridColumnDataType.GRDT_Numeric
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Local Fisico"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn4.HelpButton = True
        SuGridColumn4.LeaveIfEmpty = True
        SuGridColumn4.Mask = "#####"
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.SU_Horizontal
        SuGridColumn4.VListStyle = SUControls.SUGridVListStyles.SU_Standard
        SuGridColumn4.Width = 10
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn5.Header = "Saldo Sistema"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn5.Mask = "&&&&&&"
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.SU_Horizontal
        SuGridColumn5.VListStyle = SUControls.SUGridVListStyles.SU_Standard
        SuGridColumn5.Width = 12
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn6.DataType = SUControls.SUGridColumnDataType.GRDT_Numeric
        SuGridColumn6.Editable = True
        SuGridColumn6.Header = "Saldo Real"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn6.LeaveIfEmpty = True
        SuGridColumn6.Length = 0
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.SU_Horizontal
        SuGridColumn6.VListStyle = SUControls.SUGridVListStyles.SU_Standard
        SuGridColumn6.Width = 12
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.ALG_Left
        SuGridColumn7.Header = "Operação"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.ALG_Left
        SuGridColumn7.Mask = "&&&&&"
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.SU_Horizontal
        SuGridColumn7.VListStyle = SUControls.SUGridVListStyles.SU_Standard
        SuGridColumn7.Width = 18
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn8.Header = "Qtde Movimentada"
        SuGridColumn8.HeaderAlign = SUControls.SUGridAlignment.ALG_Center
        SuGridColumn8.Length = 12
        SuGridColumn8.Mask = "&&&&&"
        SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.SU_Horizontal
        SuGridColumn8.VListStyle = SUControls.SUGridVListStyles.SU_Standard
        SuGridColumn8.Width = 18
        SuGridColumn8.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SuGridColumn1)
        SUGridLayout1.Columns.Add(SuGridColumn2)
        SUGridLayout1.Columns.Add(SuGridColumn3)
        SUGridLayout1.Columns.Add(SuGridColumn4)
        SUGridLayout1.Columns.Add(SuGridColumn5)
        SUGridLayout1.Columns.Add(SuGridColumn6)
        SUGridLayout1.Columns.Add(SuGridColumn7)
        SUGridLayout1.Columns.Add(SuGridColumn8)
        Me.trgMaterial.Layouts.Add(SUGridLayout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.LIT_DownEmpty
        Me.trgMaterial.Location = New System.Drawing.Point(4, 144)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(777, 340)
        Me.trgMaterial.TabIndex = 6
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.RDM_Numeric
        Me.mskcdMaterial.DescriptionLength = 45
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 6
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(80, 96)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.SU_Horizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(629, 20)
        Me.mskcdMaterial.TabIndex = 4
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.RDM_Date
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 2
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(596, 48)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.SU_Horizontal
        Me.mskdtMovimento.Size = New System.Drawing.Size(176, 20)
        Me.mskdtMovimento.TabIndex = 1
        '
        'msknrAcerto
        '
        Me.msknrAcerto.Caption = "Número de Acerto:"
        Me.msknrAcerto.ConsiderNullAsZero = False
        Me.msknrAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrAcerto.HelpButton = True
        Me.msknrAcerto.HelpContextID = 3
        Me.msknrAcerto.KeyPreview = True
        Me.msknrAcerto.Location = New System.Drawing.Point(28, 72)
        Me.msknrAcerto.MaxLength = 10
        Me.msknrAcerto.Name = "msknrAcerto"
        Me.msknrAcerto.Scrollbars = SUControls.SUMaskScrollbars.SU_Horizontal
        Me.msknrAcerto.Size = New System.Drawing.Size(238, 20)
        Me.msknrAcerto.TabIndex = 2
        '
        'mskcdMotivo
        '
        Me.mskcdMotivo.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdMotivo.Caption = "Motivo:"
        Me.mskcdMotivo.ConsiderNullAsZero = False
        Me.mskcdMotivo.DataType = SUControls.SUMaskDataType.RDM_Numeric
        Me.mskcdMotivo.DescriptionLength = 35
        Me.mskcdMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMotivo.HelpButton = True
        Me.mskcdMotivo.HelpContextID = 5
        Me.mskcdMotivo.KeyPreview = True
        Me.mskcdMotivo.Location = New System.Drawing.Point(280, 72)
        Me.mskcdMotivo.Mask = "####"
        Me.mskcdMotivo.Name = "mskcdMotivo"
        Me.mskcdMotivo.Scrollbars = SUControls.SUMaskScrollbars.SU_Horizontal
        Me.mskcdMotivo.Size = New System.Drawing.Size(492, 20)
        Me.mskcdMotivo.TabIndex = 3
        '
        'mskAlterarSaldo
        '
        Me.mskAlterarSaldo.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskAlterarSaldo.Caption = "Saldo Real:"
        Me.mskAlterarSaldo.DataType = SUControls.SUMaskDataType.RDM_Numeric
        Me.mskAlterarSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAlterarSaldo.HelpContextID = 7
        Me.mskAlterarSaldo.KeyPreview = True
        Me.mskAlterarSaldo.Location = New System.Drawing.Point(606, 120)
        Me.mskAlterarSaldo.Mask = "###########0,00"
        Me.mskAlterarSaldo.Name = "mskAlterarSaldo"
        Me.mskAlterarSaldo.Size = New System.Drawing.Size(174, 20)
        Me.mskAlterarSaldo.TabIndex = 5
        Me.mskAlterarSaldo.Tag = "N 8, 2"
        Me.ToolTip1.SetToolTip(Me.mskAlterarSaldo, "Informe o saldo do material existente em estoque para este material")
        '
        'msksldQuantidade
        '
        Me.msksldQuantidade.Alignment = SUControls.SUMaskAlignment.Left
        Me.msksldQuantidade.Caption = "Saldo do Material:"
        Me.msksldQuantidade.ConsiderNullAsZero = False
        Me.msksldQuantidade.Enabled = False
        Me.msksldQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msksldQuantidade.HelpContextID = 205000010
        Me.msksldQuantidade.KeyPreview = True
        Me.msksldQuantidade.Location = New System.Drawing.Point(32, 120)
        Me.msksldQuantidade.MaxLength = 32767
        Me.msksldQuantidade.Name = "msksldQuantidade"
        Me.msksldQuantidade.Size = New System.Drawing.Size(206, 20)
        Me.msksldQuantidade.TabIndex = 12
        Me.msksldQuantidade.Tag = ""
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(256, 124)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Custo Médio:"
        '
        'lblCustoMedio
        '
        Me.lblCustoMedio.BackColor = System.Drawing.SystemColors.Control
        Me.lblCustoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCustoMedio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCustoMedio.Location = New System.Drawing.Point(324, 124)
        Me.lblCustoMedio.Name = "lblCustoMedio"
        Me.lblCustoMedio.Size = New System.Drawing.Size(73, 13)
        Me.lblCustoMedio.TabIndex = 16
        Me.lblCustoMedio.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(373, 492)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 17)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Somatória:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSaldo
        '
        Me.lblSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.lblSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaldo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSaldo.Location = New System.Drawing.Point(456, 493)
        Me.lblSaldo.Name = "lblSaldo"
        Me.lblSaldo.Size = New System.Drawing.Size(76, 17)
        Me.lblSaldo.TabIndex = 14
        Me.lblSaldo.Text = "0"
        Me.lblSaldo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblGLFControle
        '
        Me.lblGLFControle.BackColor = System.Drawing.SystemColors.Control
        Me.lblGLFControle.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lblGLFControle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGLFControle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGLFControle.Location = New System.Drawing.Point(628, 492)
        Me.lblGLFControle.Name = "lblGLFControle"
        Me.lblGLFControle.Size = New System.Drawing.Size(153, 17)
        Me.lblGLFControle.TabIndex = 13
        Me.lblGLFControle.Text = "Label1"
        Me.lblGLFControle.Visible = False
        '
        'frmAcertoVenc
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(789, 517)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.txtfoco)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.trgMaterial)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.msknrAcerto)
        Me.Controls.Add(Me.mskcdMotivo)
        Me.Controls.Add(Me.mskAlterarSaldo)
        Me.Controls.Add(Me.msksldQuantidade)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblCustoMedio)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSaldo)
        Me.Controls.Add(Me.lblGLFControle)
        Me.HelpContextID = 205000000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(147, 103)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmAcertoVenc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Acerto de Inventário"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrAcerto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskAlterarSaldo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msksldQuantidade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents txtfoco As SUControls.SUTextBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public trgMaterial_L01C06 As SUControls.SUGridColumn
    Public trgMaterial_L01C07 As SUControls.SUGridColumn
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents msknrAcerto As SUControls.SUMask
    Public WithEvents mskcdMotivo As SUControls.SUMask
    Public WithEvents mskAlterarSaldo As SUControls.SUMask
    Public WithEvents msksldQuantidade As SUControls.SUMask
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents lblCustoMedio As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
    Public WithEvents lblSaldo As SUControls.SULabel
    Public WithEvents lblGLFControle As SUControls.SULabel
End Class
