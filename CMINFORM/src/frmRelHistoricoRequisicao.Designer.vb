Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelHistoricoRequisicao
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True    'Default=False para desabilitar as regras do evento change
        InitializeComponent()
        ObjectIsInitializing = False  'Default=True para habilitar as regras do evento change
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Button1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim Button2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelHistoricoRequisicao))
        Me.Frame3D5 = New SUControls.SUFrame
        Me.chkTipoProduto1 = New SUControls.SUCheckBox
        Me.chkTipoProduto0 = New SUControls.SUCheckBox
        Me.chkTipoProduto2 = New SUControls.SUCheckBox
        Me.Frame3D6 = New SUControls.SUFrame
        Me.mskcdLocalReduzido = New SUControls.SUMask
        Me.txtnrRequisicao = New SUControls.SUMask
        Me.Frame3D4 = New SUControls.SUFrame
        Me.mskdtFinal = New SUControls.SUMask
        Me.mskdtInicial = New SUControls.SUMask
        Me.Frame3D2 = New SUControls.SUFrame
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.mskUnidadeGestora = New SUControls.SUMask
        Me.lbldsAlmoxarifado = New SUControls.SULabel
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.Frame3D5.SuspendLayout()
        Me.Frame3D6.SuspendLayout()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D4.SuspendLayout()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D2.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, 97)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(140, 77)
        Me.Frame3D5.TabIndex = 1
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 3
        Me.chkTipoProduto1.Location = New System.Drawing.Point(4, 37)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(120, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 2
        Me.chkTipoProduto0.Location = New System.Drawing.Point(4, 20)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(140, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "Mat&eriais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 4
        Me.chkTipoProduto2.Location = New System.Drawing.Point(4, 55)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(117, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "&Obras e Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.mskcdLocalReduzido)
        Me.Frame3D6.Controls.Add(Me.txtnrRequisicao)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(270, 97)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(217, 77)
        Me.Frame3D6.TabIndex = 3
        Me.Frame3D6.TabStop = False
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Caption = "Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 7
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(3, 16)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.NONE
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(156, 20)
        Me.mskcdLocalReduzido.TabIndex = 0
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.HelpContextID = 8
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(11, 40)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(196, 20)
        Me.txtnrRequisicao.TabIndex = 1
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.mskdtFinal)
        Me.Frame3D4.Controls.Add(Me.mskdtInicial)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(147, 97)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(121, 78)
        Me.Frame3D4.TabIndex = 2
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
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.NONE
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
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.NONE
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 0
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
        Me.Frame3D2.Size = New System.Drawing.Size(485, 55)
        Me.Frame3D2.TabIndex = 0
        Me.Frame3D2.TabStop = False
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(21, 32)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.NONE
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(131, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Int
        Me.mskUnidadeGestora.DescriptionLength = 34
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(2, 10)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(532, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(158, 36)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(322, 13)
        Me.lbldsAlmoxarifado.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        Button1.AccessKey = "I"
        Button1.Default = True
        Button1.Text = "Imprime"
        Button2.AccessKey = "L"
        Button2.CausesValidation = False
        Button2.Default = True
        Button2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(Button1)
        Me.sbbButtonBar.Buttons.Add(Button2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(494, 39)
        Me.sbbButtonBar.TabIndex = 4
        '
        'frmRelHistoricoRequisicao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(494, 181)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.Frame3D2)
        Me.HelpContextID = 404011000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(160, 280)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelHistoricoRequisicao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Histórico de Requisição"
        Me.Frame3D5.ResumeLayout(False)
        Me.Frame3D6.ResumeLayout(False)
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
	Public WithEvents Frame3D5 As SUControls.SUFrame
	Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
	Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
	Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
	Public WithEvents Frame3D6 As SUControls.SUFrame
	Public WithEvents mskcdLocalReduzido As SUControls.SUMask
	Public WithEvents txtnrRequisicao As SUControls.SUMask
	Public WithEvents Frame3D4 As SUControls.SUFrame
	Public WithEvents mskdtFinal As SUControls.SUMask
	Public WithEvents mskdtInicial As SUControls.SUMask
	Public WithEvents Frame3D2 As SUControls.SUFrame
	Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
	Public WithEvents mskUnidadeGestora As SUControls.SUMask
	Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
	Public WithEvents sbbButtonBar As SUControls.SUButtonBar
	Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
	Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
End Class
