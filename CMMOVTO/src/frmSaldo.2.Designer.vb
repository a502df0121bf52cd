<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaldo
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaldo))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.txtDsUnidade = New SUControls.SUMask()
        Me.txtLocalFisico = New SUControls.SUMask()
        Me.txtVencimento = New SUControls.SUMask()
        Me.mskcdMotivo = New SUControls.SUMask()
        Me.txtvlCustoMedio = New SUControls.SUMask()
        Me.txtValor = New SUControls.SUMask()
        Me.txtqtdeMaterial = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDsUnidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVencimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DescriptionLength = 22
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 201000009
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(59, 91)
        Me.mskcdMaterial.MaxLength = 14
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.RejectedCharacters = """!""""#$%&'()*+,-./:;<=>?@[\]^_`{|}~"""
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskcdMaterial.Size = New System.Drawing.Size(444, 20)
        Me.mskcdMaterial.TabIndex = 2
        '
        'txtDsUnidade
        '
        Me.txtDsUnidade.Caption = "Unidade de Medida:"
        Me.txtDsUnidade.ConsiderNullAsZero = False
        Me.txtDsUnidade.Enabled = False
        Me.txtDsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDsUnidade.HelpContextID = 201000004
        Me.txtDsUnidade.KeyPreview = True
        Me.txtDsUnidade.Location = New System.Drawing.Point(3, 115)
        Me.txtDsUnidade.MaxLength = 15
        Me.txtDsUnidade.Name = "txtDsUnidade"
        Me.txtDsUnidade.Size = New System.Drawing.Size(278, 20)
        Me.txtDsUnidade.TabIndex = 8
        Me.txtDsUnidade.TabStop = False
        Me.txtDsUnidade.Tag = "N 8, 2"
        '
        'txtLocalFisico
        '
        Me.txtLocalFisico.ConsiderNullAsZero = False
        Me.txtLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalFisico.KeyPreview = True
        Me.txtLocalFisico.Location = New System.Drawing.Point(84, 280)
        Me.txtLocalFisico.MaxLength = 32767
        Me.txtLocalFisico.Name = "txtLocalFisico"
        Me.txtLocalFisico.Size = New System.Drawing.Size(89, 20)
        Me.txtLocalFisico.TabIndex = 9
        Me.txtLocalFisico.TabStop = False
        '
        'txtVencimento
        '
        Me.txtVencimento.ConsiderNullAsZero = False
        Me.txtVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVencimento.KeyPreview = True
        Me.txtVencimento.Location = New System.Drawing.Point(194, 251)
        Me.txtVencimento.MaxLength = 32767
        Me.txtVencimento.Name = "txtVencimento"
        Me.txtVencimento.Size = New System.Drawing.Size(89, 20)
        Me.txtVencimento.TabIndex = 10
        Me.txtVencimento.TabStop = False
        '
        'mskcdMotivo
        '
        Me.mskcdMotivo.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMotivo.Caption = "Motivo:"
        Me.mskcdMotivo.ConsiderNullAsZero = False
        Me.mskcdMotivo.DataType = SUControls.SUMaskDataType.suInteger
        Me.mskcdMotivo.DescriptionLength = 30
        Me.mskcdMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMotivo.HelpButton = True
        Me.mskcdMotivo.HelpContextID = 201000007
        Me.mskcdMotivo.KeyPreview = True
        Me.mskcdMotivo.Location = New System.Drawing.Point(63, 209)
        Me.mskcdMotivo.Mask = "###0"
        Me.mskcdMotivo.Name = "mskcdMotivo"
        Me.mskcdMotivo.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskcdMotivo.Size = New System.Drawing.Size(444, 20)
        Me.mskcdMotivo.TabIndex = 6
        '
        'txtvlCustoMedio
        '
        Me.txtvlCustoMedio.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtvlCustoMedio.Caption = "Custo Unitário:"
        Me.txtvlCustoMedio.ConsiderNullAsZero = False
        Me.txtvlCustoMedio.DataType = SUControls.SUMaskDataType.suInteger
        Me.txtvlCustoMedio.Enabled = False
        Me.txtvlCustoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlCustoMedio.HelpContextID = 201000005
        Me.txtvlCustoMedio.KeyPreview = True
        Me.txtvlCustoMedio.Location = New System.Drawing.Point(27, 162)
        Me.txtvlCustoMedio.Mask = "#####0,0000"
        Me.txtvlCustoMedio.Name = "txtvlCustoMedio"
        Me.txtvlCustoMedio.Size = New System.Drawing.Size(171, 20)
        Me.txtvlCustoMedio.TabIndex = 4
        Me.txtvlCustoMedio.Tag = "N 6, 4"
        Me.txtvlCustoMedio.ThousandDelimiter = True
        '
        'txtValor
        '
        Me.txtValor.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtValor.Caption = "Valor:"
        Me.txtValor.ConsiderNullAsZero = False
        Me.txtValor.DataType = SUControls.SUMaskDataType.suInteger
        Me.txtValor.Enabled = False
        Me.txtValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValor.HelpContextID = 201000006
        Me.txtValor.KeyPreview = True
        Me.txtValor.Location = New System.Drawing.Point(71, 185)
        Me.txtValor.Mask = "#############0,00"
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(154, 20)
        Me.txtValor.TabIndex = 5
        Me.txtValor.TabStop = False
        Me.txtValor.Tag = ""
        Me.txtValor.ThousandDelimiter = True
        '
        'txtqtdeMaterial
        '
        Me.txtqtdeMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdeMaterial.Caption = "Quantidade:"
        Me.txtqtdeMaterial.ConsiderNullAsZero = False
        Me.txtqtdeMaterial.DataType = SUControls.SUMaskDataType.suInteger
        Me.txtqtdeMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterial.HelpContextID = 201000004
        Me.txtqtdeMaterial.KeyPreview = True
        Me.txtqtdeMaterial.Location = New System.Drawing.Point(39, 138)
        Me.txtqtdeMaterial.Mask = "0"
        Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
        Me.txtqtdeMaterial.Size = New System.Drawing.Size(159, 20)
        Me.txtqtdeMaterial.TabIndex = 3
        Me.txtqtdeMaterial.Tag = ""
        Me.txtqtdeMaterial.ThousandDelimiter = True
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.suDate
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 201000002
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(3, 66)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskdtMovimento.Size = New System.Drawing.Size(186, 20)
        Me.mskdtMovimento.TabIndex = 1
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.suInteger
        Me.mskcdAlmoxarifado.DescriptionLength = 30
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 201000001
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(35, 43)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(470, 20)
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(529, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'frmSaldo
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(529, 239)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.txtDsUnidade)
        Me.Controls.Add(Me.txtLocalFisico)
        Me.Controls.Add(Me.txtVencimento)
        Me.Controls.Add(Me.mskcdMotivo)
        Me.Controls.Add(Me.txtvlCustoMedio)
        Me.Controls.Add(Me.txtValor)
        Me.Controls.Add(Me.txtqtdeMaterial)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.HelpContextID = 201000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(31, 34)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmSaldo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Implantação do Saldo"
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDsUnidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVencimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents txtDsUnidade As SUControls.SUMask
    Public WithEvents txtLocalFisico As SUControls.SUMask
    Public WithEvents txtVencimento As SUControls.SUMask
    Public WithEvents mskcdMotivo As SUControls.SUMask
    Public WithEvents txtvlCustoMedio As SUControls.SUMask
    Public WithEvents txtValor As SUControls.SUMask
    Public WithEvents txtqtdeMaterial As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
End Class
