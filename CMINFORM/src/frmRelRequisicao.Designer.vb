<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelRequisicao 
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrRelRequisicao)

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
        Dim btnImprimir As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim btnLimpar As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelRequisicao))
        Me.fraMaterial = New SUControls.SUFrame
        Me.optDescricaoMaterial1 = New SUControls.SUOptionButton
        Me.optDescricaoMaterial0 = New SUControls.SUOptionButton
        Me.Frame3D6 = New SUControls.SUFrame
        Me.mskcdLocalReduzido = New SUControls.SUMask
        Me.txtnrRequisicao = New SUControls.SUMask
        Me.Frame3D3 = New SUControls.SUFrame
        Me.chkPendente = New SUControls.SUCheckBox
        Me.chkAtendida = New SUControls.SUCheckBox
        Me.Frame3D4 = New SUControls.SUFrame
        Me.mskdtFinal = New SUControls.SUMask
        Me.mskdtInicial = New SUControls.SUMask
        Me.Frame3D5 = New SUControls.SUFrame
        Me.chkTipoProduto2 = New SUControls.SUCheckBox
        Me.chkTipoProduto0 = New SUControls.SUCheckBox
        Me.chkTipoProduto1 = New SUControls.SUCheckBox
        Me.Frame3D2 = New SUControls.SUFrame
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.mskUnidadeGestora = New SUControls.SUMask
        Me.lbldsAlmoxarifado = New SUControls.SULabel
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.Frame3D1 = New SUControls.SUFrame
        Me.chkQuebraRequisitante = New SUControls.SUCheckBox
        Me.fraMaterial.SuspendLayout()
        Me.Frame3D6.SuspendLayout()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D3.SuspendLayout()
        Me.Frame3D4.SuspendLayout()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D5.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraMaterial
        '
        Me.fraMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial1)
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial0)
        Me.fraMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMaterial.Location = New System.Drawing.Point(232, 180)
        Me.fraMaterial.Name = "fraMaterial"
        Me.fraMaterial.Size = New System.Drawing.Size(217, 39)
        Me.fraMaterial.TabIndex = 5
        Me.fraMaterial.TabStop = False
        Me.fraMaterial.Text = "Descrição do produto"
        '
        'optDescricaoMaterial1
        '
        Me.optDescricaoMaterial1.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricaoMaterial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricaoMaterial1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricaoMaterial1.HelpContextID = 3
        Me.optDescricaoMaterial1.Location = New System.Drawing.Point(12, 16)
        Me.optDescricaoMaterial1.Name = "optDescricaoMaterial1"
        Me.optDescricaoMaterial1.Size = New System.Drawing.Size(99, 18)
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
        Me.optDescricaoMaterial0.HelpContextID = 3
        Me.optDescricaoMaterial0.Location = New System.Drawing.Point(112, 16)
        Me.optDescricaoMaterial0.Name = "optDescricaoMaterial0"
        Me.optDescricaoMaterial0.Size = New System.Drawing.Size(91, 18)
        Me.optDescricaoMaterial0.TabIndex = 1
        Me.optDescricaoMaterial0.TabStop = True
        Me.optDescricaoMaterial0.Text = "Co&mpleta"
        Me.optDescricaoMaterial0.UseVisualStyleBackColor = False
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.mskcdLocalReduzido)
        Me.Frame3D6.Controls.Add(Me.txtnrRequisicao)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(232, 112)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(217, 65)
        Me.Frame3D6.TabIndex = 3
        Me.Frame3D6.TabStop = False
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Caption = "Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.Long
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 4
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(6, 16)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(156, 20)
        Me.mskcdLocalReduzido.TabIndex = 0
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.HelpContextID = 2
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(14, 39)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(199, 20)
        Me.txtnrRequisicao.TabIndex = 1
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.chkPendente)
        Me.Frame3D3.Controls.Add(Me.chkAtendida)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(132, 112)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(93, 65)
        Me.Frame3D3.TabIndex = 2
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Situação"
        '
        'chkPendente
        '
        Me.chkPendente.BackColor = System.Drawing.SystemColors.Control
        Me.chkPendente.Checked = True
        Me.chkPendente.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPendente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPendente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPendente.HelpContextID = 8
        Me.chkPendente.Location = New System.Drawing.Point(12, 40)
        Me.chkPendente.Name = "chkPendente"
        Me.chkPendente.Size = New System.Drawing.Size(87, 20)
        Me.chkPendente.TabIndex = 1
        Me.chkPendente.Text = "&Pendentes"
        Me.chkPendente.UseVisualStyleBackColor = False
        '
        'chkAtendida
        '
        Me.chkAtendida.BackColor = System.Drawing.SystemColors.Control
        Me.chkAtendida.Checked = True
        Me.chkAtendida.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAtendida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAtendida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAtendida.HelpContextID = 7
        Me.chkAtendida.Location = New System.Drawing.Point(12, 16)
        Me.chkAtendida.Name = "chkAtendida"
        Me.chkAtendida.Size = New System.Drawing.Size(83, 20)
        Me.chkAtendida.TabIndex = 0
        Me.chkAtendida.Text = "A&tendidas"
        Me.chkAtendida.UseVisualStyleBackColor = False
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.mskdtFinal)
        Me.Frame3D4.Controls.Add(Me.mskdtInicial)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(4, 112)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(121, 65)
        Me.Frame3D4.TabIndex = 1
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Período"
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 6
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(3, 40)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.None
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
        Me.mskdtInicial.Location = New System.Drawing.Point(3, 16)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, 180)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(221, 77)
        Me.Frame3D5.TabIndex = 4
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Tipo de Produto"
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 11
        Me.chkTipoProduto2.Location = New System.Drawing.Point(4, 55)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(219, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "&Obras e Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 9
        Me.chkTipoProduto0.Location = New System.Drawing.Point(4, 20)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(215, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "Mat&eriais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 10
        Me.chkTipoProduto1.Location = New System.Drawing.Point(4, 37)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(207, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D2.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D2.Controls.Add(Me.lbldsAlmoxarifado)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, 40)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(446, 67)
        Me.Frame3D2.TabIndex = 0
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Material de Consumo"
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Long
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(21, 39)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(126, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Long
        Me.mskUnidadeGestora.DescriptionLength = 26
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(2, 16)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(439, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(155, 42)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(285, 13)
        Me.lbldsAlmoxarifado.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        btnImprimir.AccessKey = "I"
        btnImprimir.[Default] = True
        btnImprimir.Text = "Imprime"
        btnLimpar.AccessKey = "L"
        btnLimpar.CausesValidation = False
        btnLimpar.[Default] = True
        btnLimpar.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(btnImprimir)
        Me.sbbButtonBar.Buttons.Add(btnLimpar)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(456, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.chkQuebraRequisitante)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(233, 219)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(217, 38)
        Me.Frame3D1.TabIndex = 6
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Quebra"
        '
        'chkQuebraRequisitante
        '
        Me.chkQuebraRequisitante.BackColor = System.Drawing.SystemColors.Control
        Me.chkQuebraRequisitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkQuebraRequisitante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQuebraRequisitante.HelpContextID = 12
        Me.chkQuebraRequisitante.Location = New System.Drawing.Point(13, 15)
        Me.chkQuebraRequisitante.Name = "chkQuebraRequisitante"
        Me.chkQuebraRequisitante.Size = New System.Drawing.Size(192, 20)
        Me.chkQuebraRequisitante.TabIndex = 0
        Me.chkQuebraRequisitante.Text = "Q&uebra por Requisitante"
        Me.chkQuebraRequisitante.UseVisualStyleBackColor = False
        '
        'frmRelRequisicao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(456, 269)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.fraMaterial)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.Frame3D1)
        Me.HelpContextID = 404030000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(718, 135)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelRequisicao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Requisição"
        Me.fraMaterial.ResumeLayout(False)
        Me.Frame3D6.ResumeLayout(False)
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D3.ResumeLayout(False)
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D5.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents fraMaterial As SUControls.SUFrame
    Public WithEvents optDescricaoMaterial1 As SUControls.SUOptionButton
    Public WithEvents optDescricaoMaterial0 As SUControls.SUOptionButton
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents chkPendente As SUControls.SUCheckBox
    Public WithEvents chkAtendida As SUControls.SUCheckBox
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents chkQuebraRequisitante As SUControls.SUCheckBox
End Class
