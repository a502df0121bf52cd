<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioConsumo
    Inherits SUControls.SUForm


#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents Frame3D10 As SUControls.SUFrame
    Public WithEvents Picture2 As SUControls.SUPictureBox
    Public WithEvents optDescricao0 As SUControls.SUOptionButton
    Public WithEvents optDescricao1 As SUControls.SUOptionButton
    Public WithEvents Frame3D9 As SUControls.SUFrame
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents Frame3D8 As SUControls.SUFrame
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents Frame3D7 As SUControls.SUFrame
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents lbldsLocal As SUControls.SULabel
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Panel3D1 As SUControls.SUPictureBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents chkLote As SUControls.SUCheckBox
    Public WithEvents optTipoRelatorio2 As SUControls.SUOptionButton
    Public WithEvents optTipoRelatorio1 As SUControls.SUOptionButton
    Public WithEvents optTipoRelatorio0 As SUControls.SUOptionButton
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents optAgrupaMaterial As SUControls.SUOptionButton
    Public WithEvents optAgrupaRequisitante As SUControls.SUOptionButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents optSintetico As SUControls.SUOptionButton
    Public WithEvents optAnalitico As SUControls.SUOptionButton
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents Picture1 As SUControls.SUPictureBox
    Public WithEvents optTipoValores1 As SUControls.SUOptionButton
    Public WithEvents optTipoValores0 As SUControls.SUOptionButton
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioConsumo))
        Me.Frame3D10 = New SUControls.SUFrame()
        Me.Picture2 = New SUControls.SUPictureBox()
        Me.optDescricao0 = New SUControls.SUOptionButton()
        Me.optDescricao1 = New SUControls.SUOptionButton()
        Me.Frame3D9 = New SUControls.SUFrame()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.Frame3D8 = New SUControls.SUFrame()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.Frame3D7 = New SUControls.SUFrame()
        Me.mskcdLocalReduzido = New SUControls.SUMask()
        Me.lbldsLocal = New SUControls.SULabel()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Panel3D1 = New SUControls.SUPictureBox()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.chkLote = New SUControls.SUCheckBox()
        Me.optTipoRelatorio2 = New SUControls.SUOptionButton()
        Me.optTipoRelatorio1 = New SUControls.SUOptionButton()
        Me.optTipoRelatorio0 = New SUControls.SUOptionButton()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.optAgrupaMaterial = New SUControls.SUOptionButton()
        Me.optAgrupaRequisitante = New SUControls.SUOptionButton()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.optMaterialNumerico = New SUControls.SUOptionButton()
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.mskdtInicial = New SUControls.SUMask()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.optSintetico = New SUControls.SUOptionButton()
        Me.optAnalitico = New SUControls.SUOptionButton()
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.Picture1 = New SUControls.SUPictureBox()
        Me.optTipoValores1 = New SUControls.SUOptionButton()
        Me.optTipoValores0 = New SUControls.SUOptionButton()
        Me.Frame3D10.SuspendLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture2.SuspendLayout()
        Me.Frame3D9.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D8.SuspendLayout()
        Me.Frame3D7.SuspendLayout()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D4.SuspendLayout()
        Me.Frame3D3.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D5.SuspendLayout()
        Me.Frame3D6.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3D10
        '
        Me.Frame3D10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D10.Controls.Add(Me.Picture2)
        Me.Frame3D10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D10.Location = New System.Drawing.Point(368, 79)
        Me.Frame3D10.Name = "Frame3D10"
        Me.Frame3D10.Size = New System.Drawing.Size(237, 37)
        Me.Frame3D10.TabIndex = 4
        Me.Frame3D10.TabStop = False
        Me.Frame3D10.Text = "Descrição do Produto"
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Picture2.Controls.Add(Me.optDescricao0)
        Me.Picture2.Controls.Add(Me.optDescricao1)
        Me.Picture2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture2.ForeColor = System.Drawing.SystemColors.Control
        Me.Picture2.Location = New System.Drawing.Point(8, 16)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.Size = New System.Drawing.Size(225, 17)
        Me.Picture2.TabIndex = 17
        '
        'optDescricao0
        '
        Me.optDescricao0.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricao0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricao0.HelpContextID = 14
        Me.optDescricao0.Location = New System.Drawing.Point(0, 0)
        Me.optDescricao0.Name = "optDescricao0"
        Me.optDescricao0.Size = New System.Drawing.Size(103, 18)
        Me.optDescricao0.TabIndex = 0
        Me.optDescricao0.TabStop = True
        Me.optDescricao0.Text = "Completa"
        Me.optDescricao0.UseVisualStyleBackColor = False
        '
        'optDescricao1
        '
        Me.optDescricao1.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricao1.Checked = True
        Me.optDescricao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricao1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricao1.HelpContextID = 14
        Me.optDescricao1.Location = New System.Drawing.Point(104, 0)
        Me.optDescricao1.Name = "optDescricao1"
        Me.optDescricao1.Size = New System.Drawing.Size(99, 18)
        Me.optDescricao1.TabIndex = 1
        Me.optDescricao1.TabStop = True
        Me.optDescricao1.Text = "Abreviada"
        Me.optDescricao1.UseVisualStyleBackColor = False
        '
        'Frame3D9
        '
        Me.Frame3D9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D9.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D9.Controls.Add(Me.mskcdClasseReduzido)
        Me.Frame3D9.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D9.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D9.Location = New System.Drawing.Point(4, 203)
        Me.Frame3D9.Name = "Frame3D9"
        Me.Frame3D9.Size = New System.Drawing.Size(601, 101)
        Me.Frame3D9.TabIndex = 7
        Me.Frame3D9.TabStop = False
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.taRightJustify
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.vbNumeric
        Me.mskcdAlmoxarifado.DescriptionLength = 27
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 402020001
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(34, 34)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.vbScrollBoth
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(432, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.taRightJustify
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.vbNumeric
        Me.mskcdClasseReduzido.DescriptionLength = 27
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 2
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(29, 56)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.vbScrollBoth
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(458, 20)
        Me.mskcdClasseReduzido.TabIndex = 2
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.taRightJustify
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.vbNumeric
        Me.mskcdMaterial.DescriptionLength = 27
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 3
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(57, 78)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.vbScrollBoth
        Me.mskcdMaterial.Size = New System.Drawing.Size(424, 20)
        Me.mskcdMaterial.TabIndex = 3
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.taRightJustify
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.vbNumeric
        Me.mskUnidadeGestora.DescriptionLength = 27
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(14, 12)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(448, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'Frame3D8
        '
        Me.Frame3D8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D8.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D8.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D8.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D8.Location = New System.Drawing.Point(4, 159)
        Me.Frame3D8.Name = "Frame3D8"
        Me.Frame3D8.Size = New System.Drawing.Size(601, 41)
        Me.Frame3D8.TabIndex = 6
        Me.Frame3D8.TabStop = False
        Me.Frame3D8.Text = "Tipo de Produto"
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 13
        Me.chkTipoProduto2.Location = New System.Drawing.Point(440, 18)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(120, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "&Obras e Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 11
        Me.chkTipoProduto0.Location = New System.Drawing.Point(32, 18)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(149, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 12
        Me.chkTipoProduto1.Location = New System.Drawing.Point(252, 18)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(126, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "B&ens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'Frame3D7
        '
        Me.Frame3D7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D7.Controls.Add(Me.mskcdLocalReduzido)
        Me.Frame3D7.Controls.Add(Me.lbldsLocal)
        Me.Frame3D7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D7.Location = New System.Drawing.Point(4, 117)
        Me.Frame3D7.Name = "Frame3D7"
        Me.Frame3D7.Size = New System.Drawing.Size(601, 41)
        Me.Frame3D7.TabIndex = 5
        Me.Frame3D7.TabStop = False
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Caption = "Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.vbNumeric
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 1
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(12, 12)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.vbScrollBoth
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(156, 20)
        Me.mskcdLocalReduzido.TabIndex = 0
        '
        'lbldsLocal
        '
        Me.lbldsLocal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocal.Location = New System.Drawing.Point(174, 12)
        Me.lbldsLocal.Name = "lbldsLocal"
        Me.lbldsLocal.Size = New System.Drawing.Size(411, 17)
        Me.lbldsLocal.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "I"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Imprime"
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(607, 39)
        Me.sbbButtonBar.TabIndex = 9
        '
        'Panel3D1
        '
        Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Panel3D1.Controls.Add(Me.Frame3D2)
        Me.Panel3D1.Controls.Add(Me.Frame3D4)
        Me.Panel3D1.Controls.Add(Me.Frame3D3)
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D1.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.Location = New System.Drawing.Point(3, 308)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(601, 93)
        Me.Panel3D1.TabIndex = 8
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.chkLote)
        Me.Frame3D2.Controls.Add(Me.optTipoRelatorio2)
        Me.Frame3D2.Controls.Add(Me.optTipoRelatorio1)
        Me.Frame3D2.Controls.Add(Me.optTipoRelatorio0)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(357, 16)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(229, 73)
        Me.Frame3D2.TabIndex = 2
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Listar"
        '
        'chkLote
        '
        Me.chkLote.BackColor = System.Drawing.SystemColors.Control
        Me.chkLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLote.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLote.Location = New System.Drawing.Point(170, 15)
        Me.chkLote.Name = "chkLote"
        Me.chkLote.Size = New System.Drawing.Size(57, 18)
        Me.chkLote.TabIndex = 3
        Me.chkLote.Text = "Lotes"
        Me.chkLote.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio2
        '
        Me.optTipoRelatorio2.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio2.HelpContextID = 8
        Me.optTipoRelatorio2.Location = New System.Drawing.Point(12, 51)
        Me.optTipoRelatorio2.Name = "optTipoRelatorio2"
        Me.optTipoRelatorio2.Size = New System.Drawing.Size(183, 18)
        Me.optTipoRelatorio2.TabIndex = 2
        Me.optTipoRelatorio2.Text = "Produ&to por classificação"
        Me.optTipoRelatorio2.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio1
        '
        Me.optTipoRelatorio1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio1.HelpContextID = 8
        Me.optTipoRelatorio1.Location = New System.Drawing.Point(12, 33)
        Me.optTipoRelatorio1.Name = "optTipoRelatorio1"
        Me.optTipoRelatorio1.Size = New System.Drawing.Size(107, 18)
        Me.optTipoRelatorio1.TabIndex = 1
        Me.optTipoRelatorio1.Text = "&Classificação"
        Me.optTipoRelatorio1.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio0
        '
        Me.optTipoRelatorio0.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio0.Checked = True
        Me.optTipoRelatorio0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio0.HelpContextID = 8
        Me.optTipoRelatorio0.Location = New System.Drawing.Point(12, 15)
        Me.optTipoRelatorio0.Name = "optTipoRelatorio0"
        Me.optTipoRelatorio0.Size = New System.Drawing.Size(87, 18)
        Me.optTipoRelatorio0.TabIndex = 0
        Me.optTipoRelatorio0.TabStop = True
        Me.optTipoRelatorio0.Text = "&Produto"
        Me.optTipoRelatorio0.UseVisualStyleBackColor = False
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.optAgrupaMaterial)
        Me.Frame3D4.Controls.Add(Me.optAgrupaRequisitante)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(177, 16)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(177, 73)
        Me.Frame3D4.TabIndex = 1
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Totalizar"
        '
        'optAgrupaMaterial
        '
        Me.optAgrupaMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaMaterial.Checked = True
        Me.optAgrupaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgrupaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaMaterial.HelpContextID = 7
        Me.optAgrupaMaterial.Location = New System.Drawing.Point(12, 20)
        Me.optAgrupaMaterial.Name = "optAgrupaMaterial"
        Me.optAgrupaMaterial.Size = New System.Drawing.Size(79, 18)
        Me.optAgrupaMaterial.TabIndex = 0
        Me.optAgrupaMaterial.TabStop = True
        Me.optAgrupaMaterial.Text = "P&roduto"
        Me.optAgrupaMaterial.UseVisualStyleBackColor = False
        '
        'optAgrupaRequisitante
        '
        Me.optAgrupaRequisitante.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaRequisitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAgrupaRequisitante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaRequisitante.HelpContextID = 7
        Me.optAgrupaRequisitante.Location = New System.Drawing.Point(12, 36)
        Me.optAgrupaRequisitante.Name = "optAgrupaRequisitante"
        Me.optAgrupaRequisitante.Size = New System.Drawing.Size(99, 18)
        Me.optAgrupaRequisitante.TabIndex = 1
        Me.optAgrupaRequisitante.TabStop = True
        Me.optAgrupaRequisitante.Text = "Re&quisitante"
        Me.optAgrupaRequisitante.UseVisualStyleBackColor = False
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.optMaterialNumerico)
        Me.Frame3D3.Controls.Add(Me.optMaterialAlfabetico)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(9, 16)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(165, 73)
        Me.Frame3D3.TabIndex = 0
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Produto"
        '
        'optMaterialNumerico
        '
        Me.optMaterialNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialNumerico.Checked = True
        Me.optMaterialNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialNumerico.HelpContextID = 6
        Me.optMaterialNumerico.Location = New System.Drawing.Point(8, 16)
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
        Me.optMaterialAlfabetico.HelpContextID = 6
        Me.optMaterialAlfabetico.Location = New System.Drawing.Point(8, 36)
        Me.optMaterialAlfabetico.Name = "optMaterialAlfabetico"
        Me.optMaterialAlfabetico.Size = New System.Drawing.Size(88, 18)
        Me.optMaterialAlfabetico.TabIndex = 1
        Me.optMaterialAlfabetico.TabStop = True
        Me.optMaterialAlfabetico.Text = "Alfa&bético"
        Me.optMaterialAlfabetico.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskdtFinal)
        Me.Frame3D1.Controls.Add(Me.mskdtInicial)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(4, 39)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(237, 77)
        Me.Frame3D1.TabIndex = 1
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Período"
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.vbDate
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 5
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(112, 20)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.vbScrollBoth
        Me.mskdtFinal.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFinal.TabIndex = 1
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.vbDate
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.HelpContextID = 4
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(2, 20)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.vbScrollBoth
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.optSintetico)
        Me.Frame3D5.Controls.Add(Me.optAnalitico)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(248, 39)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(113, 77)
        Me.Frame3D5.TabIndex = 2
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Tipo de relatório"
        '
        'optSintetico
        '
        Me.optSintetico.BackColor = System.Drawing.SystemColors.Control
        Me.optSintetico.Checked = True
        Me.optSintetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSintetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSintetico.HelpContextID = 9
        Me.optSintetico.Location = New System.Drawing.Point(16, 20)
        Me.optSintetico.Name = "optSintetico"
        Me.optSintetico.Size = New System.Drawing.Size(79, 18)
        Me.optSintetico.TabIndex = 0
        Me.optSintetico.TabStop = True
        Me.optSintetico.Text = "&Sintético"
        Me.optSintetico.UseVisualStyleBackColor = False
        '
        'optAnalitico
        '
        Me.optAnalitico.BackColor = System.Drawing.SystemColors.Control
        Me.optAnalitico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAnalitico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAnalitico.HelpContextID = 9
        Me.optAnalitico.Location = New System.Drawing.Point(16, 40)
        Me.optAnalitico.Name = "optAnalitico"
        Me.optAnalitico.Size = New System.Drawing.Size(76, 18)
        Me.optAnalitico.TabIndex = 1
        Me.optAnalitico.TabStop = True
        Me.optAnalitico.Text = "A&nalítico"
        Me.optAnalitico.UseVisualStyleBackColor = False
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.Picture1)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(368, 39)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(237, 37)
        Me.Frame3D6.TabIndex = 3
        Me.Frame3D6.TabStop = False
        Me.Frame3D6.Text = "Exibir"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Picture1.Controls.Add(Me.optTipoValores1)
        Me.Picture1.Controls.Add(Me.optTipoValores0)
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.Control
        Me.Picture1.Location = New System.Drawing.Point(8, 16)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(225, 17)
        Me.Picture1.TabIndex = 34
        '
        'optTipoValores1
        '
        Me.optTipoValores1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoValores1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores1.HelpContextID = 10
        Me.optTipoValores1.Location = New System.Drawing.Point(104, 0)
        Me.optTipoValores1.Name = "optTipoValores1"
        Me.optTipoValores1.Size = New System.Drawing.Size(127, 18)
        Me.optTipoValores1.TabIndex = 1
        Me.optTipoValores1.TabStop = True
        Me.optTipoValores1.Text = "Mé&dia do período"
        Me.optTipoValores1.UseVisualStyleBackColor = False
        '
        'optTipoValores0
        '
        Me.optTipoValores0.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores0.Checked = True
        Me.optTipoValores0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoValores0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores0.HelpContextID = 10
        Me.optTipoValores0.Location = New System.Drawing.Point(0, 0)
        Me.optTipoValores0.Name = "optTipoValores0"
        Me.optTipoValores0.Size = New System.Drawing.Size(103, 18)
        Me.optTipoValores0.TabIndex = 0
        Me.optTipoValores0.TabStop = True
        Me.optTipoValores0.Text = "&Valores totais"
        Me.optTipoValores0.UseVisualStyleBackColor = False
        '
        'frmRelatorioConsumo
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(607, 403)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D10)
        Me.Controls.Add(Me.Frame3D9)
        Me.Controls.Add(Me.Frame3D8)
        Me.Controls.Add(Me.Frame3D7)
        Me.Controls.Add(Me.Panel3D1)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.Frame3D6)
        Me.HelpContextID = 405000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(263, 111)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioConsumo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consumo por Requisitante"
        Me.Frame3D10.ResumeLayout(False)
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture2.ResumeLayout(False)
        Me.Frame3D9.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D8.ResumeLayout(False)
        Me.Frame3D7.ResumeLayout(False)
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D4.ResumeLayout(False)
        Me.Frame3D3.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D5.ResumeLayout(False)
        Me.Frame3D6.ResumeLayout(False)
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
