<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioDemandaReprimida
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        Me.InitializeComponent()
        ObjectIsInitializing = False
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
        Me.components = New System.ComponentModel.Container()
        Dim SbbButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SbbButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioDemandaReprimida))
        Me.Frame3D9 = New SUControls.SUFrame
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.lbldsClassificacao = New SUControls.SULabel
        Me.lbldaMaterial = New SUControls.SULabel
        Me.Frame3D8 = New SUControls.SUFrame
        Me.chkTipoProduto2 = New SUControls.SUCheckBox
        Me.chkTipoProduto0 = New SUControls.SUCheckBox
        Me.chkTipoProduto1 = New SUControls.SUCheckBox
        Me.Frame3D7 = New SUControls.SUFrame
        Me.mskcdLocalReduzido = New SUControls.SUMask
        Me.lbldsLocal = New SUControls.SULabel
        Me.Frame3D6 = New SUControls.SUFrame
        Me.optTipoValores0 = New SUControls.SUOptionButton
        Me.optTipoValores1 = New SUControls.SUOptionButton
        Me.Frame3D5 = New SUControls.SUFrame
        Me.optSintetico = New SUControls.SUOptionButton
        Me.optAnalitico = New SUControls.SUOptionButton
        Me.Frame3D1 = New SUControls.SUFrame
        Me.mskdtFinal = New SUControls.SUMask
        Me.mskdtInicial = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.Panel3D1 = New SUControls.SUPictureBox
        Me.Frame3D2 = New SUControls.SUFrame
        Me.optTipoRelatorio2 = New SUControls.SUOptionButton
        Me.optTipoRelatorio1 = New SUControls.SUOptionButton
        Me.optTipoRelatorio0 = New SUControls.SUOptionButton
        Me.Frame3D4 = New SUControls.SUFrame
        Me.optAgrupaMaterial = New SUControls.SUOptionButton
        Me.optAgrupaRequisitante = New SUControls.SUOptionButton
        Me.Frame3D3 = New SUControls.SUFrame
        Me.optMaterialNumerico = New SUControls.SUOptionButton
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton
        Me.Frame3D9.SuspendLayout()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D8.SuspendLayout()
        Me.Frame3D7.SuspendLayout()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D6.SuspendLayout()
        Me.Frame3D5.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D4.SuspendLayout()
        Me.Frame3D3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3D9
        '
        Me.Frame3D9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D9.Controls.Add(Me.mskcdClasseReduzido)
        Me.Frame3D9.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D9.Controls.Add(Me.lbldsClassificacao)
        Me.Frame3D9.Controls.Add(Me.lbldaMaterial)
        Me.Frame3D9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D9.Location = New System.Drawing.Point(4, 175)
        Me.Frame3D9.Name = "Frame3D9"
        Me.Frame3D9.Size = New System.Drawing.Size(623, 61)
        Me.Frame3D9.TabIndex = 5
        Me.Frame3D9.TabStop = False
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 2
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(4, 12)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(152, 20)
        Me.mskcdClasseReduzido.TabIndex = 0
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 3
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(32, 36)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskcdMaterial.Size = New System.Drawing.Size(124, 20)
        Me.mskcdMaterial.TabIndex = 1
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(160, 16)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(421, 13)
        Me.lbldsClassificacao.TabIndex = 2
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(160, 40)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(421, 13)
        Me.lbldaMaterial.TabIndex = 3
        '
        'Frame3D8
        '
        Me.Frame3D8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D8.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D8.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D8.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D8.Location = New System.Drawing.Point(4, 131)
        Me.Frame3D8.Name = "Frame3D8"
        Me.Frame3D8.Size = New System.Drawing.Size(623, 41)
        Me.Frame3D8.TabIndex = 4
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
        Me.Frame3D7.Location = New System.Drawing.Point(4, 87)
        Me.Frame3D7.Name = "Frame3D7"
        Me.Frame3D7.Size = New System.Drawing.Size(623, 41)
        Me.Frame3D7.TabIndex = 3
        Me.Frame3D7.TabStop = False
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Caption = "Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 1
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(12, 16)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(156, 20)
        Me.mskcdLocalReduzido.TabIndex = 0
        '
        'lbldsLocal
        '
        Me.lbldsLocal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocal.Location = New System.Drawing.Point(172, 20)
        Me.lbldsLocal.Name = "lbldsLocal"
        Me.lbldsLocal.Size = New System.Drawing.Size(413, 13)
        Me.lbldsLocal.TabIndex = 1
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.optTipoValores0)
        Me.Frame3D6.Controls.Add(Me.optTipoValores1)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(403, 39)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(225, 45)
        Me.Frame3D6.TabIndex = 2
        Me.Frame3D6.TabStop = False
        Me.Frame3D6.Text = "Exibir"
        '
        'optTipoValores0
        '
        Me.optTipoValores0.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores0.Checked = True
        Me.optTipoValores0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoValores0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores0.HelpContextID = 10
        Me.optTipoValores0.Location = New System.Drawing.Point(4, 24)
        Me.optTipoValores0.Name = "optTipoValores0"
        Me.optTipoValores0.Size = New System.Drawing.Size(103, 18)
        Me.optTipoValores0.TabIndex = 0
        Me.optTipoValores0.TabStop = True
        Me.optTipoValores0.Text = "&Valores totais"
        Me.optTipoValores0.UseVisualStyleBackColor = False
        '
        'optTipoValores1
        '
        Me.optTipoValores1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoValores1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores1.HelpContextID = 10
        Me.optTipoValores1.Location = New System.Drawing.Point(109, 25)
        Me.optTipoValores1.Name = "optTipoValores1"
        Me.optTipoValores1.Size = New System.Drawing.Size(110, 18)
        Me.optTipoValores1.TabIndex = 1
        Me.optTipoValores1.TabStop = True
        Me.optTipoValores1.Text = "Mé&dia do período"
        Me.optTipoValores1.UseVisualStyleBackColor = False
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.optSintetico)
        Me.Frame3D5.Controls.Add(Me.optAnalitico)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(241, 39)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(156, 45)
        Me.Frame3D5.TabIndex = 1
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
        Me.optSintetico.Location = New System.Drawing.Point(4, 20)
        Me.optSintetico.Name = "optSintetico"
        Me.optSintetico.Size = New System.Drawing.Size(71, 20)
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
        Me.optAnalitico.Location = New System.Drawing.Point(81, 20)
        Me.optAnalitico.Name = "optAnalitico"
        Me.optAnalitico.Size = New System.Drawing.Size(67, 20)
        Me.optAnalitico.TabIndex = 1
        Me.optAnalitico.TabStop = True
        Me.optAnalitico.Text = "A&nalítico"
        Me.optAnalitico.UseVisualStyleBackColor = False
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
        Me.Frame3D1.Size = New System.Drawing.Size(231, 45)
        Me.Frame3D1.TabIndex = 0
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Período"
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 90
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(117, 20)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskdtFinal.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFinal.TabIndex = 1
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.HelpContextID = 5
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(4, 20)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBarButton1.AccessKey = "I"
        SbbButtonBarButton1.Default = True
        SbbButtonBarButton1.Text = "Imprime"
        SbbButtonBarButton2.AccessKey = "L"
        SbbButtonBarButton2.CausesValidation = False
        SbbButtonBarButton2.Default = True
        SbbButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(643, 39)
        Me.sbbButtonBar.TabIndex = 7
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
        Me.Panel3D1.Location = New System.Drawing.Point(4, 243)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(631, 81)
        Me.Panel3D1.TabIndex = 6
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optTipoRelatorio2)
        Me.Frame3D2.Controls.Add(Me.optTipoRelatorio1)
        Me.Frame3D2.Controls.Add(Me.optTipoRelatorio0)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.HelpContextID = 8
        Me.Frame3D2.Location = New System.Drawing.Point(395, 16)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(229, 61)
        Me.Frame3D2.TabIndex = 2
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Listar"
        '
        'optTipoRelatorio2
        '
        Me.optTipoRelatorio2.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio2.HelpContextID = 8
        Me.optTipoRelatorio2.Location = New System.Drawing.Point(12, 40)
        Me.optTipoRelatorio2.Name = "optTipoRelatorio2"
        Me.optTipoRelatorio2.Size = New System.Drawing.Size(183, 18)
        Me.optTipoRelatorio2.TabIndex = 1
        Me.optTipoRelatorio2.Text = "Produ&to por classificação"
        Me.optTipoRelatorio2.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio1
        '
        Me.optTipoRelatorio1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio1.HelpContextID = 8
        Me.optTipoRelatorio1.Location = New System.Drawing.Point(96, 20)
        Me.optTipoRelatorio1.Name = "optTipoRelatorio1"
        Me.optTipoRelatorio1.Size = New System.Drawing.Size(107, 18)
        Me.optTipoRelatorio1.TabIndex = 2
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
        Me.optTipoRelatorio0.Location = New System.Drawing.Point(12, 20)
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
        Me.Frame3D4.HelpContextID = 7
        Me.Frame3D4.Location = New System.Drawing.Point(195, 16)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(177, 61)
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
        Me.Frame3D3.HelpContextID = 6
        Me.Frame3D3.Location = New System.Drawing.Point(4, 16)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(165, 61)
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
        Me.optMaterialAlfabetico.Size = New System.Drawing.Size(88, 19)
        Me.optMaterialAlfabetico.TabIndex = 1
        Me.optMaterialAlfabetico.TabStop = True
        Me.optMaterialAlfabetico.Text = "Alfa&bético"
        Me.optMaterialAlfabetico.UseVisualStyleBackColor = False
        '
        'frmRelatorioDemandaReprimida
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(643, 335)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D9)
        Me.Controls.Add(Me.Frame3D8)
        Me.Controls.Add(Me.Frame3D7)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.Panel3D1)
        Me.HelpContextID = 405060000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(220, 192)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioDemandaReprimida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Demanda Reprimida"
        Me.Frame3D9.ResumeLayout(False)
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D8.ResumeLayout(False)
        Me.Frame3D7.ResumeLayout(False)
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D6.ResumeLayout(False)
        Me.Frame3D5.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D4.ResumeLayout(False)
        Me.Frame3D3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D9 As SUControls.SUFrame
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents Frame3D8 As SUControls.SUFrame
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents Frame3D7 As SUControls.SUFrame
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents lbldsLocal As SUControls.SULabel
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents optTipoValores0 As SUControls.SUOptionButton
    Public WithEvents optTipoValores1 As SUControls.SUOptionButton
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents optSintetico As SUControls.SUOptionButton
    Public WithEvents optAnalitico As SUControls.SUOptionButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Panel3D1 As SUControls.SUPictureBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optTipoRelatorio2 As SUControls.SUOptionButton
    Public WithEvents optTipoRelatorio1 As SUControls.SUOptionButton
    Public WithEvents optTipoRelatorio0 As SUControls.SUOptionButton
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents optAgrupaMaterial As SUControls.SUOptionButton
    Public WithEvents optAgrupaRequisitante As SUControls.SUOptionButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
End Class
