<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmRelVencimentoPorLocal
    Inherits SUControls.SUForm

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelVencimentoPorLocal))
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.optLocalFisicoAlfabetico = New SUControls.SUOptionButton()
        Me.optLocalFisicoNumerico = New SUControls.SUOptionButton()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskCdLocalFisico = New SUControls.SUMask()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.chkBloqueado = New SUControls.SUCheckBox()
        Me.chkSomenteSaldoZero = New SUControls.SUCheckBox()
        Me.chkSaldoZero = New SUControls.SUCheckBox()
        Me.chkinVencido = New SUControls.SUCheckBox()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.mskdtInicial = New SUControls.SUMask()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.lbldsMaterial = New SUControls.SULabel()
        Me.lbldsLocalFisico = New SUControls.SULabel()
        Me.lbldsClassificacao = New SUControls.SULabel()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D4.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optLocalFisicoAlfabetico)
        Me.Frame3D1.Controls.Add(Me.optLocalFisicoNumerico)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(256, 162)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(235, 45)
        Me.Frame3D1.TabIndex = 6
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Ordenar Local Físico"
        '
        'optLocalFisicoAlfabetico
        '
        Me.optLocalFisicoAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optLocalFisicoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLocalFisicoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLocalFisicoAlfabetico.Location = New System.Drawing.Point(130, 19)
        Me.optLocalFisicoAlfabetico.Name = "optLocalFisicoAlfabetico"
        Me.optLocalFisicoAlfabetico.Size = New System.Drawing.Size(99, 20)
        Me.optLocalFisicoAlfabetico.TabIndex = 1
        Me.optLocalFisicoAlfabetico.TabStop = True
        Me.optLocalFisicoAlfabetico.Text = "Alfa&bético"
        Me.optLocalFisicoAlfabetico.UseVisualStyleBackColor = False
        '
        'optLocalFisicoNumerico
        '
        Me.optLocalFisicoNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optLocalFisicoNumerico.Checked = True
        Me.optLocalFisicoNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optLocalFisicoNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLocalFisicoNumerico.Location = New System.Drawing.Point(13, 19)
        Me.optLocalFisicoNumerico.Name = "optLocalFisicoNumerico"
        Me.optLocalFisicoNumerico.Size = New System.Drawing.Size(94, 20)
        Me.optLocalFisicoNumerico.TabIndex = 0
        Me.optLocalFisicoNumerico.TabStop = True
        Me.optLocalFisicoNumerico.Text = "&Numérico"
        Me.optLocalFisicoNumerico.UseVisualStyleBackColor = False
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(47, 113)
        Me.mskcdMaterial.Mask = "#######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdMaterial.Size = New System.Drawing.Size(124, 20)
        Me.mskcdMaterial.TabIndex = 3
        '
        'mskCdLocalFisico
        '
        Me.mskCdLocalFisico.Caption = "Local Físico:"
        Me.mskCdLocalFisico.ConsiderNullAsZero = False
        Me.mskCdLocalFisico.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskCdLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdLocalFisico.HelpButton = True
        Me.mskCdLocalFisico.KeyPreview = True
        Me.mskCdLocalFisico.Location = New System.Drawing.Point(23, 137)
        Me.mskCdLocalFisico.Mask = "#####"
        Me.mskCdLocalFisico.Name = "mskCdLocalFisico"
        Me.mskCdLocalFisico.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskCdLocalFisico.Size = New System.Drawing.Size(140, 20)
        Me.mskCdLocalFisico.TabIndex = 4
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(19, 89)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(152, 20)
        Me.mskcdClasseReduzido.TabIndex = 2
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.chkBloqueado)
        Me.Frame3D4.Controls.Add(Me.chkSomenteSaldoZero)
        Me.Frame3D4.Controls.Add(Me.chkSaldoZero)
        Me.Frame3D4.Controls.Add(Me.chkinVencido)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(24, 212)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(468, 47)
        Me.Frame3D4.TabIndex = 7
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Listar"
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(130, 20)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(131, 18)
        Me.chkBloqueado.TabIndex = 1
        Me.chkBloqueado.Text = "Pr&odutos Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'chkSomenteSaldoZero
        '
        Me.chkSomenteSaldoZero.BackColor = System.Drawing.SystemColors.Control
        Me.chkSomenteSaldoZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSomenteSaldoZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSomenteSaldoZero.Location = New System.Drawing.Point(346, 20)
        Me.chkSomenteSaldoZero.Name = "chkSomenteSaldoZero"
        Me.chkSomenteSaldoZero.Size = New System.Drawing.Size(127, 18)
        Me.chkSomenteSaldoZero.TabIndex = 3
        Me.chkSomenteSaldoZero.Text = "So&mente Saldo Zero"
        Me.chkSomenteSaldoZero.UseVisualStyleBackColor = False
        '
        'chkSaldoZero
        '
        Me.chkSaldoZero.BackColor = System.Drawing.SystemColors.Control
        Me.chkSaldoZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaldoZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaldoZero.Location = New System.Drawing.Point(262, 20)
        Me.chkSaldoZero.Name = "chkSaldoZero"
        Me.chkSaldoZero.Size = New System.Drawing.Size(83, 18)
        Me.chkSaldoZero.TabIndex = 2
        Me.chkSaldoZero.Text = "&Saldo Zero"
        Me.chkSaldoZero.UseVisualStyleBackColor = False
        '
        'chkinVencido
        '
        Me.chkinVencido.BackColor = System.Drawing.SystemColors.Control
        Me.chkinVencido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinVencido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinVencido.Location = New System.Drawing.Point(12, 20)
        Me.chkinVencido.Name = "chkinVencido"
        Me.chkinVencido.Size = New System.Drawing.Size(120, 18)
        Me.chkinVencido.TabIndex = 0
        Me.chkinVencido.Text = "&Produtos Vencidos"
        Me.chkinVencido.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "I"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Imprime"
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(498, 39)
        Me.sbbButtonBar.TabIndex = 8
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.mskdtInicial)
        Me.Frame3D3.Controls.Add(Me.mskdtFinal)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(24, 162)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(230, 45)
        Me.Frame3D3.TabIndex = 5
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Período"
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.[Date]
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(2, 17)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.[Date]
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(114, 17)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskdtFinal.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFinal.TabIndex = 1
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(23, 65)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(130, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(2, 42)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(176, 117)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(317, 13)
        Me.lbldsMaterial.TabIndex = 16
        '
        'lbldsLocalFisico
        '
        Me.lbldsLocalFisico.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocalFisico.Location = New System.Drawing.Point(168, 140)
        Me.lbldsLocalFisico.Name = "lbldsLocalFisico"
        Me.lbldsLocalFisico.Size = New System.Drawing.Size(325, 13)
        Me.lbldsLocalFisico.TabIndex = 18
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(176, 93)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(317, 13)
        Me.lbldsClassificacao.TabIndex = 19
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(158, 69)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(335, 13)
        Me.lbldsAlmoxarifado.TabIndex = 17
        '
        'frmRelVencimentoPorLocal
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(498, 266)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.mskCdLocalFisico)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.lbldsMaterial)
        Me.Controls.Add(Me.lbldsLocalFisico)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldsAlmoxarifado)
        Me.HelpContextID = 414013000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(361, 125)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelVencimentoPorLocal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "CMR00035"
        Me.Text = "Validade de Produtos por Local Físico"
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optLocalFisicoAlfabetico As SUControls.SUOptionButton
    Public WithEvents optLocalFisicoNumerico As SUControls.SUOptionButton
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskCdLocalFisico As SUControls.SUMask
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents chkBloqueado As SUControls.SUCheckBox
    Public WithEvents chkSomenteSaldoZero As SUControls.SUCheckBox
    Public WithEvents chkSaldoZero As SUControls.SUCheckBox
    Public WithEvents chkinVencido As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lbldsMaterial As SUControls.SULabel
    Public WithEvents lbldsLocalFisico As SUControls.SULabel
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel

End Class
