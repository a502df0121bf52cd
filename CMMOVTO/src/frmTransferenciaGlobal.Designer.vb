<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransferenciaGlobal
    Inherits SUControls.SUForm

#Region " Windows Form Designer generated code "

    'Component overrides dispose to clean up the component list
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim SuXControl1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim trgMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransferenciaGlobal))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Me.picResto = New SUControls.SUPictureBox
        Me.barProgresso = New SUControls.SULabel
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.mskcdAlmoxarifadoDestino = New SUControls.SUMask
        Me.trgMaterial = New SUControls.SUGrid
        Me.mskdtEmissao = New SUControls.SUMask
        Me.mskdtMovimento = New SUControls.SUMask
        Me.txtnrDocumento = New SUControls.SUMask
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifadoDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picResto
        '
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picResto.Controls.Add(Me.barProgresso)
        Me.picResto.Controls.Add(Me.mskcdClasseReduzido)
        Me.picResto.Controls.Add(Me.mskcdAlmoxarifadoDestino)
        Me.picResto.Controls.Add(Me.trgMaterial)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(4, 109)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(641, 461)
        Me.picResto.TabIndex = 5
        '
        'barProgresso
        '
        Me.barProgresso.BackColor = System.Drawing.SystemColors.Control
        Me.barProgresso.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barProgresso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.barProgresso.Location = New System.Drawing.Point(0, 436)
        Me.barProgresso.Name = "barProgresso"
        Me.barProgresso.Size = New System.Drawing.Size(637, 17)
        Me.barProgresso.TabIndex = 3
        Me.barProgresso.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.muaLeft
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.mudStringCompleto
        Me.mskcdClasseReduzido.DescriptionLength = 33
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 6
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(53, 24)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(524, 20)
        Me.mskcdClasseReduzido.TabIndex = 1
        '
        'mskcdAlmoxarifadoDestino
        '
        Me.mskcdAlmoxarifadoDestino.Alignment = SUControls.SUMaskAlignment.muaLeft
        Me.mskcdAlmoxarifadoDestino.Caption = "Almoxarifado de Destino:"
        Me.mskcdAlmoxarifadoDestino.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifadoDestino.DataType = SUControls.SUMaskDataType.mudStringCompleto
        Me.mskcdAlmoxarifadoDestino.DescriptionLength = 36
        Me.mskcdAlmoxarifadoDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifadoDestino.HelpButton = True
        Me.mskcdAlmoxarifadoDestino.HelpContextID = 5
        Me.mskcdAlmoxarifadoDestino.KeyPreview = True
        Me.mskcdAlmoxarifadoDestino.Location = New System.Drawing.Point(1, 0)
        Me.mskcdAlmoxarifadoDestino.Mask = "####"
        Me.mskcdAlmoxarifadoDestino.Name = "mskcdAlmoxarifadoDestino"
        Me.mskcdAlmoxarifadoDestino.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.mskcdAlmoxarifadoDestino.Size = New System.Drawing.Size(585, 20)
        Me.mskcdAlmoxarifadoDestino.TabIndex = 0
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        trgMaterial_L01C01.Alignment = SUControls.SUGridAlignment.gdaCenter
        trgMaterial_L01C01.Header = "Código"
        trgMaterial_L01C01.HeaderAlign = SUControls.SUGridAlignment.gdaCenter
        trgMaterial_L01C01.Length = 10
        trgMaterial_L01C01.Scrollbar = SUControls.SUGridScrollBar.gdsbNone
        trgMaterial_L01C01.VListStyle = SUControls.SUGridVListStyle.gdvlNone
        trgMaterial_L01C01.Width = 9
        trgMaterial_L01C01.ZeroIsValid = False
        trgMaterial_L01C02.Alignment = SUControls.SUGridAlignment.gdaLeft
        trgMaterial_L01C02.Header = "Descrição do Material"
        trgMaterial_L01C02.HeaderAlign = SUControls.SUGridAlignment.gdaLeft
        trgMaterial_L01C02.Length = 17
        trgMaterial_L01C02.Scrollbar = SUControls.SUGridScrollBar.gdsbNone
        trgMaterial_L01C02.ToolTipType = SUControls.SUGridToolTipType.gdttHint
        trgMaterial_L01C02.VListStyle = SUControls.SUGridVListStyle.gdvlNone
        trgMaterial_L01C02.Width = 56
        trgMaterial_L01C02.ZeroIsValid = False
        trgMaterial_L01C03.Alignment = SUControls.SUGridAlignment.gdaLeft
        trgMaterial_L01C03.Header = "Unidade"
        trgMaterial_L01C03.HeaderAlign = SUControls.SUGridAlignment.gdaLeft
        trgMaterial_L01C03.Length = 0
        trgMaterial_L01C03.Scrollbar = SUControls.SUGridScrollBar.gdsbNone
        trgMaterial_L01C03.VListStyle = SUControls.SUGridVListStyle.gdvlNone
        trgMaterial_L01C03.Width = 10
        trgMaterial_L01C03.ZeroIsValid = False
        trgMaterial_L01C04.Alignment = SUControls.SUGridAlignment.gdaCenter
        trgMaterial_L01C04.ColumnType = SUControls.SUGridColumnType.gdtNumeric
        trgMaterial_L01C04.Header = "Quantidade a Transferir"
        trgMaterial_L01C04.HeaderAlign = SUControls.SUGridAlignment.gdaCenter
        trgMaterial_L01C04.Length = 0
        trgMaterial_L01C04.Scrollbar = SUControls.SUGridScrollBar.gdsbNone
        trgMaterial_L01C04.VListStyle = SUControls.SUGridVListStyle.gdvlNone
        trgMaterial_L01C04.Width = 21
        trgMaterial_L01C04.ZeroIsValid = False
        SuXControl1.Columns.Add(trgMaterial_L01C01)
        SuXControl1.Columns.Add(trgMaterial_L01C02)
        SuXControl1.Columns.Add(trgMaterial_L01C03)
        SuXControl1.Columns.Add(trgMaterial_L01C04)
        Me.trgMaterial.Layouts.Add(SuXControl1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.gdlitAutomatic
        Me.trgMaterial.Location = New System.Drawing.Point(0, 48)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(637, 376)
        Me.trgMaterial.TabIndex = 2
        Me.trgMaterial.TabStop = False
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.mudData
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.HelpContextID = 4
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(385, 86)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 4
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.mudData
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 2
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(29, 64)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.mskdtMovimento.Size = New System.Drawing.Size(183, 20)
        Me.mskdtMovimento.TabIndex = 2
        '
        'txtnrDocumento
        '
        Me.txtnrDocumento.Caption = "Número do Documento:"
        Me.txtnrDocumento.ConsiderNullAsZero = False
        Me.txtnrDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrDocumento.HelpContextID = 3
        Me.txtnrDocumento.KeyPreview = True
        Me.txtnrDocumento.Location = New System.Drawing.Point(9, 87)
        Me.txtnrDocumento.MaxLength = 15
        Me.txtnrDocumento.Name = "txtnrDocumento"
        Me.txtnrDocumento.Size = New System.Drawing.Size(266, 20)
        Me.txtnrDocumento.TabIndex = 3
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.muaLeft
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado de Origem:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.mudStringCompleto
        Me.mskcdAlmoxarifado.DescriptionLength = 34
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(9, 40)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(563, 20)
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(651, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'frmTransferenciaGlobal
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(651, 567)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.txtnrDocumento)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.HelpContextID = 204100000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(349, 222)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmTransferenciaGlobal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Transferência de Almoxarifado - Global"
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifadoDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifadoDestino As SUControls.SUMask
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents txtnrDocumento As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents barProgresso As SUControls.SULabel

End Class
