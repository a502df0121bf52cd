<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInventarioMensal
    Inherits SUControls.SUForm

#Region "Código gerado pelo Windows Form Designer"

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInventarioMensal))
        Me.fraMaterial = New SUControls.SUFrame
        Me.optDescricaoMaterial1 = New SUControls.SUOptionButton
        Me.optDescricaoMaterial0 = New SUControls.SUOptionButton
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.Frame3D3 = New SUControls.SUFrame
        Me.chkLotePorLocal = New SUControls.SUCheckBox
        Me.chkClasse = New SUControls.SUCheckBox
        Me.chkLocalFisico = New SUControls.SUCheckBox
        Me.chkSaldoZero = New SUControls.SUCheckBox
        Me.mskdtMovimento = New SUControls.SUMask
        Me.mskDataReferencia = New SUControls.SUMask
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.Panel3D1 = New SUControls.SUPictureBox
        Me.Frame3D1 = New SUControls.SUFrame
        Me.optAlmoxarifadoAlfabetico = New SUControls.SUOptionButton
        Me.optAlmoxarifadoNumerico = New SUControls.SUOptionButton
        Me.Frame3D2 = New SUControls.SUFrame
        Me.optMaterialNumerico = New SUControls.SUOptionButton
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskUnidadeGestora = New SUControls.SUMask
        Me.lbldsClassificacao = New SUControls.SULabel
        Me.lbldaMaterial = New SUControls.SULabel
        Me.lbldsAlmoxarifado = New SUControls.SULabel
        Me.fraMaterial.SuspendLayout()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDataReferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraMaterial
        '
        Me.fraMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial1)
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial0)
        Me.fraMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMaterial.Location = New System.Drawing.Point(314, 171)
        Me.fraMaterial.Name = "fraMaterial"
        Me.fraMaterial.Size = New System.Drawing.Size(187, 63)
        Me.fraMaterial.TabIndex = 6
        Me.fraMaterial.TabStop = False
        Me.fraMaterial.Text = "Descrição do material"
        '
        'optDescricaoMaterial1
        '
        Me.optDescricaoMaterial1.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricaoMaterial1.Checked = True
        Me.optDescricaoMaterial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricaoMaterial1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricaoMaterial1.HelpContextID = 404060009
        Me.optDescricaoMaterial1.Location = New System.Drawing.Point(12, 16)
        Me.optDescricaoMaterial1.Name = "optDescricaoMaterial1"
        Me.optDescricaoMaterial1.Size = New System.Drawing.Size(173, 18)
        Me.optDescricaoMaterial1.TabIndex = 0
        Me.optDescricaoMaterial1.TabStop = True
        Me.optDescricaoMaterial1.Text = "Ab&reviada"
        Me.optDescricaoMaterial1.UseVisualStyleBackColor = False
        '
        'optDescricaoMaterial0
        '
        Me.optDescricaoMaterial0.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricaoMaterial0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricaoMaterial0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricaoMaterial0.HelpContextID = 404060009
        Me.optDescricaoMaterial0.Location = New System.Drawing.Point(12, 36)
        Me.optDescricaoMaterial0.Name = "optDescricaoMaterial0"
        Me.optDescricaoMaterial0.Size = New System.Drawing.Size(167, 18)
        Me.optDescricaoMaterial0.TabIndex = 1
        Me.optDescricaoMaterial0.Text = "Co&mpleta"
        Me.optDescricaoMaterial0.UseVisualStyleBackColor = False
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Number
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 404060003
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(43, 120)
        Me.mskcdClasseReduzido.Mask = "#####"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(140, 20)
        Me.mskcdClasseReduzido.TabIndex = 3
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Código do Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Number
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 404060004
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(19, 145)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskcdMaterial.Size = New System.Drawing.Size(164, 20)
        Me.mskcdMaterial.TabIndex = 4
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.chkLotePorLocal)
        Me.Frame3D3.Controls.Add(Me.chkClasse)
        Me.Frame3D3.Controls.Add(Me.chkLocalFisico)
        Me.Frame3D3.Controls.Add(Me.chkSaldoZero)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(4, 171)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(307, 63)
        Me.Frame3D3.TabIndex = 5
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Listar"
        '
        'chkLotePorLocal
        '
        Me.chkLotePorLocal.BackColor = System.Drawing.SystemColors.Control
        Me.chkLotePorLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLotePorLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLotePorLocal.Location = New System.Drawing.Point(124, 37)
        Me.chkLotePorLocal.Name = "chkLotePorLocal"
        Me.chkLotePorLocal.Size = New System.Drawing.Size(189, 19)
        Me.chkLotePorLocal.TabIndex = 3
        Me.chkLotePorLocal.Text = "Data de validade por Local Fisico"
        Me.chkLotePorLocal.UseVisualStyleBackColor = False
        '
        'chkClasse
        '
        Me.chkClasse.BackColor = System.Drawing.SystemColors.Control
        Me.chkClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClasse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClasse.HelpContextID = 404060010
        Me.chkClasse.Location = New System.Drawing.Point(12, 37)
        Me.chkClasse.Name = "chkClasse"
        Me.chkClasse.Size = New System.Drawing.Size(108, 20)
        Me.chkClasse.TabIndex = 1
        Me.chkClasse.Text = "Clas&sificação"
        Me.chkClasse.UseVisualStyleBackColor = False
        '
        'chkLocalFisico
        '
        Me.chkLocalFisico.BackColor = System.Drawing.SystemColors.Control
        Me.chkLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLocalFisico.HelpContextID = 404060006
        Me.chkLocalFisico.Location = New System.Drawing.Point(124, 15)
        Me.chkLocalFisico.Name = "chkLocalFisico"
        Me.chkLocalFisico.Size = New System.Drawing.Size(94, 20)
        Me.chkLocalFisico.TabIndex = 2
        Me.chkLocalFisico.Text = "L&ocal físico"
        Me.chkLocalFisico.UseVisualStyleBackColor = False
        '
        'chkSaldoZero
        '
        Me.chkSaldoZero.BackColor = System.Drawing.SystemColors.Control
        Me.chkSaldoZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaldoZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaldoZero.HelpContextID = 404060005
        Me.chkSaldoZero.Location = New System.Drawing.Point(12, 15)
        Me.chkSaldoZero.Name = "chkSaldoZero"
        Me.chkSaldoZero.Size = New System.Drawing.Size(117, 20)
        Me.chkSaldoZero.TabIndex = 0
        Me.chkSaldoZero.Text = "Saldos &zerados"
        Me.chkSaldoZero.UseVisualStyleBackColor = False
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 1
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(192, 378)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskdtMovimento.Size = New System.Drawing.Size(79, 20)
        Me.mskdtMovimento.TabIndex = 7
        Me.mskdtMovimento.Visible = False
        '
        'mskDataReferencia
        '
        Me.mskDataReferencia.Caption = "Mês/Ano Referência:"
        Me.mskDataReferencia.ConsiderNullAsZero = False
        Me.mskDataReferencia.DataType = SUControls.SUMaskDataType.Date
        Me.mskDataReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataReferencia.HelpContextID = 404060001
        Me.mskDataReferencia.KeyPreview = True
        Me.mskDataReferencia.Location = New System.Drawing.Point(7, 43)
        Me.mskDataReferencia.Mask = "MM/YYYY"
        Me.mskDataReferencia.Name = "mskDataReferencia"
        Me.mskDataReferencia.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskDataReferencia.Size = New System.Drawing.Size(170, 20)
        Me.mskDataReferencia.TabIndex = 0
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Código Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Number
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 404060002
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(11, 94)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(166, 20)
        Me.mskcdAlmoxarifado.TabIndex = 2
        '
        'Panel3D1
        '
        Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6_None
        Me.Panel3D1.Controls.Add(Me.Frame3D1)
        Me.Panel3D1.Controls.Add(Me.Frame3D2)
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D1.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.Location = New System.Drawing.Point(4, 236)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(499, 71)
        Me.Panel3D1.TabIndex = 7
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoAlfabetico)
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoNumerico)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(19, 16)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(212, 46)
        Me.Frame3D1.TabIndex = 0
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Almoxarifado"
        '
        'optAlmoxarifadoAlfabetico
        '
        Me.optAlmoxarifadoAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifadoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifadoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifadoAlfabetico.HelpContextID = 404060007
        Me.optAlmoxarifadoAlfabetico.Location = New System.Drawing.Point(109, 19)
        Me.optAlmoxarifadoAlfabetico.Name = "optAlmoxarifadoAlfabetico"
        Me.optAlmoxarifadoAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optAlmoxarifadoAlfabetico.TabIndex = 1
        Me.optAlmoxarifadoAlfabetico.TabStop = True
        Me.optAlmoxarifadoAlfabetico.Text = "Alfa&bético"
        Me.optAlmoxarifadoAlfabetico.UseVisualStyleBackColor = False
        '
        'optAlmoxarifadoNumerico
        '
        Me.optAlmoxarifadoNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifadoNumerico.Checked = True
        Me.optAlmoxarifadoNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifadoNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifadoNumerico.HelpContextID = 404060007
        Me.optAlmoxarifadoNumerico.Location = New System.Drawing.Point(13, 19)
        Me.optAlmoxarifadoNumerico.Name = "optAlmoxarifadoNumerico"
        Me.optAlmoxarifadoNumerico.Size = New System.Drawing.Size(82, 20)
        Me.optAlmoxarifadoNumerico.TabIndex = 0
        Me.optAlmoxarifadoNumerico.TabStop = True
        Me.optAlmoxarifadoNumerico.Text = "&Numérico"
        Me.optAlmoxarifadoNumerico.UseVisualStyleBackColor = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optMaterialNumerico)
        Me.Frame3D2.Controls.Add(Me.optMaterialAlfabetico)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(270, 16)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(212, 46)
        Me.Frame3D2.TabIndex = 1
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Material"
        '
        'optMaterialNumerico
        '
        Me.optMaterialNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialNumerico.Checked = True
        Me.optMaterialNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialNumerico.HelpContextID = 404060008
        Me.optMaterialNumerico.Location = New System.Drawing.Point(13, 19)
        Me.optMaterialNumerico.Name = "optMaterialNumerico"
        Me.optMaterialNumerico.Size = New System.Drawing.Size(86, 20)
        Me.optMaterialNumerico.TabIndex = 0
        Me.optMaterialNumerico.TabStop = True
        Me.optMaterialNumerico.Text = "Nu&mérico"
        Me.optMaterialNumerico.UseVisualStyleBackColor = False
        '
        'optMaterialAlfabetico
        '
        Me.optMaterialAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialAlfabetico.HelpContextID = 404060008
        Me.optMaterialAlfabetico.Location = New System.Drawing.Point(109, 19)
        Me.optMaterialAlfabetico.Name = "optMaterialAlfabetico"
        Me.optMaterialAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optMaterialAlfabetico.TabIndex = 1
        Me.optMaterialAlfabetico.TabStop = True
        Me.optMaterialAlfabetico.Text = "Alfabéti&co"
        Me.optMaterialAlfabetico.UseVisualStyleBackColor = False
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(506, 39)
        Me.sbbButtonBar.TabIndex = 8
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Number
        Me.mskUnidadeGestora.DescriptionLength = 29
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(27, 68)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(473, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.Blue
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(187, 124)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(314, 13)
        Me.lbldsClassificacao.TabIndex = 20
        Me.lbldsClassificacao.Text = "Zero - Todas"
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(187, 149)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(314, 13)
        Me.lbldaMaterial.TabIndex = 21
        Me.lbldaMaterial.Text = "Zero - Todos"
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.Blue
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(185, 99)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(314, 13)
        Me.lbldsAlmoxarifado.TabIndex = 22
        Me.lbldsAlmoxarifado.Text = "Zero - Todos"
        '
        'frmInventarioMensal
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(506, 311)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.fraMaterial)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskDataReferencia)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.Panel3D1)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldaMaterial)
        Me.Controls.Add(Me.lbldsAlmoxarifado)
        Me.HelpContextID = 404060000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(219, 258)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmInventarioMensal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Inventário Mensal"
        Me.fraMaterial.ResumeLayout(False)
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDataReferencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents fraMaterial As SUControls.SUFrame
    Public WithEvents optDescricaoMaterial1 As SUControls.SUOptionButton
    Public WithEvents optDescricaoMaterial0 As SUControls.SUOptionButton
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents chkLotePorLocal As SUControls.SUCheckBox
    Public WithEvents chkClasse As SUControls.SUCheckBox
    Public WithEvents chkLocalFisico As SUControls.SUCheckBox
    Public WithEvents chkSaldoZero As SUControls.SUCheckBox
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents mskDataReferencia As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents Panel3D1 As SUControls.SUPictureBox
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optAlmoxarifadoAlfabetico As SUControls.SUOptionButton
    Public WithEvents optAlmoxarifadoNumerico As SUControls.SUOptionButton
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
#End Region
End Class
