<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaConsumoRequisitante
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim colLayoutsGrid_Grid As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim colColunaGrid0_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid1_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid2_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid3_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid4_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid5_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid6_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid7_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid8_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid9_Grid As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colLayoutsGrid_Grid1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim colColunaGrid0_Grid1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid1_Grid1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid2_Grid1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid3_Grid1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid4_Grid1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid5_Grid1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid6_Grid1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid7_Grid1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colColunaGrid8_Grid1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaConsumoRequisitante))
        Me.picConsulta = New SUControls.SUTab
        Me.picConsulta_TabPage0 = New System.Windows.Forms.TabPage
        Me.picCriterios = New SUControls.SUPictureBox
        Me.Frame3D6 = New SUControls.SUFrame
        Me.chkTipoProduto1 = New SUControls.SUCheckBox
        Me.chkTipoProduto0 = New SUControls.SUCheckBox
        Me.chkTipoProduto2 = New SUControls.SUCheckBox
        Me.Frame3D2 = New SUControls.SUFrame
        Me.optTipoValores0 = New SUControls.SUOptionButton
        Me.optTipoValores1 = New SUControls.SUOptionButton
        Me.Frame3D3 = New SUControls.SUFrame
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.lbldsClassificacao = New SUControls.SULabel
        Me.lbldaMaterial = New SUControls.SULabel
        Me.Frame3D4 = New SUControls.SUFrame
        Me.optOrdemMaterial0 = New SUControls.SUOptionButton
        Me.optOrdemMaterial1 = New SUControls.SUOptionButton
        Me.fraPeriodo = New SUControls.SUFrame
        Me.mskdtFim = New SUControls.SUMask
        Me.mskdtInicio = New SUControls.SUMask
        Me.Frame3D1 = New SUControls.SUFrame
        Me.mskcdLocalReduzido = New SUControls.SUMask
        Me.lbldsLocal = New SUControls.SULabel
        Me.picConsulta_TabPage1 = New System.Windows.Forms.TabPage
        Me.picMaterial = New SUControls.SUPictureBox
        Me.trgConsumoMaterial = New SUControls.SUGrid
        Me.picConsulta_TabPage2 = New System.Windows.Forms.TabPage
        Me.picClassificacao = New SUControls.SUPictureBox
        Me.trgConsumoClasse = New SUControls.SUGrid
        Me.sbbButtonBar = New SUControls.SUButtonBar
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta.SuspendLayout()
        Me.picConsulta_TabPage0.SuspendLayout()
        CType(Me.picCriterios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picCriterios.SuspendLayout()
        Me.Frame3D6.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D4.SuspendLayout()
        Me.fraPeriodo.SuspendLayout()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage1.SuspendLayout()
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMaterial.SuspendLayout()
        CType(Me.trgConsumoMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage2.SuspendLayout()
        CType(Me.picClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picClassificacao.SuspendLayout()
        CType(Me.trgConsumoClasse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picConsulta
        '
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage0)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage1)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage2)
        Me.picConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta.ItemSize = New System.Drawing.Size(62, 20)
        Me.picConsulta.Location = New System.Drawing.Point(4, 47)
        Me.picConsulta.Multiline = True
        Me.picConsulta.Name = "picConsulta"
        Me.picConsulta.SelectedIndex = 0
        Me.picConsulta.ShowToolTips = True
        Me.picConsulta.Size = New System.Drawing.Size(830, 297)
        Me.picConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picConsulta.Tab = 0
        Me.picConsulta.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picConsulta.TabIndex = 21
        Me.picConsulta.TabMaxWidth = 0
        '
        'picConsulta_TabPage0
        '
        Me.picConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage0.Controls.Add(Me.picCriterios)
        Me.picConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage0.Name = "picConsulta_TabPage0"
        Me.picConsulta_TabPage0.Size = New System.Drawing.Size(822, 269)
        Me.picConsulta_TabPage0.TabIndex = 0
        Me.picConsulta_TabPage0.Text = "Critérios de seleção"
        '
        'picCriterios
        '
        Me.picCriterios.AutoRedraw = True
        Me.picCriterios.BackColor = System.Drawing.SystemColors.Control
        Me.picCriterios.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picCriterios.Controls.Add(Me.Frame3D6)
        Me.picCriterios.Controls.Add(Me.Frame3D2)
        Me.picCriterios.Controls.Add(Me.Frame3D3)
        Me.picCriterios.Controls.Add(Me.Frame3D4)
        Me.picCriterios.Controls.Add(Me.fraPeriodo)
        Me.picCriterios.Controls.Add(Me.Frame3D1)
        Me.picCriterios.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCriterios.ForeColor = System.Drawing.SystemColors.Control
        Me.picCriterios.Location = New System.Drawing.Point(4, 4)
        Me.picCriterios.Name = "picCriterios"
        Me.picCriterios.Size = New System.Drawing.Size(815, 270)
        Me.picCriterios.TabIndex = 12
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(4, 92)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(806, 41)
        Me.Frame3D6.TabIndex = 2
        Me.Frame3D6.TabStop = False
        Me.Frame3D6.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 305000009
        Me.chkTipoProduto1.Location = New System.Drawing.Point(252, 18)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(126, 18)
        Me.chkTipoProduto1.TabIndex = 4
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 305000008
        Me.chkTipoProduto0.Location = New System.Drawing.Point(32, 18)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(149, 18)
        Me.chkTipoProduto0.TabIndex = 3
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 305000010
        Me.chkTipoProduto2.Location = New System.Drawing.Point(440, 18)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(120, 18)
        Me.chkTipoProduto2.TabIndex = 5
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optTipoValores0)
        Me.Frame3D2.Controls.Add(Me.optTipoValores1)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, 208)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(289, 53)
        Me.Frame3D2.TabIndex = 4
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Exibir"
        '
        'optTipoValores0
        '
        Me.optTipoValores0.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores0.Checked = True
        Me.optTipoValores0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoValores0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores0.HelpContextID = 305000007
        Me.optTipoValores0.Location = New System.Drawing.Point(12, 24)
        Me.optTipoValores0.Name = "optTipoValores0"
        Me.optTipoValores0.Size = New System.Drawing.Size(103, 18)
        Me.optTipoValores0.TabIndex = 8
        Me.optTipoValores0.TabStop = True
        Me.optTipoValores0.Text = "&Valores totais"
        Me.optTipoValores0.UseVisualStyleBackColor = False
        '
        'optTipoValores1
        '
        Me.optTipoValores1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoValores1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores1.HelpContextID = 305000007
        Me.optTipoValores1.Location = New System.Drawing.Point(124, 24)
        Me.optTipoValores1.Name = "optTipoValores1"
        Me.optTipoValores1.Size = New System.Drawing.Size(123, 18)
        Me.optTipoValores1.TabIndex = 9
        Me.optTipoValores1.TabStop = True
        Me.optTipoValores1.Text = "Média &do período"
        Me.optTipoValores1.UseVisualStyleBackColor = False
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.mskcdClasseReduzido)
        Me.Frame3D3.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D3.Controls.Add(Me.lbldsClassificacao)
        Me.Frame3D3.Controls.Add(Me.lbldaMaterial)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(4, 136)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(806, 61)
        Me.Frame3D3.TabIndex = 3
        Me.Frame3D3.TabStop = False
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 305000003
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(6, 12)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(152, 20)
        Me.mskcdClasseReduzido.TabIndex = 6
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 305000002
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(33, 36)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskcdMaterial.Size = New System.Drawing.Size(124, 20)
        Me.mskcdMaterial.TabIndex = 7
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(161, 16)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(639, 13)
        Me.lbldsClassificacao.TabIndex = 26
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(162, 40)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(638, 13)
        Me.lbldaMaterial.TabIndex = 17
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.optOrdemMaterial0)
        Me.Frame3D4.Controls.Add(Me.optOrdemMaterial1)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(304, 208)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(289, 53)
        Me.Frame3D4.TabIndex = 5
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Totalizar"
        '
        'optOrdemMaterial0
        '
        Me.optOrdemMaterial0.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdemMaterial0.Checked = True
        Me.optOrdemMaterial0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdemMaterial0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdemMaterial0.HelpContextID = 305000005
        Me.optOrdemMaterial0.Location = New System.Drawing.Point(40, 24)
        Me.optOrdemMaterial0.Name = "optOrdemMaterial0"
        Me.optOrdemMaterial0.Size = New System.Drawing.Size(83, 18)
        Me.optOrdemMaterial0.TabIndex = 10
        Me.optOrdemMaterial0.TabStop = True
        Me.optOrdemMaterial0.Text = "Produ&to"
        Me.optOrdemMaterial0.UseVisualStyleBackColor = False
        '
        'optOrdemMaterial1
        '
        Me.optOrdemMaterial1.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdemMaterial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdemMaterial1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdemMaterial1.HelpContextID = 305000005
        Me.optOrdemMaterial1.Location = New System.Drawing.Point(156, 24)
        Me.optOrdemMaterial1.Name = "optOrdemMaterial1"
        Me.optOrdemMaterial1.Size = New System.Drawing.Size(107, 18)
        Me.optOrdemMaterial1.TabIndex = 11
        Me.optOrdemMaterial1.TabStop = True
        Me.optOrdemMaterial1.Text = "Re&quisitante"
        Me.optOrdemMaterial1.UseVisualStyleBackColor = False
        '
        'fraPeriodo
        '
        Me.fraPeriodo.BackColor = System.Drawing.SystemColors.Control
        Me.fraPeriodo.Controls.Add(Me.mskdtFim)
        Me.fraPeriodo.Controls.Add(Me.mskdtInicio)
        Me.fraPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPeriodo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPeriodo.Location = New System.Drawing.Point(4, 0)
        Me.fraPeriodo.Name = "fraPeriodo"
        Me.fraPeriodo.Size = New System.Drawing.Size(806, 45)
        Me.fraPeriodo.TabIndex = 0
        Me.fraPeriodo.TabStop = False
        Me.fraPeriodo.Text = "Período"
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 305000006
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(188, 16)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskdtFim.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFim.TabIndex = 1
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 305000004
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(56, 16)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskdtInicio.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicio.TabIndex = 0
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskcdLocalReduzido)
        Me.Frame3D1.Controls.Add(Me.lbldsLocal)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(4, 48)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(806, 41)
        Me.Frame3D1.TabIndex = 1
        Me.Frame3D1.TabStop = False
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Caption = "Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 305000001
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(12, 16)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(156, 20)
        Me.mskcdLocalReduzido.TabIndex = 2
        '
        'lbldsLocal
        '
        Me.lbldsLocal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocal.Location = New System.Drawing.Point(168, 20)
        Me.lbldsLocal.Name = "lbldsLocal"
        Me.lbldsLocal.Size = New System.Drawing.Size(632, 13)
        Me.lbldsLocal.TabIndex = 19
        '
        'picConsulta_TabPage1
        '
        Me.picConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage1.Controls.Add(Me.picMaterial)
        Me.picConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage1.Name = "picConsulta_TabPage1"
        Me.picConsulta_TabPage1.Size = New System.Drawing.Size(822, 269)
        Me.picConsulta_TabPage1.TabIndex = 1
        Me.picConsulta_TabPage1.Text = "Produto"
        '
        'picMaterial
        '
        Me.picMaterial.AutoRedraw = True
        Me.picMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.picMaterial.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picMaterial.Controls.Add(Me.trgConsumoMaterial)
        Me.picMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMaterial.ForeColor = System.Drawing.SystemColors.Control
        Me.picMaterial.Location = New System.Drawing.Point(4, 4)
        Me.picMaterial.Name = "picMaterial"
        Me.picMaterial.Size = New System.Drawing.Size(815, 270)
        Me.picMaterial.TabIndex = 23
        '
        'trgConsumoMaterial
        '
        Me.trgConsumoMaterial.AutoRedraw = True
        Me.trgConsumoMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgConsumoMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgConsumoMaterial.KeyPreview = True
        colColunaGrid0_Grid.Alignment = SUControls.SUGridAlignment.suLeft
        colColunaGrid0_Grid.Header = "tpMaterial"
        colColunaGrid0_Grid.HeaderAlign = SUControls.SUGridAlignment.suLeft
        colColunaGrid0_Grid.Length = 1
        colColunaGrid0_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid0_Grid.Visible = False
        colColunaGrid0_Grid.VListStyle = 0
        colColunaGrid0_Grid.Width = 1
        colColunaGrid0_Grid.ZeroIsValid = False
        colColunaGrid1_Grid.Alignment = SUControls.SUGridAlignment.suLeft
        colColunaGrid1_Grid.Header = "Requisitante"
        colColunaGrid1_Grid.HeaderAlign = SUControls.SUGridAlignment.suLeft
        colColunaGrid1_Grid.Length = 0
        colColunaGrid1_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid1_Grid.VListStyle = 0
        colColunaGrid1_Grid.Width = 31
        colColunaGrid1_Grid.ZeroIsValid = False
        colColunaGrid2_Grid.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid2_Grid.Header = "Código"
        colColunaGrid2_Grid.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid2_Grid.Length = 0
        colColunaGrid2_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid2_Grid.VListStyle = 0
        colColunaGrid2_Grid.Width = 10
        colColunaGrid2_Grid.ZeroIsValid = False
        colColunaGrid3_Grid.Alignment = SUControls.SUGridAlignment.suLeft
        colColunaGrid3_Grid.Header = "Descrição"
        colColunaGrid3_Grid.HeaderAlign = SUControls.SUGridAlignment.suLeft
        colColunaGrid3_Grid.Length = 0
        colColunaGrid3_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid3_Grid.VListStyle = 0
        colColunaGrid3_Grid.Width = 30
        colColunaGrid3_Grid.ZeroIsValid = False
        colColunaGrid4_Grid.Alignment = SUControls.SUGridAlignment.suLeft
        colColunaGrid4_Grid.Header = "Unid."
        colColunaGrid4_Grid.HeaderAlign = SUControls.SUGridAlignment.suLeft
        colColunaGrid4_Grid.Length = 0
        colColunaGrid4_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid4_Grid.VListStyle = 0
        colColunaGrid4_Grid.Width = 5
        colColunaGrid4_Grid.ZeroIsValid = False
        colColunaGrid5_Grid.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid5_Grid.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid5_Grid.Header = "Requisitado"
        colColunaGrid5_Grid.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid5_Grid.Length = 0
        colColunaGrid5_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid5_Grid.VListStyle = 0
        colColunaGrid5_Grid.Width = 16
        colColunaGrid5_Grid.ZeroIsValid = False
        colColunaGrid6_Grid.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid6_Grid.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid6_Grid.Header = "Entregue"
        colColunaGrid6_Grid.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid6_Grid.Length = 0
        colColunaGrid6_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid6_Grid.VListStyle = 0
        colColunaGrid6_Grid.Width = 16
        colColunaGrid6_Grid.ZeroIsValid = False
        colColunaGrid7_Grid.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid7_Grid.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid7_Grid.Header = "Reprimido"
        colColunaGrid7_Grid.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid7_Grid.Length = 0
        colColunaGrid7_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid7_Grid.VListStyle = 0
        colColunaGrid7_Grid.Width = 16
        colColunaGrid7_Grid.ZeroIsValid = False
        colColunaGrid8_Grid.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid8_Grid.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid8_Grid.Header = "Devolvido"
        colColunaGrid8_Grid.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid8_Grid.Length = 0
        colColunaGrid8_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid8_Grid.VListStyle = 0
        colColunaGrid8_Grid.Width = 16
        colColunaGrid8_Grid.ZeroIsValid = False
        colColunaGrid9_Grid.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid9_Grid.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid9_Grid.Header = "Valor"
        colColunaGrid9_Grid.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid9_Grid.Length = 0
        colColunaGrid9_Grid.Mask = "#,##0.00"
        colColunaGrid9_Grid.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid9_Grid.VListStyle = 0
        colColunaGrid9_Grid.Width = 12
        colColunaGrid9_Grid.ZeroIsValid = False
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid0_Grid)
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid1_Grid)
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid2_Grid)
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid3_Grid)
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid4_Grid)
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid5_Grid)
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid6_Grid)
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid7_Grid)
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid8_Grid)
        colLayoutsGrid_Grid.Columns.Add(colColunaGrid9_Grid)
        Me.trgConsumoMaterial.Layouts.Add(colLayoutsGrid_Grid)
        Me.trgConsumoMaterial.LineInsertType = SUControls.SUGridLineInsertType.suBeforeFocused
        Me.trgConsumoMaterial.Location = New System.Drawing.Point(4, 4)
        Me.trgConsumoMaterial.Name = "trgConsumoMaterial"
        Me.trgConsumoMaterial.RemoveEmptyRowOnExit = True
        Me.trgConsumoMaterial.Size = New System.Drawing.Size(806, 250)
        Me.trgConsumoMaterial.TabIndex = 22
        '
        'picConsulta_TabPage2
        '
        Me.picConsulta_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage2.Controls.Add(Me.picClassificacao)
        Me.picConsulta_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage2.Name = "picConsulta_TabPage2"
        Me.picConsulta_TabPage2.Size = New System.Drawing.Size(822, 269)
        Me.picConsulta_TabPage2.TabIndex = 2
        Me.picConsulta_TabPage2.Text = "Classificação"
        '
        'picClassificacao
        '
        Me.picClassificacao.AutoRedraw = True
        Me.picClassificacao.BackColor = System.Drawing.SystemColors.Control
        Me.picClassificacao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picClassificacao.Controls.Add(Me.trgConsumoClasse)
        Me.picClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picClassificacao.ForeColor = System.Drawing.SystemColors.Control
        Me.picClassificacao.Location = New System.Drawing.Point(4, 4)
        Me.picClassificacao.Name = "picClassificacao"
        Me.picClassificacao.Size = New System.Drawing.Size(810, 270)
        Me.picClassificacao.TabIndex = 24
        '
        'trgConsumoClasse
        '
        Me.trgConsumoClasse.AutoRedraw = True
        Me.trgConsumoClasse.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgConsumoClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgConsumoClasse.KeyPreview = True
        colColunaGrid0_Grid1.Alignment = SUControls.SUGridAlignment.suLeft
        colColunaGrid0_Grid1.HeaderAlign = SUControls.SUGridAlignment.suLeft
        colColunaGrid0_Grid1.Length = 0
        colColunaGrid0_Grid1.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid0_Grid1.Visible = False
        colColunaGrid0_Grid1.VListStyle = 0
        colColunaGrid0_Grid1.Width = 0
        colColunaGrid0_Grid1.ZeroIsValid = False
        colColunaGrid1_Grid1.Alignment = SUControls.SUGridAlignment.suLeft
        colColunaGrid1_Grid1.Header = "Requisitante"
        colColunaGrid1_Grid1.HeaderAlign = SUControls.SUGridAlignment.suLeft
        colColunaGrid1_Grid1.Length = 0
        colColunaGrid1_Grid1.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid1_Grid1.VListStyle = 0
        colColunaGrid1_Grid1.Width = 31
        colColunaGrid1_Grid1.ZeroIsValid = False
        colColunaGrid2_Grid1.Alignment = SUControls.SUGridAlignment.suLeft
        colColunaGrid2_Grid1.Header = "Classificação"
        colColunaGrid2_Grid1.HeaderAlign = SUControls.SUGridAlignment.suLeft
        colColunaGrid2_Grid1.Length = 0
        colColunaGrid2_Grid1.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid2_Grid1.VListStyle = 0
        colColunaGrid2_Grid1.Width = 30
        colColunaGrid2_Grid1.ZeroIsValid = False
        colColunaGrid3_Grid1.Alignment = SUControls.SUGridAlignment.suLeft
        colColunaGrid3_Grid1.Header = "Unid."
        colColunaGrid3_Grid1.HeaderAlign = SUControls.SUGridAlignment.suLeft
        colColunaGrid3_Grid1.Length = 0
        colColunaGrid3_Grid1.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid3_Grid1.VListStyle = 0
        colColunaGrid3_Grid1.Width = 5
        colColunaGrid3_Grid1.ZeroIsValid = False
        colColunaGrid4_Grid1.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid4_Grid1.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid4_Grid1.Header = "Requisitado"
        colColunaGrid4_Grid1.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid4_Grid1.Length = 0
        colColunaGrid4_Grid1.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid4_Grid1.VListStyle = 0
        colColunaGrid4_Grid1.Width = 16
        colColunaGrid4_Grid1.ZeroIsValid = False
        colColunaGrid5_Grid1.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid5_Grid1.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid5_Grid1.Header = "Entregue"
        colColunaGrid5_Grid1.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid5_Grid1.Length = 0
        colColunaGrid5_Grid1.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid5_Grid1.VListStyle = 0
        colColunaGrid5_Grid1.Width = 16
        colColunaGrid5_Grid1.ZeroIsValid = False
        colColunaGrid6_Grid1.Alignment = SUControls.SUGridAlignment.suLeft
        colColunaGrid6_Grid1.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid6_Grid1.Header = "Reprimido"
        colColunaGrid6_Grid1.HeaderAlign = SUControls.SUGridAlignment.suLeft
        colColunaGrid6_Grid1.Length = 0
        colColunaGrid6_Grid1.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid6_Grid1.VListStyle = 0
        colColunaGrid6_Grid1.Width = 16
        colColunaGrid6_Grid1.ZeroIsValid = False
        colColunaGrid7_Grid1.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid7_Grid1.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid7_Grid1.Header = "Devolvido"
        colColunaGrid7_Grid1.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid7_Grid1.Length = 0
        colColunaGrid7_Grid1.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid7_Grid1.VListStyle = 0
        colColunaGrid7_Grid1.Width = 16
        colColunaGrid7_Grid1.ZeroIsValid = False
        colColunaGrid8_Grid1.Alignment = SUControls.SUGridAlignment.suRight
        colColunaGrid8_Grid1.DataType = SUControls.SUGridColumnDataType.suDecimal
        colColunaGrid8_Grid1.Header = "Valor"
        colColunaGrid8_Grid1.HeaderAlign = SUControls.SUGridAlignment.suRight
        colColunaGrid8_Grid1.Length = 0
        colColunaGrid8_Grid1.Mask = "#,##0.00"
        colColunaGrid8_Grid1.Scrollbar = SUControls.SUGridScrollBar.suNone
        colColunaGrid8_Grid1.VListStyle = 0
        colColunaGrid8_Grid1.Width = 12
        colColunaGrid8_Grid1.ZeroIsValid = False
        colLayoutsGrid_Grid1.Columns.Add(colColunaGrid0_Grid1)
        colLayoutsGrid_Grid1.Columns.Add(colColunaGrid1_Grid1)
        colLayoutsGrid_Grid1.Columns.Add(colColunaGrid2_Grid1)
        colLayoutsGrid_Grid1.Columns.Add(colColunaGrid3_Grid1)
        colLayoutsGrid_Grid1.Columns.Add(colColunaGrid4_Grid1)
        colLayoutsGrid_Grid1.Columns.Add(colColunaGrid5_Grid1)
        colLayoutsGrid_Grid1.Columns.Add(colColunaGrid6_Grid1)
        colLayoutsGrid_Grid1.Columns.Add(colColunaGrid7_Grid1)
        colLayoutsGrid_Grid1.Columns.Add(colColunaGrid8_Grid1)
        Me.trgConsumoClasse.Layouts.Add(colLayoutsGrid_Grid1)
        Me.trgConsumoClasse.LineInsertType = SUControls.SUGridLineInsertType.suBeforeFocused
        Me.trgConsumoClasse.Location = New System.Drawing.Point(4, 4)
        Me.trgConsumoClasse.Name = "trgConsumoClasse"
        Me.trgConsumoClasse.RemoveEmptyRowOnExit = True
        Me.trgConsumoClasse.Size = New System.Drawing.Size(803, 250)
        Me.trgConsumoClasse.TabIndex = 25
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButton1.AccessKey = "O"
        SUButton1.Default = True
        SUButton1.Text = "Consulta"
        SUButton2.AccessKey = "L"
        SUButton2.CausesValidation = False
        SUButton2.Default = True
        SUButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButton1)
        Me.sbbButtonBar.Buttons.Add(SUButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(838, 39)
        Me.sbbButtonBar.TabIndex = 27
        '
        'frmConsultaConsumoRequisitante
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(838, 346)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picConsulta)
        Me.HelpContextID = 305000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(69, 88)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaConsumoRequisitante"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consumo por Requisitante"
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta.ResumeLayout(False)
        Me.picConsulta_TabPage0.ResumeLayout(False)
        CType(Me.picCriterios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picCriterios.ResumeLayout(False)
        Me.Frame3D6.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D4.ResumeLayout(False)
        Me.fraPeriodo.ResumeLayout(False)
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage1.ResumeLayout(False)
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMaterial.ResumeLayout(False)
        CType(Me.trgConsumoMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage2.ResumeLayout(False)
        CType(Me.picClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picClassificacao.ResumeLayout(False)
        CType(Me.trgConsumoClasse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picConsulta As SUControls.SUTab
    Public WithEvents picConsulta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picCriterios As SUControls.SUPictureBox
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optTipoValores0 As SUControls.SUOptionButton
    Public WithEvents optTipoValores1 As SUControls.SUOptionButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents optOrdemMaterial0 As SUControls.SUOptionButton
    Public WithEvents optOrdemMaterial1 As SUControls.SUOptionButton
    Public WithEvents fraPeriodo As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents lbldsLocal As SUControls.SULabel
    Public WithEvents picConsulta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picMaterial As SUControls.SUPictureBox
    Public WithEvents trgConsumoMaterial As SUControls.SUGrid
    Public WithEvents picConsulta_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents picClassificacao As SUControls.SUPictureBox
    Public WithEvents trgConsumoClasse As SUControls.SUGrid
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
End Class
