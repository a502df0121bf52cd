<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioPedido
    Inherits SUControls.SUForm

    'Overrides Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SbbButtonbarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbbButtonbarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioPedido))
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.txtnrPedido = New SUControls.SUMask()
        Me.txtnrRequisicao = New SUControls.SUMask()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.mskdtInicial = New SUControls.SUMask()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.chkAtendida = New SUControls.SUCheckBox()
        Me.chkPendente = New SUControls.SUCheckBox()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.optAlmoxarifadoNumerico = New SUControls.SUOptionButton()
        Me.optAlmoxarifadoAlfabetico = New SUControls.SUOptionButton()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        Me.VB6Label1 = New SUControls.SULabel()
        Me.Frame3D6.SuspendLayout()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D5.SuspendLayout()
        Me.Frame3D4.SuspendLayout()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D3.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.txtnrPedido)
        Me.Frame3D6.Controls.Add(Me.txtnrRequisicao)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(232, 103)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(217, 63)
        Me.Frame3D6.TabIndex = 4
        Me.Frame3D6.TabStop = False
        '
        'txtnrPedido
        '
        Me.txtnrPedido.Caption = "Pedido:"
        Me.txtnrPedido.ConsiderNullAsZero = False
        Me.txtnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrPedido.HelpButton = True
        Me.txtnrPedido.HelpContextID = 404010002
        Me.txtnrPedido.KeyPreview = True
        Me.txtnrPedido.Location = New System.Drawing.Point(23, 16)
        Me.txtnrPedido.MaxLength = 15
        Me.txtnrPedido.Name = "txtnrPedido"
        Me.txtnrPedido.Size = New System.Drawing.Size(181, 20)
        Me.txtnrPedido.TabIndex = 0
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.HelpContextID = 404010003
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(3, 38)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(202, 20)
        Me.txtnrRequisicao.TabIndex = 1
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(456, 39)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(161, 125)
        Me.Frame3D5.TabIndex = 1
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 404010010
        Me.chkTipoProduto1.Location = New System.Drawing.Point(4, 44)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(163, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "Bens Pat&rimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 404010009
        Me.chkTipoProduto0.Location = New System.Drawing.Point(4, 20)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(161, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "Mat&eriais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 404010011
        Me.chkTipoProduto2.Location = New System.Drawing.Point(4, 72)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(160, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "&Obras e Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.mskdtInicial)
        Me.Frame3D4.Controls.Add(Me.mskdtFinal)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(4, 103)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(121, 63)
        Me.Frame3D4.TabIndex = 2
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Período"
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.tmdtDate
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.HelpContextID = 404010004
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(6, 16)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.tmsNone
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.tmdtDate
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 404010005
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(6, 38)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.tmsNone
        Me.mskdtFinal.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFinal.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonbarButton1.AccessKey = "I"
        SbbButtonbarButton1.[Default] = True
        SbbButtonbarButton1.Text = "Imprime"
        SbbButtonbarButton2.AccessKey = "L"
        SbbButtonbarButton2.CausesValidation = False
        SbbButtonbarButton2.[Default] = True
        SbbButtonbarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonbarButton1)
        Me.sbbButtonBar.Buttons.Add(SbbButtonbarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(619, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.chkAtendida)
        Me.Frame3D3.Controls.Add(Me.chkPendente)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(132, 103)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(93, 63)
        Me.Frame3D3.TabIndex = 3
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Situação"
        '
        'chkAtendida
        '
        Me.chkAtendida.BackColor = System.Drawing.SystemColors.Control
        Me.chkAtendida.Checked = True
        Me.chkAtendida.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAtendida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAtendida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAtendida.HelpContextID = 404010006
        Me.chkAtendida.Location = New System.Drawing.Point(12, 16)
        Me.chkAtendida.Name = "chkAtendida"
        Me.chkAtendida.Size = New System.Drawing.Size(83, 20)
        Me.chkAtendida.TabIndex = 0
        Me.chkAtendida.Text = "A&tendidos"
        Me.chkAtendida.UseVisualStyleBackColor = False
        '
        'chkPendente
        '
        Me.chkPendente.BackColor = System.Drawing.SystemColors.Control
        Me.chkPendente.Checked = True
        Me.chkPendente.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPendente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPendente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPendente.HelpContextID = 404010007
        Me.chkPendente.Location = New System.Drawing.Point(12, 38)
        Me.chkPendente.Name = "chkPendente"
        Me.chkPendente.Size = New System.Drawing.Size(87, 20)
        Me.chkPendente.TabIndex = 1
        Me.chkPendente.Text = "&Pendentes"
        Me.chkPendente.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoNumerico)
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoAlfabetico)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(10, 192)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(205, 42)
        Me.Frame3D1.TabIndex = 6
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Almoxarifado"
        '
        'optAlmoxarifadoNumerico
        '
        Me.optAlmoxarifadoNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifadoNumerico.Checked = True
        Me.optAlmoxarifadoNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifadoNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifadoNumerico.HelpContextID = 404010008
        Me.optAlmoxarifadoNumerico.Location = New System.Drawing.Point(17, 16)
        Me.optAlmoxarifadoNumerico.Name = "optAlmoxarifadoNumerico"
        Me.optAlmoxarifadoNumerico.Size = New System.Drawing.Size(83, 20)
        Me.optAlmoxarifadoNumerico.TabIndex = 0
        Me.optAlmoxarifadoNumerico.TabStop = True
        Me.optAlmoxarifadoNumerico.Text = "&Numérico"
        Me.optAlmoxarifadoNumerico.UseVisualStyleBackColor = False
        '
        'optAlmoxarifadoAlfabetico
        '
        Me.optAlmoxarifadoAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifadoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifadoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifadoAlfabetico.HelpContextID = 404010008
        Me.optAlmoxarifadoAlfabetico.Location = New System.Drawing.Point(108, 16)
        Me.optAlmoxarifadoAlfabetico.Name = "optAlmoxarifadoAlfabetico"
        Me.optAlmoxarifadoAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optAlmoxarifadoAlfabetico.TabIndex = 1
        Me.optAlmoxarifadoAlfabetico.TabStop = True
        Me.optAlmoxarifadoAlfabetico.Text = "Alfa&bético"
        Me.optAlmoxarifadoAlfabetico.UseVisualStyleBackColor = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D2.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D2.Controls.Add(Me.lbldsAlmoxarifado)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, 39)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(446, 61)
        Me.Frame3D2.TabIndex = 0
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Material de Consumo"
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.tmaRight
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.tmdtChar
        Me.mskcdAlmoxarifado.DescriptionLength = 22
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 404010001
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(27, 38)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.tmsNone
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(393, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.tmaRight
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.tmdtChar
        Me.mskUnidadeGestora.DescriptionLength = 22
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(8, 16)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(398, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(170, 42)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(262, 13)
        Me.lbldsAlmoxarifado.TabIndex = 2
        '
        'VB6Label1
        '
        Me.VB6Label1.AutoSize = True
        Me.VB6Label1.Location = New System.Drawing.Point(12, 176)
        Me.VB6Label1.Name = "VB6Label1"
        Me.VB6Label1.Size = New System.Drawing.Size(104, 13)
        Me.VB6Label1.TabIndex = 5
        Me.VB6Label1.Text = "Ordem de Impressão"
        '
        'frmRelatorioPedido
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(619, 241)
        Me.Controls.Add(Me.VB6Label1)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.Frame3D2)
        Me.HelpContextID = 404010000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(271, 97)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioPedido"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pedido"
        Me.Frame3D6.ResumeLayout(False)
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D5.ResumeLayout(False)
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D3.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents txtnrPedido As SUControls.SUMask
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents chkAtendida As SUControls.SUCheckBox
    Public WithEvents chkPendente As SUControls.SUCheckBox
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optAlmoxarifadoNumerico As SUControls.SUOptionButton
    Public WithEvents optAlmoxarifadoAlfabetico As SUControls.SUOptionButton
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Friend WithEvents VB6Label1 As SUControls.SULabel
End Class
