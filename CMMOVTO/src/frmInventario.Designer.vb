<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInventario
    Inherits SUControls.SUForm

    Implements SULibrary.ISUFormControlado(Of clrInventario)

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInventario))
        Dim trgInventarioMaterial_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgInventarioMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgInventarioMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgInventarioMaterial_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgInventarioMaterial_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgInventarioMaterial_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgInventarioMaterial_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgInventarioMaterial_L01C06V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgInventarioMaterial_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B03 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B04 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.SSTab = New SUControls.SUTab()
        Me.SSTab_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picAbertura = New SUControls.SUPictureBox()
        Me.mskComissao = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.txtnmResponsavel = New SUControls.SUMask()
        Me.txtdsObservacao = New SUControls.SUMask()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        Me.SSTab_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picMovimentacao = New SUControls.SUPictureBox()
        Me.cboOperacao = New SUControls.SUComboBox()
        Me.picAcerto = New SUControls.SUPictureBox()
        Me.txtvlCustoMedio = New SUControls.SUMask()
        Me.txtqtdeMaterialOperacao = New SUControls.SUMask()
        Me.picTransferencia = New SUControls.SUPictureBox()
        Me.mskcdLocalFisicoNovo = New SUControls.SUMask()
        Me.picTransferenciaAlmox = New SUControls.SUPictureBox()
        Me.mskcdAlmoxNovo = New SUControls.SUMask()
        Me.lbldsAlmoxNovo = New SUControls.SULabel()
        Me.cmdExcluiAcerto = New SUControls.SUCommandButton()
        Me.mskcdAlmox = New SUControls.SUMask()
        Me.txtqtdeMaterialAtual = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskcdLocalFisicoAtual = New SUControls.SUMask()
        Me.cmdLimpa = New SUControls.SUCommandButton()
        Me.trgInventarioMaterial = New SUControls.SUGrid()
        Me.lblOperacao = New SUControls.SULabel()
        Me.SSTab_TabPage2 = New System.Windows.Forms.TabPage()
        Me.picEncerramento = New SUControls.SUPictureBox()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.fraAcerto = New SUControls.SUFrame()
        Me.txtobsAcerto = New SUControls.SUMask()
        Me.mskcdMotivo = New SUControls.SUMask()
        Me.fraImpressao = New SUControls.SUFrame()
        Me.SuFrame1 = New SUControls.SUFrame()
        Me.chkComissaoInventario = New SUControls.SUCheckBox()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.chkUtilizaTermoAbertura = New SUControls.SUCheckBox()
        Me.cmdConfiguraTermo = New SUControls.SUCommandButton()
        Me.fraLivroInventario = New SUControls.SUFrame()
        Me.msknrLivro = New SUControls.SUMask()
        Me.msknrPaginaInicial = New SUControls.SUMask()
        Me.cmdImprimeCancela = New SUControls.SUCommandButton()
        Me.cmdImprimeOK = New SUControls.SUCommandButton()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.chkListar6 = New SUControls.SUCheckBox()
        Me.chkListar5 = New SUControls.SUCheckBox()
        Me.chkListar3 = New SUControls.SUCheckBox()
        Me.chkListar4 = New SUControls.SUCheckBox()
        Me.chkListar1 = New SUControls.SUCheckBox()
        Me.chkListar2 = New SUControls.SUCheckBox()
        Me.chkListar0 = New SUControls.SUCheckBox()
        Me.mskcdInventario = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.SSTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab.SuspendLayout()
        Me.SSTab_TabPage0.SuspendLayout()
        CType(Me.picAbertura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picAbertura.SuspendLayout()
        CType(Me.mskComissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnmResponsavel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtdsObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab_TabPage1.SuspendLayout()
        CType(Me.picMovimentacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMovimentacao.SuspendLayout()
        CType(Me.picAcerto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picAcerto.SuspendLayout()
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeMaterialOperacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTransferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTransferencia.SuspendLayout()
        CType(Me.mskcdLocalFisicoNovo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTransferenciaAlmox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTransferenciaAlmox.SuspendLayout()
        CType(Me.mskcdAlmoxNovo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeMaterialAtual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLocalFisicoAtual, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgInventarioMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab_TabPage2.SuspendLayout()
        CType(Me.picEncerramento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picEncerramento.SuspendLayout()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraAcerto.SuspendLayout()
        CType(Me.txtobsAcerto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraImpressao.SuspendLayout()
        Me.SuFrame1.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        Me.fraLivroInventario.SuspendLayout()
        CType(Me.msknrLivro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrPaginaInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskcdInventario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SSTab
        '
        Me.SSTab.Controls.Add(Me.SSTab_TabPage0)
        Me.SSTab.Controls.Add(Me.SSTab_TabPage1)
        Me.SSTab.Controls.Add(Me.SSTab_TabPage2)
        Me.SSTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab.ItemSize = New System.Drawing.Size(62, 0)
        Me.SSTab.Location = New System.Drawing.Point(0, 65)
        Me.SSTab.Multiline = True
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = 0
        Me.SSTab.ShowToolTips = True
        Me.SSTab.Size = New System.Drawing.Size(772, 394)
        Me.SSTab.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.SSTab.Tab = 0
        Me.SSTab.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.SSTab.TabIndex = 1
        Me.SSTab.TabMaxWidth = 0!
        '
        'SSTab_TabPage0
        '
        Me.SSTab_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_TabPage0.Controls.Add(Me.picAbertura)
        Me.SSTab_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.SSTab_TabPage0.Name = "SSTab_TabPage0"
        Me.SSTab_TabPage0.Size = New System.Drawing.Size(764, 368)
        Me.SSTab_TabPage0.TabIndex = 0
        Me.SSTab_TabPage0.Text = "Abertura"
        '
        'picAbertura
        '
        Me.picAbertura.BackColor = System.Drawing.SystemColors.Control
        Me.picAbertura.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picAbertura.Controls.Add(Me.mskComissao)
        Me.picAbertura.Controls.Add(Me.mskcdAlmoxarifado)
        Me.picAbertura.Controls.Add(Me.txtnmResponsavel)
        Me.picAbertura.Controls.Add(Me.txtdsObservacao)
        Me.picAbertura.Controls.Add(Me.mskdtInicio)
        Me.picAbertura.Controls.Add(Me.lbldsAlmoxarifado)
        Me.picAbertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picAbertura.ForeColor = System.Drawing.SystemColors.Control
        Me.picAbertura.Location = New System.Drawing.Point(3, 3)
        Me.picAbertura.Name = "picAbertura"
        Me.picAbertura.Size = New System.Drawing.Size(749, 319)
        Me.picAbertura.TabIndex = 24
        '
        'mskComissao
        '
        Me.mskComissao.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskComissao.Caption = "Comissão:"
        Me.mskComissao.ConsiderNullAsZero = False
        Me.mskComissao.DescriptionLength = 40
        Me.mskComissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskComissao.HelpButton = True
        Me.mskComissao.KeyPreview = True
        Me.mskComissao.Location = New System.Drawing.Point(33, 123)
        Me.mskComissao.MaxLength = 15
        Me.mskComissao.Name = "mskComissao"
        Me.mskComissao.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskComissao.Size = New System.Drawing.Size(643, 20)
        Me.mskComissao.TabIndex = 4
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 2
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(17, 22)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(129, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'txtnmResponsavel
        '
        Me.txtnmResponsavel.Caption = "Responsável:"
        Me.txtnmResponsavel.ConsiderNullAsZero = False
        Me.txtnmResponsavel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnmResponsavel.HelpContextID = 4
        Me.txtnmResponsavel.KeyPreview = True
        Me.txtnmResponsavel.Location = New System.Drawing.Point(13, 89)
        Me.txtnmResponsavel.MaxLength = 40
        Me.txtnmResponsavel.Name = "txtnmResponsavel"
        Me.txtnmResponsavel.Size = New System.Drawing.Size(582, 20)
        Me.txtnmResponsavel.TabIndex = 3
        '
        'txtdsObservacao
        '
        Me.txtdsObservacao.Caption = "Observação:"
        Me.txtdsObservacao.ConsiderNullAsZero = False
        Me.txtdsObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdsObservacao.HelpContextID = 5
        Me.txtdsObservacao.KeyPreview = True
        Me.txtdsObservacao.Location = New System.Drawing.Point(17, 154)
        Me.txtdsObservacao.MaxLength = 300
        Me.txtdsObservacao.MultiLine = True
        Me.txtdsObservacao.Name = "txtdsObservacao"
        Me.txtdsObservacao.Size = New System.Drawing.Size(729, 125)
        Me.txtdsObservacao.TabIndex = 5
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "Data de Início:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 3
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(9, 55)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskdtInicio.Size = New System.Drawing.Size(156, 20)
        Me.mskdtInicio.TabIndex = 2
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(154, 24)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(431, 13)
        Me.lbldsAlmoxarifado.TabIndex = 25
        '
        'SSTab_TabPage1
        '
        Me.SSTab_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_TabPage1.Controls.Add(Me.picMovimentacao)
        Me.SSTab_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.SSTab_TabPage1.Name = "SSTab_TabPage1"
        Me.SSTab_TabPage1.Size = New System.Drawing.Size(764, 368)
        Me.SSTab_TabPage1.TabIndex = 1
        Me.SSTab_TabPage1.Text = "Movimentação"
        '
        'picMovimentacao
        '
        Me.picMovimentacao.BackColor = System.Drawing.SystemColors.Control
        Me.picMovimentacao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picMovimentacao.Controls.Add(Me.cboOperacao)
        Me.picMovimentacao.Controls.Add(Me.picAcerto)
        Me.picMovimentacao.Controls.Add(Me.picTransferencia)
        Me.picMovimentacao.Controls.Add(Me.picTransferenciaAlmox)
        Me.picMovimentacao.Controls.Add(Me.cmdExcluiAcerto)
        Me.picMovimentacao.Controls.Add(Me.mskcdAlmox)
        Me.picMovimentacao.Controls.Add(Me.txtqtdeMaterialAtual)
        Me.picMovimentacao.Controls.Add(Me.mskcdMaterial)
        Me.picMovimentacao.Controls.Add(Me.mskcdLocalFisicoAtual)
        Me.picMovimentacao.Controls.Add(Me.cmdLimpa)
        Me.picMovimentacao.Controls.Add(Me.trgInventarioMaterial)
        Me.picMovimentacao.Controls.Add(Me.lblOperacao)
        Me.picMovimentacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMovimentacao.ForeColor = System.Drawing.SystemColors.Control
        Me.picMovimentacao.Location = New System.Drawing.Point(6, 4)
        Me.picMovimentacao.Name = "picMovimentacao"
        Me.picMovimentacao.Size = New System.Drawing.Size(761, 368)
        Me.picMovimentacao.TabIndex = 0
        '
        'cboOperacao
        '
        Me.cboOperacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOperacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboOperacao.HelpContextID = 8
        Me.cboOperacao.Location = New System.Drawing.Point(150, 95)
        Me.cboOperacao.Name = "cboOperacao"
        Me.cboOperacao.Size = New System.Drawing.Size(161, 21)
        Me.cboOperacao.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboOperacao.TabIndex = 8
        '
        'picAcerto
        '
        Me.picAcerto.BackColor = System.Drawing.SystemColors.Control
        Me.picAcerto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picAcerto.Controls.Add(Me.txtvlCustoMedio)
        Me.picAcerto.Controls.Add(Me.txtqtdeMaterialOperacao)
        Me.picAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picAcerto.ForeColor = System.Drawing.SystemColors.Control
        Me.picAcerto.Location = New System.Drawing.Point(0, 141)
        Me.picAcerto.Name = "picAcerto"
        Me.picAcerto.Size = New System.Drawing.Size(515, 21)
        Me.picAcerto.TabIndex = 10
        Me.picAcerto.Visible = False
        '
        'txtvlCustoMedio
        '
        Me.txtvlCustoMedio.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtvlCustoMedio.Caption = "Custo Unitário:"
        Me.txtvlCustoMedio.ConsiderNullAsZero = False
        Me.txtvlCustoMedio.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtvlCustoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlCustoMedio.HelpContextID = 9
        Me.txtvlCustoMedio.KeyPreview = True
        Me.txtvlCustoMedio.Location = New System.Drawing.Point(65, 0)
        Me.txtvlCustoMedio.Mask = "#####0,0000"
        Me.txtvlCustoMedio.Name = "txtvlCustoMedio"
        Me.txtvlCustoMedio.Size = New System.Drawing.Size(171, 20)
        Me.txtvlCustoMedio.TabIndex = 0
        Me.txtvlCustoMedio.Tag = ""
        '
        'txtqtdeMaterialOperacao
        '
        Me.txtqtdeMaterialOperacao.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdeMaterialOperacao.Caption = "Quantidade à Acrescentar:"
        Me.txtqtdeMaterialOperacao.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtqtdeMaterialOperacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterialOperacao.HelpContextID = 10
        Me.txtqtdeMaterialOperacao.KeyPreview = True
        Me.txtqtdeMaterialOperacao.Location = New System.Drawing.Point(280, 0)
        Me.txtqtdeMaterialOperacao.Mask = "#######0,00"
        Me.txtqtdeMaterialOperacao.Name = "txtqtdeMaterialOperacao"
        Me.txtqtdeMaterialOperacao.Size = New System.Drawing.Size(233, 20)
        Me.txtqtdeMaterialOperacao.TabIndex = 1
        Me.txtqtdeMaterialOperacao.Tag = ""
        '
        'picTransferencia
        '
        Me.picTransferencia.BackColor = System.Drawing.SystemColors.Control
        Me.picTransferencia.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picTransferencia.Controls.Add(Me.mskcdLocalFisicoNovo)
        Me.picTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTransferencia.ForeColor = System.Drawing.SystemColors.Control
        Me.picTransferencia.Location = New System.Drawing.Point(6, 118)
        Me.picTransferencia.Name = "picTransferencia"
        Me.picTransferencia.Size = New System.Drawing.Size(573, 21)
        Me.picTransferencia.TabIndex = 9
        Me.picTransferencia.Visible = False
        '
        'mskcdLocalFisicoNovo
        '
        Me.mskcdLocalFisicoNovo.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdLocalFisicoNovo.Caption = "Local Físico Novo:"
        Me.mskcdLocalFisicoNovo.ConsiderNullAsZero = False
        Me.mskcdLocalFisicoNovo.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdLocalFisicoNovo.DescriptionLength = 30
        Me.mskcdLocalFisicoNovo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalFisicoNovo.HelpButton = True
        Me.mskcdLocalFisicoNovo.HelpContextID = 19
        Me.mskcdLocalFisicoNovo.KeyPreview = True
        Me.mskcdLocalFisicoNovo.Location = New System.Drawing.Point(46, 0)
        Me.mskcdLocalFisicoNovo.Mask = "#####"
        Me.mskcdLocalFisicoNovo.Name = "mskcdLocalFisicoNovo"
        Me.mskcdLocalFisicoNovo.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdLocalFisicoNovo.Size = New System.Drawing.Size(501, 20)
        Me.mskcdLocalFisicoNovo.TabIndex = 0
        '
        'picTransferenciaAlmox
        '
        Me.picTransferenciaAlmox.BackColor = System.Drawing.SystemColors.Control
        Me.picTransferenciaAlmox.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picTransferenciaAlmox.Controls.Add(Me.mskcdAlmoxNovo)
        Me.picTransferenciaAlmox.Controls.Add(Me.lbldsAlmoxNovo)
        Me.picTransferenciaAlmox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTransferenciaAlmox.ForeColor = System.Drawing.SystemColors.Control
        Me.picTransferenciaAlmox.Location = New System.Drawing.Point(6, 165)
        Me.picTransferenciaAlmox.Name = "picTransferenciaAlmox"
        Me.picTransferenciaAlmox.Size = New System.Drawing.Size(573, 21)
        Me.picTransferenciaAlmox.TabIndex = 11
        Me.picTransferenciaAlmox.Visible = False
        '
        'mskcdAlmoxNovo
        '
        Me.mskcdAlmoxNovo.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxNovo.Caption = "Almoxarifado Novo:"
        Me.mskcdAlmoxNovo.ConsiderNullAsZero = False
        Me.mskcdAlmoxNovo.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxNovo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxNovo.HelpButton = True
        Me.mskcdAlmoxNovo.HelpContextID = 2
        Me.mskcdAlmoxNovo.KeyPreview = True
        Me.mskcdAlmoxNovo.Location = New System.Drawing.Point(44, 0)
        Me.mskcdAlmoxNovo.Mask = "####"
        Me.mskcdAlmoxNovo.Name = "mskcdAlmoxNovo"
        Me.mskcdAlmoxNovo.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdAlmoxNovo.Size = New System.Drawing.Size(168, 20)
        Me.mskcdAlmoxNovo.TabIndex = 0
        '
        'lbldsAlmoxNovo
        '
        Me.lbldsAlmoxNovo.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lbldsAlmoxNovo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxNovo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxNovo.Location = New System.Drawing.Point(222, 0)
        Me.lbldsAlmoxNovo.Name = "lbldsAlmoxNovo"
        Me.lbldsAlmoxNovo.Size = New System.Drawing.Size(334, 13)
        Me.lbldsAlmoxNovo.TabIndex = 1
        '
        'cmdExcluiAcerto
        '
        Me.cmdExcluiAcerto.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExcluiAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExcluiAcerto.ForeColor = System.Drawing.SystemColors.Control
        Me.cmdExcluiAcerto.Image = CType(resources.GetObject("cmdExcluiAcerto.Image"), System.Drawing.Image)
        Me.cmdExcluiAcerto.Location = New System.Drawing.Point(692, 88)
        Me.cmdExcluiAcerto.Name = "cmdExcluiAcerto"
        Me.cmdExcluiAcerto.Picture = CType(resources.GetObject("cmdExcluiAcerto.Picture"), System.Drawing.Image)
        Me.cmdExcluiAcerto.Size = New System.Drawing.Size(27, 27)
        Me.cmdExcluiAcerto.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdExcluiAcerto.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.cmdExcluiAcerto, "Exclui o movimento de acerto para o material selecionado.")
        Me.cmdExcluiAcerto.UseVisualStyleBackColor = False
        Me.cmdExcluiAcerto.Visible = False
        '
        'mskcdAlmox
        '
        Me.mskcdAlmox.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmox.Caption = "Almoxarifado:"
        Me.mskcdAlmox.ConsiderNullAsZero = False
        Me.mskcdAlmox.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmox.DescriptionLength = 45
        Me.mskcdAlmox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmox.HelpButton = True
        Me.mskcdAlmox.HelpContextID = 2
        Me.mskcdAlmox.KeyPreview = True
        Me.mskcdAlmox.Location = New System.Drawing.Point(78, 5)
        Me.mskcdAlmox.Mask = "####"
        Me.mskcdAlmox.Name = "mskcdAlmox"
        Me.mskcdAlmox.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdAlmox.Size = New System.Drawing.Size(630, 20)
        Me.mskcdAlmox.TabIndex = 0
        '
        'txtqtdeMaterialAtual
        '
        Me.txtqtdeMaterialAtual.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdeMaterialAtual.Caption = "Quantidade Atual:"
        Me.txtqtdeMaterialAtual.ConsiderNullAsZero = False
        Me.txtqtdeMaterialAtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterialAtual.HelpContextID = 9
        Me.txtqtdeMaterialAtual.KeyPreview = True
        Me.txtqtdeMaterialAtual.Location = New System.Drawing.Point(54, 72)
        Me.txtqtdeMaterialAtual.MaxLength = 32767
        Me.txtqtdeMaterialAtual.Name = "txtqtdeMaterialAtual"
        Me.txtqtdeMaterialAtual.Size = New System.Drawing.Size(203, 20)
        Me.txtqtdeMaterialAtual.TabIndex = 6
        Me.txtqtdeMaterialAtual.Tag = ""
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.DescriptionLength = 45
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 6
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(102, 27)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdMaterial.Size = New System.Drawing.Size(621, 20)
        Me.mskcdMaterial.TabIndex = 2
        '
        'mskcdLocalFisicoAtual
        '
        Me.mskcdLocalFisicoAtual.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdLocalFisicoAtual.Caption = "Local Físico:"
        Me.mskcdLocalFisicoAtual.ConsiderNullAsZero = False
        Me.mskcdLocalFisicoAtual.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdLocalFisicoAtual.DescriptionLength = 45
        Me.mskcdLocalFisicoAtual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalFisicoAtual.HelpButton = True
        Me.mskcdLocalFisicoAtual.HelpContextID = 7
        Me.mskcdLocalFisicoAtual.KeyPreview = True
        Me.mskcdLocalFisicoAtual.Location = New System.Drawing.Point(78, 50)
        Me.mskcdLocalFisicoAtual.Mask = "#####"
        Me.mskcdLocalFisicoAtual.Name = "mskcdLocalFisicoAtual"
        Me.mskcdLocalFisicoAtual.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdLocalFisicoAtual.Size = New System.Drawing.Size(640, 20)
        Me.mskcdLocalFisicoAtual.TabIndex = 4
        '
        'cmdLimpa
        '
        Me.cmdLimpa.BackColor = System.Drawing.SystemColors.Control
        Me.cmdLimpa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLimpa.ForeColor = System.Drawing.SystemColors.ActiveBorder
        Me.cmdLimpa.Image = CType(resources.GetObject("cmdLimpa.Image"), System.Drawing.Image)
        Me.cmdLimpa.Location = New System.Drawing.Point(724, 88)
        Me.cmdLimpa.Name = "cmdLimpa"
        Me.cmdLimpa.Picture = CType(resources.GetObject("cmdLimpa.Picture"), System.Drawing.Image)
        Me.cmdLimpa.Size = New System.Drawing.Size(27, 27)
        Me.cmdLimpa.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdLimpa.TabIndex = 13
        Me.cmdLimpa.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmdLimpa, "Limpa os campos da guia movimentação.")
        Me.cmdLimpa.UseVisualStyleBackColor = False
        '
        'trgInventarioMaterial
        '
        Me.trgInventarioMaterial.AutoRedraw = True
        Me.trgInventarioMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgInventarioMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgInventarioMaterial.KeyPreview = True
        trgInventarioMaterial_L01C01.Alignment = SUControls.SUGridAlignment.Left
        trgInventarioMaterial_L01C01.Header = "Almoxarifado"
        trgInventarioMaterial_L01C01.HeaderAlign = SUControls.SUGridAlignment.Left
        trgInventarioMaterial_L01C01.Length = 20
        trgInventarioMaterial_L01C01.Scrollbar = SUControls.SUGridScrollBar.None
        trgInventarioMaterial_L01C01.Visible = False
        trgInventarioMaterial_L01C01.VListStyle = 0
        trgInventarioMaterial_L01C01.Width = 40
        trgInventarioMaterial_L01C01.ZeroIsValid = False
        trgInventarioMaterial_L01C02.Alignment = SUControls.SUGridAlignment.Right
        trgInventarioMaterial_L01C02.Header = "Código"
        trgInventarioMaterial_L01C02.HeaderAlign = SUControls.SUGridAlignment.Right
        trgInventarioMaterial_L01C02.Length = 10
        trgInventarioMaterial_L01C02.Scrollbar = SUControls.SUGridScrollBar.None
        trgInventarioMaterial_L01C02.VListStyle = 0
        trgInventarioMaterial_L01C02.Width = 8
        trgInventarioMaterial_L01C02.ZeroIsValid = False
        trgInventarioMaterial_L01C03.Alignment = SUControls.SUGridAlignment.Left
        trgInventarioMaterial_L01C03.Header = "Descrição"
        trgInventarioMaterial_L01C03.HeaderAlign = SUControls.SUGridAlignment.Left
        trgInventarioMaterial_L01C03.Length = 35
        trgInventarioMaterial_L01C03.Scrollbar = SUControls.SUGridScrollBar.None
        trgInventarioMaterial_L01C03.VListStyle = 0
        trgInventarioMaterial_L01C03.Width = 35
        trgInventarioMaterial_L01C03.ZeroIsValid = False
        trgInventarioMaterial_L01C04.Alignment = SUControls.SUGridAlignment.Left
        trgInventarioMaterial_L01C04.Header = "Local Físico"
        trgInventarioMaterial_L01C04.HeaderAlign = SUControls.SUGridAlignment.Left
        trgInventarioMaterial_L01C04.Length = 25
        trgInventarioMaterial_L01C04.Scrollbar = SUControls.SUGridScrollBar.None
        trgInventarioMaterial_L01C04.VListStyle = 0
        trgInventarioMaterial_L01C04.ZeroIsValid = False
        trgInventarioMaterial_L01C05.Alignment = SUControls.SUGridAlignment.Right
        trgInventarioMaterial_L01C05.DataType = SUControls.SUGridColumnDataType.Numeric
        trgInventarioMaterial_L01C05.Header = "Quant. Atual"
        trgInventarioMaterial_L01C05.HeaderAlign = SUControls.SUGridAlignment.Right
        trgInventarioMaterial_L01C05.Length = 15
        trgInventarioMaterial_L01C05.Scrollbar = SUControls.SUGridScrollBar.None
        trgInventarioMaterial_L01C05.VListStyle = 0
        trgInventarioMaterial_L01C05.ZeroIsValid = False
        trgInventarioMaterial_L01C06.Alignment = SUControls.SUGridAlignment.Left
        trgInventarioMaterial_L01C06.Header = "Operação"
        trgInventarioMaterial_L01C06.HeaderAlign = SUControls.SUGridAlignment.Left
        trgInventarioMaterial_L01C06.Length = 37
        trgInventarioMaterial_L01C06.Scrollbar = SUControls.SUGridScrollBar.None
        trgInventarioMaterial_L01C06V01.Data = "A"
        trgInventarioMaterial_L01C06V01.Text = "A"
        trgInventarioMaterial_L01C06.VList.Add(trgInventarioMaterial_L01C06V01)
        trgInventarioMaterial_L01C06.VListDefault = 1
        trgInventarioMaterial_L01C06.VListStyle = 0
        trgInventarioMaterial_L01C06.Width = 25
        trgInventarioMaterial_L01C06.ZeroIsValid = False
        trgInventarioMaterial_L01C07.Alignment = SUControls.SUGridAlignment.Right
        trgInventarioMaterial_L01C07.DataType = SUControls.SUGridColumnDataType.Numeric
        trgInventarioMaterial_L01C07.Header = "Quant. da Operação"
        trgInventarioMaterial_L01C07.HeaderAlign = SUControls.SUGridAlignment.Right
        trgInventarioMaterial_L01C07.Length = 15
        trgInventarioMaterial_L01C07.Scrollbar = SUControls.SUGridScrollBar.None
        trgInventarioMaterial_L01C07.VListStyle = 0
        trgInventarioMaterial_L01C07.Width = 18
        trgInventarioMaterial_L01C07.ZeroIsValid = False
        trgInventarioMaterial_L01.Columns.Add(trgInventarioMaterial_L01C01)
        trgInventarioMaterial_L01.Columns.Add(trgInventarioMaterial_L01C02)
        trgInventarioMaterial_L01.Columns.Add(trgInventarioMaterial_L01C03)
        trgInventarioMaterial_L01.Columns.Add(trgInventarioMaterial_L01C04)
        trgInventarioMaterial_L01.Columns.Add(trgInventarioMaterial_L01C05)
        trgInventarioMaterial_L01.Columns.Add(trgInventarioMaterial_L01C06)
        trgInventarioMaterial_L01.Columns.Add(trgInventarioMaterial_L01C07)
        Me.trgInventarioMaterial.Layouts.Add(trgInventarioMaterial_L01)
        Me.trgInventarioMaterial.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgInventarioMaterial.Location = New System.Drawing.Point(0, 123)
        Me.trgInventarioMaterial.Name = "trgInventarioMaterial"
        Me.trgInventarioMaterial.RemoveEmptyRowOnExit = True
        Me.trgInventarioMaterial.Size = New System.Drawing.Size(758, 232)
        Me.trgInventarioMaterial.TabIndex = 14
        Me.trgInventarioMaterial.TabStop = False
        '
        'lblOperacao
        '
        Me.lblOperacao.BackColor = System.Drawing.Color.White
        Me.lblOperacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOperacao.Location = New System.Drawing.Point(6, 99)
        Me.lblOperacao.Name = "lblOperacao"
        Me.lblOperacao.Size = New System.Drawing.Size(139, 13)
        Me.lblOperacao.TabIndex = 7
        Me.lblOperacao.Text = "Operação:"
        Me.lblOperacao.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SSTab_TabPage2
        '
        Me.SSTab_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_TabPage2.Controls.Add(Me.picEncerramento)
        Me.SSTab_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTab_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.SSTab_TabPage2.Name = "SSTab_TabPage2"
        Me.SSTab_TabPage2.Size = New System.Drawing.Size(764, 368)
        Me.SSTab_TabPage2.TabIndex = 2
        Me.SSTab_TabPage2.Text = "Encerramento"
        '
        'picEncerramento
        '
        Me.picEncerramento.BackColor = System.Drawing.SystemColors.Control
        Me.picEncerramento.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picEncerramento.Controls.Add(Me.mskdtFinal)
        Me.picEncerramento.Controls.Add(Me.fraAcerto)
        Me.picEncerramento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEncerramento.ForeColor = System.Drawing.SystemColors.Control
        Me.picEncerramento.Location = New System.Drawing.Point(3, 5)
        Me.picEncerramento.Name = "picEncerramento"
        Me.picEncerramento.Size = New System.Drawing.Size(758, 363)
        Me.picEncerramento.TabIndex = 46
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Data de Encerramento:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 11
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(24, 29)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskdtFinal.Size = New System.Drawing.Size(208, 20)
        Me.mskdtFinal.TabIndex = 47
        '
        'fraAcerto
        '
        Me.fraAcerto.BackColor = System.Drawing.SystemColors.Control
        Me.fraAcerto.Controls.Add(Me.txtobsAcerto)
        Me.fraAcerto.Controls.Add(Me.mskcdMotivo)
        Me.fraAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAcerto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAcerto.Location = New System.Drawing.Point(12, 82)
        Me.fraAcerto.Name = "fraAcerto"
        Me.fraAcerto.Size = New System.Drawing.Size(730, 188)
        Me.fraAcerto.TabIndex = 50
        Me.fraAcerto.TabStop = False
        Me.fraAcerto.Text = "Dados para Acerto"
        '
        'txtobsAcerto
        '
        Me.txtobsAcerto.Caption = "Observação:"
        Me.txtobsAcerto.ConsiderNullAsZero = False
        Me.txtobsAcerto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtobsAcerto.HelpContextID = 13
        Me.txtobsAcerto.KeyPreview = True
        Me.txtobsAcerto.Location = New System.Drawing.Point(16, 48)
        Me.txtobsAcerto.MaxLength = 300
        Me.txtobsAcerto.MultiLine = True
        Me.txtobsAcerto.Name = "txtobsAcerto"
        Me.txtobsAcerto.Size = New System.Drawing.Size(698, 125)
        Me.txtobsAcerto.TabIndex = 49
        '
        'mskcdMotivo
        '
        Me.mskcdMotivo.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMotivo.Caption = "Motivo:"
        Me.mskcdMotivo.ConsiderNullAsZero = False
        Me.mskcdMotivo.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMotivo.DescriptionLength = 45
        Me.mskcdMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMotivo.HelpButton = True
        Me.mskcdMotivo.HelpContextID = 12
        Me.mskcdMotivo.KeyPreview = True
        Me.mskcdMotivo.Location = New System.Drawing.Point(45, 24)
        Me.mskcdMotivo.Mask = "####"
        Me.mskcdMotivo.Name = "mskcdMotivo"
        Me.mskcdMotivo.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdMotivo.Size = New System.Drawing.Size(602, 20)
        Me.mskcdMotivo.TabIndex = 48
        '
        'fraImpressao
        '
        Me.fraImpressao.BackColor = System.Drawing.SystemColors.Control
        Me.fraImpressao.Controls.Add(Me.SuFrame1)
        Me.fraImpressao.Controls.Add(Me.Frame3D1)
        Me.fraImpressao.Controls.Add(Me.fraLivroInventario)
        Me.fraImpressao.Controls.Add(Me.cmdImprimeCancela)
        Me.fraImpressao.Controls.Add(Me.cmdImprimeOK)
        Me.fraImpressao.Controls.Add(Me.Frame3D3)
        Me.fraImpressao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraImpressao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraImpressao.Location = New System.Drawing.Point(204, 465)
        Me.fraImpressao.Name = "fraImpressao"
        Me.fraImpressao.Size = New System.Drawing.Size(470, 272)
        Me.fraImpressao.TabIndex = 3
        Me.fraImpressao.TabStop = False
        Me.fraImpressao.Text = "Parâmetros de Impressão"
        Me.fraImpressao.Visible = False
        '
        'SuFrame1
        '
        Me.SuFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SuFrame1.Controls.Add(Me.chkComissaoInventario)
        Me.SuFrame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SuFrame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SuFrame1.Location = New System.Drawing.Point(18, 174)
        Me.SuFrame1.Name = "SuFrame1"
        Me.SuFrame1.Size = New System.Drawing.Size(212, 42)
        Me.SuFrame1.TabIndex = 9
        Me.SuFrame1.TabStop = False
        Me.SuFrame1.Text = "Comissão do Inventário"
        '
        'chkComissaoInventario
        '
        Me.chkComissaoInventario.BackColor = System.Drawing.SystemColors.Control
        Me.chkComissaoInventario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkComissaoInventario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkComissaoInventario.HelpContextID = 21
        Me.chkComissaoInventario.Location = New System.Drawing.Point(12, 18)
        Me.chkComissaoInventario.Name = "chkComissaoInventario"
        Me.chkComissaoInventario.Size = New System.Drawing.Size(194, 18)
        Me.chkComissaoInventario.TabIndex = 9
        Me.chkComissaoInventario.Text = "Lista Comissão do Inventário"
        Me.chkComissaoInventario.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.chkUtilizaTermoAbertura)
        Me.Frame3D1.Controls.Add(Me.cmdConfiguraTermo)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(245, 102)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(212, 66)
        Me.Frame3D1.TabIndex = 2
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Termo de Abertura e Encerramento:"
        '
        'chkUtilizaTermoAbertura
        '
        Me.chkUtilizaTermoAbertura.BackColor = System.Drawing.SystemColors.Control
        Me.chkUtilizaTermoAbertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUtilizaTermoAbertura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUtilizaTermoAbertura.HelpContextID = 24
        Me.chkUtilizaTermoAbertura.Location = New System.Drawing.Point(15, 45)
        Me.chkUtilizaTermoAbertura.Name = "chkUtilizaTermoAbertura"
        Me.chkUtilizaTermoAbertura.Size = New System.Drawing.Size(190, 21)
        Me.chkUtilizaTermoAbertura.TabIndex = 1
        Me.chkUtilizaTermoAbertura.Text = "Li&sta Termo"
        Me.chkUtilizaTermoAbertura.UseVisualStyleBackColor = False
        '
        'cmdConfiguraTermo
        '
        Me.cmdConfiguraTermo.BackColor = System.Drawing.SystemColors.Control
        Me.cmdConfiguraTermo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdConfiguraTermo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdConfiguraTermo.Location = New System.Drawing.Point(14, 20)
        Me.cmdConfiguraTermo.Name = "cmdConfiguraTermo"
        Me.cmdConfiguraTermo.Size = New System.Drawing.Size(81, 21)
        Me.cmdConfiguraTermo.TabIndex = 0
        Me.cmdConfiguraTermo.TabStop = False
        Me.cmdConfiguraTermo.Text = "Configura"
        Me.cmdConfiguraTermo.UseVisualStyleBackColor = False
        '
        'fraLivroInventario
        '
        Me.fraLivroInventario.BackColor = System.Drawing.SystemColors.Control
        Me.fraLivroInventario.Controls.Add(Me.msknrLivro)
        Me.fraLivroInventario.Controls.Add(Me.msknrPaginaInicial)
        Me.fraLivroInventario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraLivroInventario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraLivroInventario.Location = New System.Drawing.Point(246, 18)
        Me.fraLivroInventario.Name = "fraLivroInventario"
        Me.fraLivroInventario.Size = New System.Drawing.Size(212, 79)
        Me.fraLivroInventario.TabIndex = 1
        Me.fraLivroInventario.TabStop = False
        Me.fraLivroInventario.Text = "Livro Inventário"
        '
        'msknrLivro
        '
        Me.msknrLivro.Caption = "Número:"
        Me.msknrLivro.ConsiderNullAsZero = False
        Me.msknrLivro.DataType = SUControls.SUMaskDataType.Numeric
        Me.msknrLivro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrLivro.HelpContextID = 22
        Me.msknrLivro.KeyPreview = True
        Me.msknrLivro.Location = New System.Drawing.Point(31, 24)
        Me.msknrLivro.Mask = "####"
        Me.msknrLivro.Name = "msknrLivro"
        Me.msknrLivro.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.msknrLivro.Size = New System.Drawing.Size(85, 20)
        Me.msknrLivro.TabIndex = 0
        '
        'msknrPaginaInicial
        '
        Me.msknrPaginaInicial.Caption = "Página Inicial:"
        Me.msknrPaginaInicial.ConsiderNullAsZero = False
        Me.msknrPaginaInicial.DataType = SUControls.SUMaskDataType.Numeric
        Me.msknrPaginaInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrPaginaInicial.HelpContextID = 23
        Me.msknrPaginaInicial.KeyPreview = True
        Me.msknrPaginaInicial.Location = New System.Drawing.Point(3, 48)
        Me.msknrPaginaInicial.Mask = "####"
        Me.msknrPaginaInicial.Name = "msknrPaginaInicial"
        Me.msknrPaginaInicial.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.msknrPaginaInicial.Size = New System.Drawing.Size(113, 20)
        Me.msknrPaginaInicial.TabIndex = 1
        '
        'cmdImprimeCancela
        '
        Me.cmdImprimeCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImprimeCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimeCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImprimeCancela.Location = New System.Drawing.Point(246, 233)
        Me.cmdImprimeCancela.Name = "cmdImprimeCancela"
        Me.cmdImprimeCancela.Size = New System.Drawing.Size(81, 21)
        Me.cmdImprimeCancela.TabIndex = 4
        Me.cmdImprimeCancela.Text = "Ca&ncela"
        Me.cmdImprimeCancela.UseVisualStyleBackColor = False
        '
        'cmdImprimeOK
        '
        Me.cmdImprimeOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdImprimeOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdImprimeOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdImprimeOK.Location = New System.Drawing.Point(150, 233)
        Me.cmdImprimeOK.Name = "cmdImprimeOK"
        Me.cmdImprimeOK.Size = New System.Drawing.Size(81, 21)
        Me.cmdImprimeOK.TabIndex = 3
        Me.cmdImprimeOK.Text = "&OK"
        Me.cmdImprimeOK.UseVisualStyleBackColor = False
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.chkListar6)
        Me.Frame3D3.Controls.Add(Me.chkListar5)
        Me.Frame3D3.Controls.Add(Me.chkListar3)
        Me.Frame3D3.Controls.Add(Me.chkListar4)
        Me.Frame3D3.Controls.Add(Me.chkListar1)
        Me.Frame3D3.Controls.Add(Me.chkListar2)
        Me.Frame3D3.Controls.Add(Me.chkListar0)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(18, 18)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(212, 150)
        Me.Frame3D3.TabIndex = 0
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Listar"
        '
        'chkListar6
        '
        Me.chkListar6.BackColor = System.Drawing.SystemColors.Control
        Me.chkListar6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListar6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListar6.HelpContextID = 21
        Me.chkListar6.Location = New System.Drawing.Point(12, 128)
        Me.chkListar6.Name = "chkListar6"
        Me.chkListar6.Size = New System.Drawing.Size(194, 18)
        Me.chkListar6.TabIndex = 6
        Me.chkListar6.Text = "Transferências de Almoxarifado"
        Me.chkListar6.UseVisualStyleBackColor = False
        '
        'chkListar5
        '
        Me.chkListar5.BackColor = System.Drawing.SystemColors.Control
        Me.chkListar5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListar5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListar5.HelpContextID = 20
        Me.chkListar5.Location = New System.Drawing.Point(12, 109)
        Me.chkListar5.Name = "chkListar5"
        Me.chkListar5.Size = New System.Drawing.Size(126, 18)
        Me.chkListar5.TabIndex = 5
        Me.chkListar5.Text = "Acertos de Validade"
        Me.chkListar5.UseVisualStyleBackColor = False
        '
        'chkListar3
        '
        Me.chkListar3.BackColor = System.Drawing.SystemColors.Control
        Me.chkListar3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListar3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListar3.HelpContextID = 17
        Me.chkListar3.Location = New System.Drawing.Point(12, 73)
        Me.chkListar3.Name = "chkListar3"
        Me.chkListar3.Size = New System.Drawing.Size(126, 18)
        Me.chkListar3.TabIndex = 3
        Me.chkListar3.Text = "Acertos (Baixa)"
        Me.chkListar3.UseVisualStyleBackColor = False
        '
        'chkListar4
        '
        Me.chkListar4.BackColor = System.Drawing.SystemColors.Control
        Me.chkListar4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListar4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListar4.HelpContextID = 18
        Me.chkListar4.Location = New System.Drawing.Point(12, 92)
        Me.chkListar4.Name = "chkListar4"
        Me.chkListar4.Size = New System.Drawing.Size(194, 18)
        Me.chkListar4.TabIndex = 4
        Me.chkListar4.Text = "Transferências de Local Físico"
        Me.chkListar4.UseVisualStyleBackColor = False
        '
        'chkListar1
        '
        Me.chkListar1.BackColor = System.Drawing.SystemColors.Control
        Me.chkListar1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListar1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListar1.HelpContextID = 15
        Me.chkListar1.Location = New System.Drawing.Point(12, 36)
        Me.chkListar1.Name = "chkListar1"
        Me.chkListar1.Size = New System.Drawing.Size(126, 18)
        Me.chkListar1.TabIndex = 1
        Me.chkListar1.Text = "Inclusões"
        Me.chkListar1.UseVisualStyleBackColor = False
        '
        'chkListar2
        '
        Me.chkListar2.BackColor = System.Drawing.SystemColors.Control
        Me.chkListar2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListar2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListar2.HelpContextID = 16
        Me.chkListar2.Location = New System.Drawing.Point(12, 55)
        Me.chkListar2.Name = "chkListar2"
        Me.chkListar2.Size = New System.Drawing.Size(126, 18)
        Me.chkListar2.TabIndex = 2
        Me.chkListar2.Text = "Acertos (Acréscimo)"
        Me.chkListar2.UseVisualStyleBackColor = False
        '
        'chkListar0
        '
        Me.chkListar0.BackColor = System.Drawing.SystemColors.Control
        Me.chkListar0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListar0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListar0.HelpContextID = 14
        Me.chkListar0.Location = New System.Drawing.Point(12, 17)
        Me.chkListar0.Name = "chkListar0"
        Me.chkListar0.Size = New System.Drawing.Size(130, 18)
        Me.chkListar0.TabIndex = 0
        Me.chkListar0.Text = "Saldos dos Materiais"
        Me.chkListar0.UseVisualStyleBackColor = False
        '
        'mskcdInventario
        '
        Me.mskcdInventario.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdInventario.Caption = "Inventário:"
        Me.mskcdInventario.ConsiderNullAsZero = False
        Me.mskcdInventario.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdInventario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdInventario.HelpButton = True
        Me.mskcdInventario.HelpContextID = 1
        Me.mskcdInventario.KeyPreview = True
        Me.mskcdInventario.Location = New System.Drawing.Point(56, 39)
        Me.mskcdInventario.Mask = "########"
        Me.mskcdInventario.Name = "mskcdInventario"
        Me.mskcdInventario.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdInventario.Size = New System.Drawing.Size(152, 20)
        Me.mskcdInventario.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "G"
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Enabled = False
        sbbButtonBar_B01.Text = "Grava"
        sbbButtonBar_B02.AccessKey = "E"
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Enabled = False
        sbbButtonBar_B02.Text = "Exclui"
        sbbButtonBar_B03.AccessKey = "I"
        sbbButtonBar_B03.Default = True
        sbbButtonBar_B03.Enabled = False
        sbbButtonBar_B03.Text = "Imprime"
        sbbButtonBar_B04.AccessKey = "L"
        sbbButtonBar_B04.CausesValidation = False
        sbbButtonBar_B04.Default = True
        sbbButtonBar_B04.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B03)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B04)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(775, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'frmInventario
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(775, 461)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.fraImpressao)
        Me.Controls.Add(Me.mskcdInventario)
        Me.HelpContextID = 207000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(258, 84)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmInventario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Inventário de Almoxarifado"
        CType(Me.SSTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab.ResumeLayout(False)
        Me.SSTab_TabPage0.ResumeLayout(False)
        CType(Me.picAbertura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picAbertura.ResumeLayout(False)
        CType(Me.mskComissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnmResponsavel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtdsObservacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab_TabPage1.ResumeLayout(False)
        CType(Me.picMovimentacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMovimentacao.ResumeLayout(False)
        CType(Me.picAcerto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picAcerto.ResumeLayout(False)
        CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeMaterialOperacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTransferencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTransferencia.ResumeLayout(False)
        CType(Me.mskcdLocalFisicoNovo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTransferenciaAlmox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTransferenciaAlmox.ResumeLayout(False)
        CType(Me.mskcdAlmoxNovo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeMaterialAtual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLocalFisicoAtual, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgInventarioMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab_TabPage2.ResumeLayout(False)
        CType(Me.picEncerramento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picEncerramento.ResumeLayout(False)
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraAcerto.ResumeLayout(False)
        CType(Me.txtobsAcerto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMotivo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraImpressao.ResumeLayout(False)
        Me.SuFrame1.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        Me.fraLivroInventario.ResumeLayout(False)
        CType(Me.msknrLivro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrPaginaInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskcdInventario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents SSTab As SUControls.SUTab
    Public WithEvents SSTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picAbertura As SUControls.SUPictureBox
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents txtnmResponsavel As SUControls.SUMask
    Public WithEvents txtdsObservacao As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Public WithEvents SSTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picMovimentacao As SUControls.SUPictureBox
    Public WithEvents cboOperacao As SUControls.SUComboBox
    Public WithEvents picAcerto As SUControls.SUPictureBox
    Public WithEvents txtvlCustoMedio As SUControls.SUMask
    Public WithEvents txtqtdeMaterialOperacao As SUControls.SUMask
    Public WithEvents picTransferencia As SUControls.SUPictureBox
    Public WithEvents mskcdLocalFisicoNovo As SUControls.SUMask
    Public WithEvents picTransferenciaAlmox As SUControls.SUPictureBox
    Public WithEvents mskcdAlmoxNovo As SUControls.SUMask
    Public WithEvents lbldsAlmoxNovo As SUControls.SULabel
    Public WithEvents cmdExcluiAcerto As SUControls.SUCommandButton
    Public WithEvents mskcdAlmox As SUControls.SUMask
    Public WithEvents txtqtdeMaterialAtual As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskcdLocalFisicoAtual As SUControls.SUMask
    Public WithEvents cmdLimpa As SUControls.SUCommandButton
    Public WithEvents trgInventarioMaterial As SUControls.SUGrid
    Public trgInventarioMaterial_L01 As SUControls.SUGridLayout
    Public trgInventarioMaterial_L01C01 As SUControls.SUGridColumn
    Public trgInventarioMaterial_L01C02 As SUControls.SUGridColumn
    Public trgInventarioMaterial_L01C03 As SUControls.SUGridColumn
    Public trgInventarioMaterial_L01C04 As SUControls.SUGridColumn
    Public trgInventarioMaterial_L01C05 As SUControls.SUGridColumn
    Public trgInventarioMaterial_L01C06 As SUControls.SUGridColumn
    Public trgInventarioMaterial_L01C06V01 As SUControls.SUGridVListItem
    Public trgInventarioMaterial_L01C07 As SUControls.SUGridColumn
    Public WithEvents lblOperacao As SUControls.SULabel
    Public WithEvents SSTab_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents picEncerramento As SUControls.SUPictureBox
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents fraAcerto As SUControls.SUFrame
    Public WithEvents txtobsAcerto As SUControls.SUMask
    Public WithEvents mskcdMotivo As SUControls.SUMask
    Public WithEvents fraImpressao As SUControls.SUFrame
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents chkUtilizaTermoAbertura As SUControls.SUCheckBox
    Public WithEvents cmdConfiguraTermo As SUControls.SUCommandButton
    Public WithEvents fraLivroInventario As SUControls.SUFrame
    Public WithEvents msknrLivro As SUControls.SUMask
    Public WithEvents msknrPaginaInicial As SUControls.SUMask
    Public WithEvents cmdImprimeCancela As SUControls.SUCommandButton
    Public WithEvents cmdImprimeOK As SUControls.SUCommandButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents chkListar6 As SUControls.SUCheckBox
    Public WithEvents chkListar5 As SUControls.SUCheckBox
    Public WithEvents chkListar3 As SUControls.SUCheckBox
    Public WithEvents chkListar4 As SUControls.SUCheckBox
    Public WithEvents chkListar1 As SUControls.SUCheckBox
    Public WithEvents chkListar2 As SUControls.SUCheckBox
    Public WithEvents chkListar0 As SUControls.SUCheckBox
    Public WithEvents mskcdInventario As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents SuFrame1 As SUControls.SUFrame
    Public WithEvents chkComissaoInventario As SUControls.SUCheckBox
    Public WithEvents mskComissao As SUControls.SUMask
End Class
