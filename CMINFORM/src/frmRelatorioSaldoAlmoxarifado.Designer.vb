<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioSaldoAlmoxarifado
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelatorioSaldoAlmoxarifado)

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

	Public WithEvents msknrLote As SUControls.SUMask
	Public WithEvents mskcdClasseReduzido As SUControls.SUMask
	Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
	Public WithEvents Panel3D1 As SUControls.SUPictureBox
	Public WithEvents fraIncluir As SUControls.SUFrame
	Public WithEvents chkBloqueado As SUControls.SUCheckBox
	Public WithEvents chkIncluir2 As SUControls.SUCheckBox
	Public WithEvents chkIncluir4 As SUControls.SUCheckBox
	Public WithEvents chkIncluir3 As SUControls.SUCheckBox
	Public WithEvents chkIncluir0 As SUControls.SUCheckBox
	Public WithEvents chkIncluir1 As SUControls.SUCheckBox
	Public WithEvents fraMaterial As SUControls.SUFrame
	Public WithEvents optDescricaoMaterial0 As SUControls.SUOptionButton
	Public WithEvents optDescricaoMaterial1 As SUControls.SUOptionButton
	Public WithEvents Frame3D4 As SUControls.SUFrame
	Public WithEvents optTipoRelatorio2 As SUControls.SUOptionButton
	Public WithEvents optTipoRelatorio1 As SUControls.SUOptionButton
	Public WithEvents optTipoRelatorio0 As SUControls.SUOptionButton
	Public WithEvents Frame3D1 As SUControls.SUFrame
	Public WithEvents optAlmoxarifadoAlfabetico As SUControls.SUOptionButton
	Public WithEvents optAlmoxarifadoNumerico As SUControls.SUOptionButton
	Public WithEvents Frame3D2 As SUControls.SUFrame
	Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
	Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
	Public WithEvents sbbButtonBar As SUControls.SUButtonBar
	Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
	Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
Public WithEvents mskcdMaterial As SUControls.SUMask
Public WithEvents mskUnidadeGestora As SUControls.SUMask

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioSaldoAlmoxarifado))
        Me.msknrLote = New SUControls.SUMask()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.Panel3D1 = New SUControls.SUPictureBox()
        Me.fraIncluir = New SUControls.SUFrame()
        Me.chkBloqueado = New SUControls.SUCheckBox()
        Me.chkIncluir2 = New SUControls.SUCheckBox()
        Me.chkIncluir4 = New SUControls.SUCheckBox()
        Me.chkIncluir3 = New SUControls.SUCheckBox()
        Me.chkIncluir0 = New SUControls.SUCheckBox()
        Me.chkIncluir1 = New SUControls.SUCheckBox()
        Me.fraMaterial = New SUControls.SUFrame()
        Me.optDescricaoMaterial0 = New SUControls.SUOptionButton()
        Me.optDescricaoMaterial1 = New SUControls.SUOptionButton()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.optTipoRelatorio2 = New SUControls.SUOptionButton()
        Me.optTipoRelatorio1 = New SUControls.SUOptionButton()
        Me.optTipoRelatorio0 = New SUControls.SUOptionButton()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.optAlmoxarifadoAlfabetico = New SUControls.SUOptionButton()
        Me.optAlmoxarifadoNumerico = New SUControls.SUOptionButton()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.optMaterialNumerico = New SUControls.SUOptionButton()
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        CType(Me.msknrLote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        Me.fraIncluir.SuspendLayout()
        Me.fraMaterial.SuspendLayout()
        Me.Frame3D4.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'msknrLote
        '
        Me.msknrLote.Caption = "Lote:"
        Me.msknrLote.ConsiderNullAsZero = False
        Me.msknrLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrLote.HelpButton = True
        Me.msknrLote.KeyPreview = True
        Me.msknrLote.Location = New System.Drawing.Point(66, 141)
        Me.msknrLote.MaxLength = 20
        Me.msknrLote.Name = "msknrLote"
        Me.msknrLote.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.msknrLote.Size = New System.Drawing.Size(279, 20)
        Me.msknrLote.TabIndex = 8
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.RightJustify
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdClasseReduzido.DescriptionLength = 29
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(22, 91)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(478, 20)
        Me.mskcdClasseReduzido.TabIndex = 4
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.RightJustify
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.DescriptionLength = 30
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(26, 67)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(467, 20)
        Me.mskcdAlmoxarifado.TabIndex = 2
        '
        'Panel3D1
        '
        Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Panel3D1.Controls.Add(Me.fraIncluir)
        Me.Panel3D1.Controls.Add(Me.fraMaterial)
        Me.Panel3D1.Controls.Add(Me.Frame3D4)
        Me.Panel3D1.Controls.Add(Me.Frame3D1)
        Me.Panel3D1.Controls.Add(Me.Frame3D2)
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D1.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.Location = New System.Drawing.Point(6, 166)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(501, 215)
        Me.Panel3D1.TabIndex = 9
        '
        'fraIncluir
        '
        Me.fraIncluir.BackColor = System.Drawing.SystemColors.Control
        Me.fraIncluir.Controls.Add(Me.chkBloqueado)
        Me.fraIncluir.Controls.Add(Me.chkIncluir2)
        Me.fraIncluir.Controls.Add(Me.chkIncluir4)
        Me.fraIncluir.Controls.Add(Me.chkIncluir3)
        Me.fraIncluir.Controls.Add(Me.chkIncluir0)
        Me.fraIncluir.Controls.Add(Me.chkIncluir1)
        Me.fraIncluir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraIncluir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraIncluir.Location = New System.Drawing.Point(256, 68)
        Me.fraIncluir.Name = "fraIncluir"
        Me.fraIncluir.Size = New System.Drawing.Size(227, 144)
        Me.fraIncluir.TabIndex = 4
        Me.fraIncluir.TabStop = False
        Me.fraIncluir.Text = "Incluir"
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(13, 122)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(135, 18)
        Me.chkBloqueado.TabIndex = 5
        Me.chkBloqueado.Text = "&Materiais Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'chkIncluir2
        '
        Me.chkIncluir2.BackColor = System.Drawing.SystemColors.Control
        Me.chkIncluir2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncluir2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncluir2.Location = New System.Drawing.Point(13, 62)
        Me.chkIncluir2.Name = "chkIncluir2"
        Me.chkIncluir2.Size = New System.Drawing.Size(198, 18)
        Me.chkIncluir2.TabIndex = 2
        Me.chkIncluir2.Text = "Data de Validade por Local &Físico"
        Me.chkIncluir2.UseVisualStyleBackColor = False
        '
        'chkIncluir4
        '
        Me.chkIncluir4.BackColor = System.Drawing.SystemColors.Control
        Me.chkIncluir4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncluir4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncluir4.Location = New System.Drawing.Point(13, 101)
        Me.chkIncluir4.Name = "chkIncluir4"
        Me.chkIncluir4.Size = New System.Drawing.Size(150, 18)
        Me.chkIncluir4.TabIndex = 4
        Me.chkIncluir4.Text = "Somen&te Saldo Zero"
        Me.chkIncluir4.UseVisualStyleBackColor = False
        '
        'chkIncluir3
        '
        Me.chkIncluir3.BackColor = System.Drawing.SystemColors.Control
        Me.chkIncluir3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncluir3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncluir3.Location = New System.Drawing.Point(13, 79)
        Me.chkIncluir3.Name = "chkIncluir3"
        Me.chkIncluir3.Size = New System.Drawing.Size(116, 20)
        Me.chkIncluir3.TabIndex = 3
        Me.chkIncluir3.Text = "Saldo &Zero"
        Me.chkIncluir3.UseVisualStyleBackColor = False
        '
        'chkIncluir0
        '
        Me.chkIncluir0.BackColor = System.Drawing.SystemColors.Control
        Me.chkIncluir0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncluir0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncluir0.Location = New System.Drawing.Point(13, 19)
        Me.chkIncluir0.Name = "chkIncluir0"
        Me.chkIncluir0.Size = New System.Drawing.Size(208, 20)
        Me.chkIncluir0.TabIndex = 0
        Me.chkIncluir0.Text = "Data de Fabricação/Data &de Validade"
        Me.chkIncluir0.UseVisualStyleBackColor = False
        '
        'chkIncluir1
        '
        Me.chkIncluir1.BackColor = System.Drawing.SystemColors.Control
        Me.chkIncluir1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncluir1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIncluir1.Location = New System.Drawing.Point(13, 40)
        Me.chkIncluir1.Name = "chkIncluir1"
        Me.chkIncluir1.Size = New System.Drawing.Size(125, 20)
        Me.chkIncluir1.TabIndex = 1
        Me.chkIncluir1.Text = "Local Fí&sico"
        Me.chkIncluir1.UseVisualStyleBackColor = False
        '
        'fraMaterial
        '
        Me.fraMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial0)
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial1)
        Me.fraMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMaterial.Location = New System.Drawing.Point(256, 20)
        Me.fraMaterial.Name = "fraMaterial"
        Me.fraMaterial.Size = New System.Drawing.Size(225, 46)
        Me.fraMaterial.TabIndex = 3
        Me.fraMaterial.TabStop = False
        Me.fraMaterial.Text = "Descrição do material"
        '
        'optDescricaoMaterial0
        '
        Me.optDescricaoMaterial0.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricaoMaterial0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricaoMaterial0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricaoMaterial0.Location = New System.Drawing.Point(120, 19)
        Me.optDescricaoMaterial0.Name = "optDescricaoMaterial0"
        Me.optDescricaoMaterial0.Size = New System.Drawing.Size(91, 18)
        Me.optDescricaoMaterial0.TabIndex = 1
        Me.optDescricaoMaterial0.Text = "Com&pleta"
        Me.optDescricaoMaterial0.UseVisualStyleBackColor = False
        '
        'optDescricaoMaterial1
        '
        Me.optDescricaoMaterial1.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricaoMaterial1.Checked = True
        Me.optDescricaoMaterial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricaoMaterial1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricaoMaterial1.Location = New System.Drawing.Point(12, 19)
        Me.optDescricaoMaterial1.Name = "optDescricaoMaterial1"
        Me.optDescricaoMaterial1.Size = New System.Drawing.Size(103, 18)
        Me.optDescricaoMaterial1.TabIndex = 0
        Me.optDescricaoMaterial1.TabStop = True
        Me.optDescricaoMaterial1.Text = "Abre&viada"
        Me.optDescricaoMaterial1.UseVisualStyleBackColor = False
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.optTipoRelatorio2)
        Me.Frame3D4.Controls.Add(Me.optTipoRelatorio1)
        Me.Frame3D4.Controls.Add(Me.optTipoRelatorio0)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(13, 117)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(232, 95)
        Me.Frame3D4.TabIndex = 2
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Listar"
        '
        'optTipoRelatorio2
        '
        Me.optTipoRelatorio2.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio2.Location = New System.Drawing.Point(20, 66)
        Me.optTipoRelatorio2.Name = "optTipoRelatorio2"
        Me.optTipoRelatorio2.Size = New System.Drawing.Size(183, 18)
        Me.optTipoRelatorio2.TabIndex = 2
        Me.optTipoRelatorio2.TabStop = True
        Me.optTipoRelatorio2.Text = "Material por classifica&ção"
        Me.optTipoRelatorio2.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio1
        '
        Me.optTipoRelatorio1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio1.Location = New System.Drawing.Point(20, 44)
        Me.optTipoRelatorio1.Name = "optTipoRelatorio1"
        Me.optTipoRelatorio1.Size = New System.Drawing.Size(107, 18)
        Me.optTipoRelatorio1.TabIndex = 1
        Me.optTipoRelatorio1.TabStop = True
        Me.optTipoRelatorio1.Text = "&Classificação"
        Me.optTipoRelatorio1.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio0
        '
        Me.optTipoRelatorio0.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio0.Location = New System.Drawing.Point(20, 22)
        Me.optTipoRelatorio0.Name = "optTipoRelatorio0"
        Me.optTipoRelatorio0.Size = New System.Drawing.Size(107, 18)
        Me.optTipoRelatorio0.TabIndex = 0
        Me.optTipoRelatorio0.TabStop = True
        Me.optTipoRelatorio0.Text = "Mate&rial"
        Me.optTipoRelatorio0.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoAlfabetico)
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoNumerico)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(12, 20)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(233, 46)
        Me.Frame3D1.TabIndex = 0
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Almoxarifado"
        '
        'optAlmoxarifadoAlfabetico
        '
        Me.optAlmoxarifadoAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifadoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifadoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifadoAlfabetico.Location = New System.Drawing.Point(104, 20)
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
        Me.Frame3D2.Location = New System.Drawing.Point(13, 68)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(232, 46)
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
        Me.optMaterialNumerico.Location = New System.Drawing.Point(13, 20)
        Me.optMaterialNumerico.Name = "optMaterialNumerico"
        Me.optMaterialNumerico.Size = New System.Drawing.Size(83, 20)
        Me.optMaterialNumerico.TabIndex = 0
        Me.optMaterialNumerico.TabStop = True
        Me.optMaterialNumerico.Text = "N&umérico"
        Me.optMaterialNumerico.UseVisualStyleBackColor = False
        '
        'optMaterialAlfabetico
        '
        Me.optMaterialAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialAlfabetico.Location = New System.Drawing.Point(104, 20)
        Me.optMaterialAlfabetico.Name = "optMaterialAlfabetico"
        Me.optMaterialAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optMaterialAlfabetico.TabIndex = 1
        Me.optMaterialAlfabetico.TabStop = True
        Me.optMaterialAlfabetico.Text = "Alfabétic&o"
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(512, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.RightJustify
        Me.mskcdMaterial.Caption = "Código Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.DescriptionLength = 30
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(14, 116)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdMaterial.Size = New System.Drawing.Size(497, 20)
        Me.mskcdMaterial.TabIndex = 6
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.RightJustify
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(6, 42)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'frmRelatorioSaldoAlmoxarifado
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(512, 389)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.msknrLote)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.Panel3D1)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.FillColor = System.Drawing.Color.Silver
        Me.HelpContextID = 402020000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(225, 86)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioSaldoAlmoxarifado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Saldo por Almoxarifado"
        CType(Me.msknrLote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        Me.fraIncluir.ResumeLayout(False)
        Me.fraMaterial.ResumeLayout(False)
        Me.Frame3D4.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
