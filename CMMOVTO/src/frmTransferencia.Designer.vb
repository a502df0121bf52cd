Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransferencia
	Inherits SUControls.SUForm

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer. 
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTransferencia))
		Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
		Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
		Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
		Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
		Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
		Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn
		Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn
		Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
		Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
		Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
		Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
		Me.cmdComTransferencia = New SUControls.SUCommandButton
		Me.cmdSemTransferencia = New SUControls.SUCommandButton
		Me.Frame1 = New SUControls.SUFrame
		Me.optFutura = New SUControls.SUOptionButton
		Me.optImediata = New SUControls.SUOptionButton
		Me.picResto = New SUControls.SUPictureBox
		Me.ocxTab = New SUControls.SUTab
		Me.ocxTab_TabPage0 = New System.Windows.Forms.TabPage
		Me.trgMaterial = New SUControls.SUGrid
		Me.ocxTab_TabPage1 = New System.Windows.Forms.TabPage
		Me.txtObservacao = New SUControls.SUMask
		Me.mskcdAlmoxarifadoDestino = New SUControls.SUMask
		Me.mskdtEmissao = New SUControls.SUMask
		Me.mskdtMovimento = New SUControls.SUMask
		Me.txtnrDocumento = New SUControls.SUMask
		Me.mskcdAlmoxarifado = New SUControls.SUMask
		Me.sbbButtonBar = New SUControls.SUButtonBar
		Me.mskSolicitacao = New SUControls.SUMask
		Me.Frame1.SuspendLayout()
		CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.picResto.SuspendLayout()
		CType(Me.ocxTab, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ocxTab.SuspendLayout()
		Me.ocxTab_TabPage0.SuspendLayout()
		CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ocxTab_TabPage1.SuspendLayout()
		CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskcdAlmoxarifadoDestino, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtnrDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskSolicitacao, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'cmdComTransferencia
		'
		Me.cmdComTransferencia.BackColor = System.Drawing.SystemColors.Control
		Me.cmdComTransferencia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdComTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdComTransferencia.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdComTransferencia.Image = CType(resources.GetObject("cmdComTransferencia.Image"), System.Drawing.Image)
		Me.cmdComTransferencia.Location = New System.Drawing.Point(704, 140)
		Me.cmdComTransferencia.MaskColor = System.Drawing.Color.Magenta
		Me.cmdComTransferencia.Name = "cmdComTransferencia"
		Me.cmdComTransferencia.Picture = CType(resources.GetObject("cmdComTransferencia.Picture"), System.Drawing.Image)
		Me.cmdComTransferencia.Size = New System.Drawing.Size(23, 20)
		Me.cmdComTransferencia.Style = VBRUN.ButtonConstants.vbButtonGraphical
		Me.cmdComTransferencia.TabIndex = 7
		Me.ToolTip1.SetToolTip(Me.cmdComTransferencia, "Solicitações Parcialmente Pendentes de Transferência")
		Me.cmdComTransferencia.UseMaskColor = True
		Me.cmdComTransferencia.UseVisualStyleBackColor = False
		'
		'cmdSemTransferencia
		'
		Me.cmdSemTransferencia.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSemTransferencia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdSemTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSemTransferencia.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSemTransferencia.Image = CType(resources.GetObject("cmdSemTransferencia.Image"), System.Drawing.Image)
		Me.cmdSemTransferencia.Location = New System.Drawing.Point(678, 140)
		Me.cmdSemTransferencia.MaskColor = System.Drawing.Color.Magenta
		Me.cmdSemTransferencia.Name = "cmdSemTransferencia"
		Me.cmdSemTransferencia.Picture = CType(resources.GetObject("cmdSemTransferencia.Picture"), System.Drawing.Image)
		Me.cmdSemTransferencia.Size = New System.Drawing.Size(23, 20)
		Me.cmdSemTransferencia.Style = VBRUN.ButtonConstants.vbButtonGraphical
		Me.cmdSemTransferencia.TabIndex = 6
		Me.ToolTip1.SetToolTip(Me.cmdSemTransferencia, "Solicitações Integralmente Pendentes de Transferência")
		Me.cmdSemTransferencia.UseMaskColor = True
		Me.cmdSemTransferencia.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.optFutura)
		Me.Frame1.Controls.Add(Me.optImediata)
		Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(6, 42)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(723, 71)
		Me.Frame1.TabIndex = 1
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Forma de Transferência de Saldo"
		'
		'optFutura
		'
		Me.optFutura.BackColor = System.Drawing.SystemColors.Control
		Me.optFutura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optFutura.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optFutura.Location = New System.Drawing.Point(34, 46)
		Me.optFutura.Name = "optFutura"
		Me.optFutura.Size = New System.Drawing.Size(531, 18)
		Me.optFutura.TabIndex = 1
		Me.optFutura.TabStop = True
		Me.optFutura.Text = "F&utura (O saldo será transferido para o Almoxarifado de Destino mediante confirm" & _
			"ação de Recebimento)."
		Me.optFutura.UseVisualStyleBackColor = False
		'
		'optImediata
		'
		Me.optImediata.BackColor = System.Drawing.SystemColors.Control
		Me.optImediata.Checked = True
		Me.optImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optImediata.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optImediata.Location = New System.Drawing.Point(34, 24)
		Me.optImediata.Name = "optImediata"
		Me.optImediata.Size = New System.Drawing.Size(537, 18)
		Me.optImediata.TabIndex = 0
		Me.optImediata.TabStop = True
		Me.optImediata.Text = "I&mediata (O saldo é transferido imediatamente para o Almoxarifado de Destino)."
		Me.optImediata.UseVisualStyleBackColor = False
		'
		'picResto
		'
		Me.picResto.BackColor = System.Drawing.SystemColors.Control
		Me.picResto.BorderStyle = VB6BorderStyleConstants.vbBSNone
		Me.picResto.Controls.Add(Me.ocxTab)
		Me.picResto.Controls.Add(Me.mskcdAlmoxarifadoDestino)
		Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.picResto.ForeColor = System.Drawing.SystemColors.Control
		Me.picResto.Location = New System.Drawing.Point(6, 183)
		Me.picResto.Name = "picResto"
		Me.picResto.Size = New System.Drawing.Size(739, 394)
		Me.picResto.TabIndex = 11
		'
		'ocxTab
		'
		Me.ocxTab.Controls.Add(Me.ocxTab_TabPage0)
		Me.ocxTab.Controls.Add(Me.ocxTab_TabPage1)
		Me.ocxTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ocxTab.ItemSize = New System.Drawing.Size(62, 0)
		Me.ocxTab.Location = New System.Drawing.Point(3, 28)
		Me.ocxTab.Multiline = True
		Me.ocxTab.Name = "ocxTab"
		Me.ocxTab.SelectedIndex = 0
		Me.ocxTab.ShowToolTips = True
		Me.ocxTab.Size = New System.Drawing.Size(737, 366)
		Me.ocxTab.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
		Me.ocxTab.Tab = 0
		Me.ocxTab.TabCaptionAlignment = System.Drawing.StringAlignment.Center
		Me.ocxTab.TabIndex = 1
		Me.ocxTab.TabMaxWidth = 0
		'
		'ocxTab_TabPage0
		'
		Me.ocxTab_TabPage0.BackColor = System.Drawing.SystemColors.Control
		Me.ocxTab_TabPage0.Controls.Add(Me.trgMaterial)
		Me.ocxTab_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ocxTab_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me.ocxTab_TabPage0.Name = "ocxTab_TabPage0"
		Me.ocxTab_TabPage0.Size = New System.Drawing.Size(729, 340)
		Me.ocxTab_TabPage0.TabIndex = 0
		Me.ocxTab_TabPage0.Text = "Material"
		'
		'trgMaterial
		'
		Me.trgMaterial.AutoRedraw = True
		Me.trgMaterial.Editable = True
		Me.trgMaterial.FillStyle = VBRUN.FillStyleConstants.vbFSSolid
		Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.trgMaterial.InsertEmptyRowOnEnter = True
		Me.trgMaterial.KeyPreview = True
		SuGridColumn1.Alignment = SUControls.SUGridAlignment.Right
		SuGridColumn1.DataType = SUControls.SUGridColumnDataType.Formatted
		SuGridColumn1.Editable = True
		SuGridColumn1.Header = "Código"
		SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Right
		SuGridColumn1.HelpButton = True
		SuGridColumn1.LeaveIfEmpty = True
		SuGridColumn1.LeaveIfZero = True
		SuGridColumn1.Length = 0
		SuGridColumn1.Mask = "######"
		SuGridColumn1.Required = True
		SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.RTL
		SuGridColumn1.VListStyle = 0
		SuGridColumn1.Width = 10
		SuGridColumn1.ZeroIsValid = False
		SuGridColumn2.Alignment = SUControls.SUGridAlignment.LeftJustify
		SuGridColumn2.Header = "Descrição do Material"
		SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.LeftJustify
		SuGridColumn2.Length = 17
		SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.RTL
		SuGridColumn2.ToolTipType = SUControls.SUGridToolTipType.FromInsert
		SuGridColumn2.VListStyle = 0
		SuGridColumn2.Width = 42
		SuGridColumn2.ZeroIsValid = False
		SuGridColumn3.Alignment = SUControls.SUGridAlignment.LeftJustify
		SuGridColumn3.Header = "Un."
		SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.LeftJustify
		SuGridColumn3.Length = 3
		SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.RTL
		SuGridColumn3.VListStyle = 0
		SuGridColumn3.Width = 4
		SuGridColumn3.ZeroIsValid = False
		SuGridColumn4.Alignment = SUControls.SUGridAlignment.Right
		SuGridColumn4.DataType = SUControls.SUGridColumnDataType.Formatted
		SuGridColumn4.Header = "Quant. Pendente"
		SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Right
		SuGridColumn4.Length = 0
		SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.RTL
		SuGridColumn4.ThousandDelimiter = True
		SuGridColumn4.VListStyle = 0
		SuGridColumn4.Width = 20
		SuGridColumn4.ZeroIsValid = False
		SuGridColumn5.Alignment = SUControls.SUGridAlignment.Right
		SuGridColumn5.DataType = SUControls.SUGridColumnDataType.Formatted
		SuGridColumn5.Header = "Saldo Disponível"
		SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Right
		SuGridColumn5.Length = 0
		SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.RTL
		SuGridColumn5.ThousandDelimiter = True
		SuGridColumn5.VListStyle = 0
		SuGridColumn5.Width = 20
		SuGridColumn5.ZeroIsValid = False
		SuGridColumn6.Alignment = SUControls.SUGridAlignment.Right
		SuGridColumn6.DataType = SUControls.SUGridColumnDataType.Formatted
		SuGridColumn6.Editable = True
		SuGridColumn6.Header = "Quant. a Transferir"
		SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Right
		SuGridColumn6.Length = 0
		SuGridColumn6.Mask = "###,##0.00"
		SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.RTL
		SuGridColumn6.ThousandDelimiter = True
		SuGridColumn6.VListStyle = 0
		SuGridColumn6.Width = 20
		SuGridColumn6.ZeroIsValid = False
		SuGridLayout1.Columns.Add(SuGridColumn1)
		SuGridLayout1.Columns.Add(SuGridColumn2)
		SuGridLayout1.Columns.Add(SuGridColumn3)
		SuGridLayout1.Columns.Add(SuGridColumn4)
		SuGridLayout1.Columns.Add(SuGridColumn5)
		SuGridLayout1.Columns.Add(SuGridColumn6)
		Me.trgMaterial.Layouts.Add(SuGridLayout1)
		Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.ByEndKey
		Me.trgMaterial.Location = New System.Drawing.Point(3, 8)
		Me.trgMaterial.Name = "trgMaterial"
		Me.trgMaterial.RemoveEmptyRowOnExit = True
		Me.trgMaterial.Size = New System.Drawing.Size(725, 322)
		Me.trgMaterial.TabIndex = 0
		'
		'ocxTab_TabPage1
		'
		Me.ocxTab_TabPage1.BackColor = System.Drawing.SystemColors.Control
		Me.ocxTab_TabPage1.Controls.Add(Me.txtObservacao)
		Me.ocxTab_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ocxTab_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me.ocxTab_TabPage1.Name = "ocxTab_TabPage1"
		Me.ocxTab_TabPage1.Size = New System.Drawing.Size(729, 340)
		Me.ocxTab_TabPage1.TabIndex = 1
		Me.ocxTab_TabPage1.Text = "Observação"
		'
		'txtObservacao
		'
		Me.txtObservacao.Caption = "Observações:"
		Me.txtObservacao.ConsiderNullAsZero = False
		Me.txtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtObservacao.HelpContextID = 3
		Me.txtObservacao.KeyPreview = True
		Me.txtObservacao.Location = New System.Drawing.Point(3, 18)
		Me.txtObservacao.MaxLength = 2000
		Me.txtObservacao.MultiLine = True
		Me.txtObservacao.Name = "txtObservacao"
		Me.txtObservacao.Size = New System.Drawing.Size(718, 315)
		Me.txtObservacao.TabIndex = 0
		'
		'mskcdAlmoxarifadoDestino
		'
		Me.mskcdAlmoxarifadoDestino.Alignment = SUControls.SUMaskAlignment.Right
		Me.mskcdAlmoxarifadoDestino.Caption = "Almoxarifado de Destino:"
		Me.mskcdAlmoxarifadoDestino.ConsiderNullAsZero = False
		Me.mskcdAlmoxarifadoDestino.DataType = SUControls.SUMaskDataType.Int
		Me.mskcdAlmoxarifadoDestino.DescriptionLength = 40
		Me.mskcdAlmoxarifadoDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskcdAlmoxarifadoDestino.HelpButton = True
		Me.mskcdAlmoxarifadoDestino.KeyPreview = True
		Me.mskcdAlmoxarifadoDestino.Location = New System.Drawing.Point(0, 0)
		Me.mskcdAlmoxarifadoDestino.Mask = "####"
		Me.mskcdAlmoxarifadoDestino.Name = "mskcdAlmoxarifadoDestino"
		Me.mskcdAlmoxarifadoDestino.Scrollbars = SUControls.SUMaskScrollbars.Vertical
		Me.mskcdAlmoxarifadoDestino.Size = New System.Drawing.Size(633, 20)
		Me.mskcdAlmoxarifadoDestino.TabIndex = 0
		'
		'mskdtEmissao
		'
		Me.mskdtEmissao.Caption = "Data da Emissão:"
		Me.mskdtEmissao.ConsiderNullAsZero = False
		Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.DateTime
		Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskdtEmissao.KeyPreview = True
		Me.mskdtEmissao.Location = New System.Drawing.Point(474, 162)
		Me.mskdtEmissao.Mask = "DD/MM/YYYY"
		Me.mskdtEmissao.Name = "mskdtEmissao"
		Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.Vertical
		Me.mskdtEmissao.Size = New System.Drawing.Size(166, 20)
		Me.mskdtEmissao.TabIndex = 9
		'
		'mskdtMovimento
		'
		Me.mskdtMovimento.Caption = "Data do Movimento:"
		Me.mskdtMovimento.ConsiderNullAsZero = False
		Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.DateTime
		Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskdtMovimento.KeyPreview = True
		Me.mskdtMovimento.Location = New System.Drawing.Point(29, 141)
		Me.mskdtMovimento.Mask = "DD/MM/YYYY"
		Me.mskdtMovimento.Name = "mskdtMovimento"
		Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.Vertical
		Me.mskdtMovimento.Size = New System.Drawing.Size(175, 20)
		Me.mskdtMovimento.TabIndex = 3
		'
		'txtnrDocumento
		'
		Me.txtnrDocumento.Caption = "Número do Documento:"
		Me.txtnrDocumento.ConsiderNullAsZero = False
		Me.txtnrDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtnrDocumento.KeyPreview = True
		Me.txtnrDocumento.Location = New System.Drawing.Point(9, 162)
		Me.txtnrDocumento.MaxLength = 15
		Me.txtnrDocumento.Name = "txtnrDocumento"
		Me.txtnrDocumento.Size = New System.Drawing.Size(266, 20)
		Me.txtnrDocumento.TabIndex = 8
		'
		'mskcdAlmoxarifado
		'
		Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
		Me.mskcdAlmoxarifado.Caption = "Almoxarifado de Origem:"
		Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
		Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Int
		Me.mskcdAlmoxarifado.DescriptionLength = 40
		Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskcdAlmoxarifado.HelpButton = True
		Me.mskcdAlmoxarifado.KeyPreview = True
		Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(9, 121)
		Me.mskcdAlmoxarifado.Mask = "####"
		Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
		Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Vertical
		Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(629, 20)
		Me.mskcdAlmoxarifado.TabIndex = 2
		'
		'sbbButtonBar
		'
		Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
		Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
		SuButtonBarButton1.AccessKey = "G"
		SuButtonBarButton1.Default = True
		SuButtonBarButton1.Enabled = False
		SuButtonBarButton1.Text = "Grava"
		SuButtonBarButton2.AccessKey = "E"
		SuButtonBarButton2.Default = True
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
		Me.sbbButtonBar.Size = New System.Drawing.Size(749, 39)
		Me.sbbButtonBar.TabIndex = 0
		'
		'mskSolicitacao
		'
		Me.mskSolicitacao.Caption = "Nº Solicitação Transferência:"
		Me.mskSolicitacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskSolicitacao.HelpButton = True
		Me.mskSolicitacao.KeyPreview = True
		Me.mskSolicitacao.Location = New System.Drawing.Point(418, 141)
		Me.mskSolicitacao.MaxLength = 32767
		Me.mskSolicitacao.Name = "mskSolicitacao"
		Me.mskSolicitacao.Size = New System.Drawing.Size(254, 20)
		Me.mskSolicitacao.TabIndex = 4
		'
		'frmTransferencia
		'
		Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
		Me.CancelButton = Me.sbbButtonBar
		Me.ClientSize = New System.Drawing.Size(749, 579)
		Me.Controls.Add(Me.mskSolicitacao)
		Me.Controls.Add(Me.sbbButtonBar)
		Me.Controls.Add(Me.cmdComTransferencia)
		Me.Controls.Add(Me.cmdSemTransferencia)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.picResto)
		Me.Controls.Add(Me.mskdtEmissao)
		Me.Controls.Add(Me.mskdtMovimento)
		Me.Controls.Add(Me.txtnrDocumento)
		Me.Controls.Add(Me.mskcdAlmoxarifado)
		Me.HelpContextID = 204000000
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(193, 16)
		Me.MaxButton = False
		Me.MDIChild = True
		Me.Name = "frmTransferencia"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Transferência de Almoxarifado"
		Me.Frame1.ResumeLayout(False)
		CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picResto.ResumeLayout(False)
		CType(Me.ocxTab, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ocxTab.ResumeLayout(False)
		Me.ocxTab_TabPage0.ResumeLayout(False)
		CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ocxTab_TabPage1.ResumeLayout(False)
		CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdAlmoxarifadoDestino, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtnrDocumento, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskSolicitacao, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents cmdComTransferencia As SUControls.SUCommandButton
	Public WithEvents cmdSemTransferencia As SUControls.SUCommandButton
	Public WithEvents Frame1 As SUControls.SUFrame
	Public WithEvents optFutura As SUControls.SUOptionButton
	Public WithEvents optImediata As SUControls.SUOptionButton
	Public WithEvents picResto As SUControls.SUPictureBox
	Public WithEvents ocxTab As SUControls.SUTab
	Public WithEvents ocxTab_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents trgMaterial As SUControls.SUGrid
	Public trgMaterial_L01 As SUControls.SUGridLayout
	Public trgMaterial_L01C01 As SUControls.SUGridColumn
	Public trgMaterial_L01C02 As SUControls.SUGridColumn
	Public trgMaterial_L01C03 As SUControls.SUGridColumn
	Public trgMaterial_L01C04 As SUControls.SUGridColumn
	Public trgMaterial_L01C05 As SUControls.SUGridColumn
	Public trgMaterial_L01C06 As SUControls.SUGridColumn
	Public WithEvents ocxTab_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents txtObservacao As SUControls.SUMask
	Public WithEvents mskcdAlmoxarifadoDestino As SUControls.SUMask
	Public WithEvents mskdtEmissao As SUControls.SUMask
	Public WithEvents mskdtMovimento As SUControls.SUMask
	Public WithEvents txtnrDocumento As SUControls.SUMask
	Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
	Public WithEvents sbbButtonBar As SUControls.SUButtonBar
	Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
	Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
	Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
	Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
	Friend WithEvents mskSolicitacao As SUControls.SUMask

End Class
