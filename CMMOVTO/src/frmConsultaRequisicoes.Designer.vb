<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmConsultaRequisicoes
    Inherits SUControls.SUForm

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

    Public WithEvents imgListCheck As SUControls.SUImageList
    Public WithEvents frmSelecao As SUControls.SUFrame
    Public WithEvents chkSelecionaTudo As SUControls.SUCheckBox
    Public WithEvents trwOrgao As SUControls.SUTreeView
    Public WithEvents mskPesquisar As SUControls.SUMask
    Public WithEvents frmMaterial As SUControls.SUFrame
    Public WithEvents chkPedidoCompra As SUControls.SUCheckBox
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents mskDtInicio As SUControls.SUMask
    Public WithEvents mskDtFim As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents fraSituacao As SUControls.SUFrame
    Public WithEvents chkTipoRequisicao0 As SUControls.SUCheckBox
    Public WithEvents chkTipoRequisicao1 As SUControls.SUCheckBox
    Public WithEvents mskAno As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents trgRequisicoes As SUControls.SUGrid
    Public trgRequisicoes_L01 As SUControls.SUGridLayout
    Public trgRequisicoes_L01C01 As SUControls.SUGridColumn
    Public trgRequisicoes_L01C02 As SUControls.SUGridColumn
    Public trgRequisicoes_L01C03 As SUControls.SUGridColumn
    Public trgRequisicoes_L01C04 As SUControls.SUGridColumn
    Public trgRequisicoes_L01C05 As SUControls.SUGridColumn
    Public trgRequisicoes_L01C06 As SUControls.SUGridColumn
    Public trgRequisicoes_L01C07 As SUControls.SUGridColumn
    Public WithEvents trgItensRequisicao As SUControls.SUGrid
    Public trgItensRequisicao_L01 As SUControls.SUGridLayout
    Public trgItensRequisicao_L01C01 As SUControls.SUGridColumn
    Public trgItensRequisicao_L01C02 As SUControls.SUGridColumn
    Public trgItensRequisicao_L01C03 As SUControls.SUGridColumn
    Public trgItensRequisicao_L01C04 As SUControls.SUGridColumn
    Public trgItensRequisicao_L01C05 As SUControls.SUGridColumn
    Public WithEvents imgListCheck_Control As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaRequisicoes))
        Dim sbbButtonBar_B011 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim sbbButtonBar_B012 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim sbbButtonBar_B013 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim trgRequisicoes_L011 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim trgRequisicoes_L01C011 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgRequisicoes_L01C021 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgRequisicoes_L01C031 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgRequisicoes_L01C041 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgRequisicoes_L01C051 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgRequisicoes_L01C061 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgRequisicoes_L01C071 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgItensRequisicao_L011 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim trgItensRequisicao_L01C011 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgItensRequisicao_L01C021 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgItensRequisicao_L01C031 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgItensRequisicao_L01C041 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgItensRequisicao_L01C051 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Me.imgListCheck = New SUControls.SUImageList
        Me.imgListCheck_Control = New System.Windows.Forms.ImageList(Me.components)
        Me.frmSelecao = New SUControls.SUFrame
        Me.chkSelecionaTudo = New SUControls.SUCheckBox
        Me.trwOrgao = New SUControls.SUTreeView
        Me.mskPesquisar = New SUControls.SUMask
        Me.frmMaterial = New SUControls.SUFrame
        Me.chkPedidoCompra = New SUControls.SUCheckBox
        Me.mskUnidadeGestora = New SUControls.SUMask
        Me.mskDtInicio = New SUControls.SUMask
        Me.mskDtFim = New SUControls.SUMask
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.fraSituacao = New SUControls.SUFrame
        Me.chkTipoRequisicao0 = New SUControls.SUCheckBox
        Me.chkTipoRequisicao1 = New SUControls.SUCheckBox
        Me.mskAno = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.trgRequisicoes = New SUControls.SUGrid
        Me.trgItensRequisicao = New SUControls.SUGrid
        CType(Me.imgListCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmSelecao.SuspendLayout()
        CType(Me.mskPesquisar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmMaterial.SuspendLayout()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSituacao.SuspendLayout()
        CType(Me.mskAno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgRequisicoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgItensRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imgListCheck
        '
        Me.imgListCheck.ImageList = Me.imgListCheck_Control
        Me.imgListCheck.MaskColor = System.Drawing.SystemColors.Window
        Me.imgListCheck.Name = "imgListCheck"
        Me.imgListCheck.Name6 = "imgListCheck"
        Me.imgListCheck.ParentForm = Me
        '
        'imgListCheck_Control
        '
        Me.imgListCheck_Control.ImageStream = CType(resources.GetObject("imgListCheck_Control.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgListCheck_Control.TransparentColor = System.Drawing.Color.Transparent
        Me.imgListCheck_Control.Images.SetKeyName(0, "")
        Me.imgListCheck_Control.Images.SetKeyName(1, "")
        Me.imgListCheck_Control.Images.SetKeyName(2, "")
        '
        'frmSelecao
        '
        Me.frmSelecao.BackColor = System.Drawing.SystemColors.Control
        Me.frmSelecao.Controls.Add(Me.chkSelecionaTudo)
        Me.frmSelecao.Controls.Add(Me.trwOrgao)
        Me.frmSelecao.Controls.Add(Me.mskPesquisar)
        Me.frmSelecao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmSelecao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSelecao.Location = New System.Drawing.Point(368, 44)
        Me.frmSelecao.Name = "frmSelecao"
        Me.frmSelecao.Size = New System.Drawing.Size(449, 213)
        Me.frmSelecao.TabIndex = 15
        Me.frmSelecao.TabStop = False
        Me.frmSelecao.Text = "Órgão Requisitante"
        '
        'chkSelecionaTudo
        '
        Me.chkSelecionaTudo.BackColor = System.Drawing.SystemColors.Control
        Me.chkSelecionaTudo.Checked = True
        Me.chkSelecionaTudo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelecionaTudo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelecionaTudo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSelecionaTudo.Location = New System.Drawing.Point(12, 188)
        Me.chkSelecionaTudo.Name = "chkSelecionaTudo"
        Me.chkSelecionaTudo.Size = New System.Drawing.Size(115, 18)
        Me.chkSelecionaTudo.TabIndex = 10
        Me.chkSelecionaTudo.Text = "&Selecionar Todos"
        Me.chkSelecionaTudo.UseVisualStyleBackColor = False
        '
        'trwOrgao
        '
        Me.trwOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trwOrgao.ImageIndex = 0
        Me.trwOrgao.ImageList = Me.imgListCheck
        Me.trwOrgao.Indent = 33
        Me.trwOrgao.LabelEdit = VBLibrary.MSComctlLib.LabelEditConstants.tvwManual
        Me.trwOrgao.Location = New System.Drawing.Point(12, 48)
        Me.trwOrgao.Name = "trwOrgao"
        Me.trwOrgao.SelectedImageIndex = 0
        Me.trwOrgao.ShowLines = False
        Me.trwOrgao.ShowPlusMinus = False
        Me.trwOrgao.Size = New System.Drawing.Size(421, 133)
        Me.trwOrgao.TabIndex = 9
        '
        'mskPesquisar
        '
        Me.mskPesquisar.Caption = "Pesquisar:"
        Me.mskPesquisar.ConsiderNullAsZero = False
        Me.mskPesquisar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPesquisar.KeyPreview = True
        Me.mskPesquisar.Location = New System.Drawing.Point(12, 24)
        Me.mskPesquisar.MaxLength = 40
        Me.mskPesquisar.Name = "mskPesquisar"
        Me.mskPesquisar.Size = New System.Drawing.Size(420, 20)
        Me.mskPesquisar.TabIndex = 8
        '
        'frmMaterial
        '
        Me.frmMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.frmMaterial.Controls.Add(Me.chkPedidoCompra)
        Me.frmMaterial.Controls.Add(Me.mskUnidadeGestora)
        Me.frmMaterial.Controls.Add(Me.mskDtInicio)
        Me.frmMaterial.Controls.Add(Me.mskDtFim)
        Me.frmMaterial.Controls.Add(Me.mskcdAlmoxarifado)
        Me.frmMaterial.Controls.Add(Me.fraSituacao)
        Me.frmMaterial.Controls.Add(Me.mskAno)
        Me.frmMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frmMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmMaterial.Location = New System.Drawing.Point(8, 44)
        Me.frmMaterial.Name = "frmMaterial"
        Me.frmMaterial.Size = New System.Drawing.Size(353, 213)
        Me.frmMaterial.TabIndex = 14
        Me.frmMaterial.TabStop = False
        Me.frmMaterial.Text = "Material de Consumo"
        '
        'chkPedidoCompra
        '
        Me.chkPedidoCompra.BackColor = System.Drawing.SystemColors.Control
        Me.chkPedidoCompra.Checked = True
        Me.chkPedidoCompra.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPedidoCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPedidoCompra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkPedidoCompra.Location = New System.Drawing.Point(104, 128)
        Me.chkPedidoCompra.Name = "chkPedidoCompra"
        Me.chkPedidoCompra.Size = New System.Drawing.Size(211, 18)
        Me.chkPedidoCompra.TabIndex = 5
        Me.chkPedidoCompra.Text = "&Não vinculado a Pedido de Compra"
        Me.chkPedidoCompra.UseVisualStyleBackColor = False
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.txtRight
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.txtNumber
        Me.mskUnidadeGestora.DescriptionLength = 15
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(12, 52)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(320, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'mskDtInicio
        '
        Me.mskDtInicio.Caption = "Período de:"
        Me.mskDtInicio.ConsiderNullAsZero = False
        Me.mskDtInicio.DataType = SUControls.SUMaskDataType.txtDate
        Me.mskDtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtInicio.KeyPreview = True
        Me.mskDtInicio.Location = New System.Drawing.Point(40, 100)
        Me.mskDtInicio.Mask = "DD/MM/YYYY"
        Me.mskDtInicio.Name = "mskDtInicio"
        Me.mskDtInicio.Size = New System.Drawing.Size(152, 20)
        Me.mskDtInicio.TabIndex = 3
        '
        'mskDtFim
        '
        Me.mskDtFim.Caption = "até:"
        Me.mskDtFim.ConsiderNullAsZero = False
        Me.mskDtFim.DataType = SUControls.SUMaskDataType.txtDate
        Me.mskDtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtFim.KeyPreview = True
        Me.mskDtFim.Location = New System.Drawing.Point(208, 100)
        Me.mskDtFim.Mask = "DD/MM/YYYY"
        Me.mskDtFim.Name = "mskDtFim"
        Me.mskDtFim.Size = New System.Drawing.Size(116, 20)
        Me.mskDtFim.TabIndex = 4
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.txtRight
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.txtNumber
        Me.mskcdAlmoxarifado.DescriptionLength = 15
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(32, 76)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.vbHorizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(302, 20)
        Me.mskcdAlmoxarifado.TabIndex = 2
        '
        'fraSituacao
        '
        Me.fraSituacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraSituacao.Controls.Add(Me.chkTipoRequisicao0)
        Me.fraSituacao.Controls.Add(Me.chkTipoRequisicao1)
        Me.fraSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSituacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSituacao.Location = New System.Drawing.Point(104, 148)
        Me.fraSituacao.Name = "fraSituacao"
        Me.fraSituacao.Size = New System.Drawing.Size(92, 58)
        Me.fraSituacao.TabIndex = 16
        Me.fraSituacao.TabStop = False
        Me.fraSituacao.Text = "Situação"
        '
        'chkTipoRequisicao0
        '
        Me.chkTipoRequisicao0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoRequisicao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoRequisicao0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoRequisicao0.Location = New System.Drawing.Point(8, 17)
        Me.chkTipoRequisicao0.Name = "chkTipoRequisicao0"
        Me.chkTipoRequisicao0.Size = New System.Drawing.Size(83, 18)
        Me.chkTipoRequisicao0.TabIndex = 6
        Me.chkTipoRequisicao0.Text = "A&tendidas"
        Me.chkTipoRequisicao0.UseVisualStyleBackColor = False
        '
        'chkTipoRequisicao1
        '
        Me.chkTipoRequisicao1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoRequisicao1.Checked = True
        Me.chkTipoRequisicao1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTipoRequisicao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoRequisicao1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoRequisicao1.Location = New System.Drawing.Point(8, 37)
        Me.chkTipoRequisicao1.Name = "chkTipoRequisicao1"
        Me.chkTipoRequisicao1.Size = New System.Drawing.Size(88, 18)
        Me.chkTipoRequisicao1.TabIndex = 7
        Me.chkTipoRequisicao1.Text = "&Pendentes"
        Me.chkTipoRequisicao1.UseVisualStyleBackColor = False
        '
        'mskAno
        '
        Me.mskAno.Caption = "Ano:"
        Me.mskAno.ConsiderNullAsZero = False
        Me.mskAno.DataType = SUControls.SUMaskDataType.txtDate
        Me.mskAno.DisableCaptionDescription = False
        Me.mskAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAno.KeyPreview = True
        Me.mskAno.Location = New System.Drawing.Point(72, 28)
        Me.mskAno.Mask = "YYYY"
        Me.mskAno.Name = "mskAno"
        Me.mskAno.Size = New System.Drawing.Size(68, 20)
        Me.mskAno.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B011.AccessKey = "C"
        sbbButtonBar_B011.Default = True
        sbbButtonBar_B011.Text = "Consulta"
        sbbButtonBar_B012.AccessKey = "I"
        sbbButtonBar_B012.Text = "Imprime"
        sbbButtonBar_B013.AccessKey = "L"
        sbbButtonBar_B013.CausesValidation = False
        sbbButtonBar_B013.Default = True
        sbbButtonBar_B013.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B011)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B012)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B013)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(827, 39)
        Me.sbbButtonBar.TabIndex = 13
        '
        'trgRequisicoes
        '
        Me.trgRequisicoes.AutoRedraw = True
        Me.trgRequisicoes.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgRequisicoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgRequisicoes.Header = "Requisições"
        Me.trgRequisicoes.KeyPreview = True
        trgRequisicoes_L01C011.Alignment = SUControls.SUGridAlignment.txtRight
        trgRequisicoes_L01C011.DataType = SUControls.SUGridColumnDataType.suNumeric
        trgRequisicoes_L01C011.Header = "UG"
        trgRequisicoes_L01C011.HeaderAlign = SUControls.SUGridAlignment.txtRight
        trgRequisicoes_L01C011.Length = 0
        trgRequisicoes_L01C011.Mask = "0000"
        trgRequisicoes_L01C011.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgRequisicoes_L01C011.VListStyle = 0
        trgRequisicoes_L01C011.Width = 6
        trgRequisicoes_L01C011.ZeroIsValid = False
        trgRequisicoes_L01C021.Alignment = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C021.Header = "Almoxarifado"
        trgRequisicoes_L01C021.HeaderAlign = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C021.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgRequisicoes_L01C021.ToolTipType = SUControls.SUGridToolTipType.suToolTipTyllAllCell
        trgRequisicoes_L01C021.VListStyle = 0
        trgRequisicoes_L01C021.Width = 20
        trgRequisicoes_L01C021.ZeroIsValid = False
        trgRequisicoes_L01C031.Alignment = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C031.Header = "Órgão"
        trgRequisicoes_L01C031.HeaderAlign = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C031.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgRequisicoes_L01C031.ToolTipType = SUControls.SUGridToolTipType.suToolTipTyllAllCell
        trgRequisicoes_L01C031.VListStyle = 0
        trgRequisicoes_L01C031.Width = 43
        trgRequisicoes_L01C031.ZeroIsValid = False
        trgRequisicoes_L01C041.Alignment = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C041.Header = "Requisição"
        trgRequisicoes_L01C041.HeaderAlign = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C041.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgRequisicoes_L01C041.VListStyle = 0
        trgRequisicoes_L01C041.ZeroIsValid = False
        trgRequisicoes_L01C051.DataType = SUControls.SUGridColumnDataType.suDate
        trgRequisicoes_L01C051.Header = "Data de Movimento"
        trgRequisicoes_L01C051.Mask = "DD/MM/YYYY"
        trgRequisicoes_L01C051.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgRequisicoes_L01C051.VListStyle = 0
        trgRequisicoes_L01C051.Width = 17
        trgRequisicoes_L01C051.ZeroIsValid = False
        trgRequisicoes_L01C061.Alignment = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C061.Header = "Observação"
        trgRequisicoes_L01C061.HeaderAlign = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C061.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgRequisicoes_L01C061.ToolTipType = SUControls.SUGridToolTipType.suToolTipTyllAllCell
        trgRequisicoes_L01C061.VListStyle = 0
        trgRequisicoes_L01C061.Width = 35
        trgRequisicoes_L01C061.ZeroIsValid = False
        trgRequisicoes_L01C071.Alignment = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C071.Header = "Projeto"
        trgRequisicoes_L01C071.HeaderAlign = SUControls.SUGridAlignment.txtLeft
        trgRequisicoes_L01C071.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgRequisicoes_L01C071.VListStyle = 0
        trgRequisicoes_L01C071.Width = 30
        trgRequisicoes_L01C071.ZeroIsValid = False
        trgRequisicoes_L011.Columns.Add(trgRequisicoes_L01C011)
        trgRequisicoes_L011.Columns.Add(trgRequisicoes_L01C021)
        trgRequisicoes_L011.Columns.Add(trgRequisicoes_L01C031)
        trgRequisicoes_L011.Columns.Add(trgRequisicoes_L01C041)
        trgRequisicoes_L011.Columns.Add(trgRequisicoes_L01C051)
        trgRequisicoes_L011.Columns.Add(trgRequisicoes_L01C061)
        trgRequisicoes_L011.Columns.Add(trgRequisicoes_L01C071)
        Me.trgRequisicoes.Layouts.Add(trgRequisicoes_L011)
        Me.trgRequisicoes.Location = New System.Drawing.Point(8, 264)
        Me.trgRequisicoes.Name = "trgRequisicoes"
        Me.trgRequisicoes.Size = New System.Drawing.Size(809, 157)
        Me.trgRequisicoes.TabIndex = 11
        Me.trgRequisicoes.UserLayout = False
        '
        'trgItensRequisicao
        '
        Me.trgItensRequisicao.AutoRedraw = True
        Me.trgItensRequisicao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgItensRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItensRequisicao.Header = "Itens da Requisição"
        Me.trgItensRequisicao.KeyPreview = True
        trgItensRequisicao_L01C011.Alignment = SUControls.SUGridAlignment.txtRight
        trgItensRequisicao_L01C011.DataType = SUControls.SUGridColumnDataType.suNumeric
        trgItensRequisicao_L01C011.Header = "Código"
        trgItensRequisicao_L01C011.HeaderAlign = SUControls.SUGridAlignment.txtRight
        trgItensRequisicao_L01C011.Length = 0
        trgItensRequisicao_L01C011.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgItensRequisicao_L01C011.VListStyle = 0
        trgItensRequisicao_L01C011.Width = 10
        trgItensRequisicao_L01C011.ZeroIsValid = False
        trgItensRequisicao_L01C021.Alignment = SUControls.SUGridAlignment.txtLeft
        trgItensRequisicao_L01C021.Header = "Descrição do Material"
        trgItensRequisicao_L01C021.HeaderAlign = SUControls.SUGridAlignment.txtLeft
        trgItensRequisicao_L01C021.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgItensRequisicao_L01C021.ToolTipType = SUControls.SUGridToolTipType.suToolTipLastCell
        trgItensRequisicao_L01C021.VListStyle = 0
        trgItensRequisicao_L01C021.Width = 60
        trgItensRequisicao_L01C021.ZeroIsValid = False
        trgItensRequisicao_L01C031.Alignment = SUControls.SUGridAlignment.txtLeft
        trgItensRequisicao_L01C031.Header = "Unidade de Medida"
        trgItensRequisicao_L01C031.HeaderAlign = SUControls.SUGridAlignment.txtLeft
        trgItensRequisicao_L01C031.Length = 0
        trgItensRequisicao_L01C031.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgItensRequisicao_L01C031.VListStyle = 0
        trgItensRequisicao_L01C031.Width = 19
        trgItensRequisicao_L01C031.ZeroIsValid = False
        trgItensRequisicao_L01C041.Alignment = SUControls.SUGridAlignment.txtRight
        trgItensRequisicao_L01C041.Header = "Quantidade Requisitada"
        trgItensRequisicao_L01C041.HeaderAlign = SUControls.SUGridAlignment.txtRight
        trgItensRequisicao_L01C041.Length = 0
        trgItensRequisicao_L01C041.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgItensRequisicao_L01C041.VListStyle = 0
        trgItensRequisicao_L01C041.Width = 21
        trgItensRequisicao_L01C041.ZeroIsValid = False
        trgItensRequisicao_L01C051.Alignment = SUControls.SUGridAlignment.txtRight
        trgItensRequisicao_L01C051.Header = "Quantidade Entregue"
        trgItensRequisicao_L01C051.HeaderAlign = SUControls.SUGridAlignment.txtRight
        trgItensRequisicao_L01C051.Length = 0
        trgItensRequisicao_L01C051.Scrollbar = SUControls.SUGridScrollBar.suNone
        trgItensRequisicao_L01C051.VListStyle = 0
        trgItensRequisicao_L01C051.Width = 18
        trgItensRequisicao_L01C051.ZeroIsValid = False
        trgItensRequisicao_L011.Columns.Add(trgItensRequisicao_L01C011)
        trgItensRequisicao_L011.Columns.Add(trgItensRequisicao_L01C021)
        trgItensRequisicao_L011.Columns.Add(trgItensRequisicao_L01C031)
        trgItensRequisicao_L011.Columns.Add(trgItensRequisicao_L01C041)
        trgItensRequisicao_L011.Columns.Add(trgItensRequisicao_L01C051)
        Me.trgItensRequisicao.Layouts.Add(trgItensRequisicao_L011)
        Me.trgItensRequisicao.Location = New System.Drawing.Point(8, 428)
        Me.trgItensRequisicao.Name = "trgItensRequisicao"
        Me.trgItensRequisicao.Size = New System.Drawing.Size(809, 157)
        Me.trgItensRequisicao.TabIndex = 12
        Me.trgItensRequisicao.UserLayout = False
        '
        'frmConsultaRequisicoes
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(827, 592)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.frmSelecao)
        Me.Controls.Add(Me.frmMaterial)
        Me.Controls.Add(Me.trgRequisicoes)
        Me.Controls.Add(Me.trgItensRequisicao)
        Me.KeyPreview = True
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmConsultaRequisicoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consulta Requisições"
        CType(Me.imgListCheck, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmSelecao.ResumeLayout(False)
        CType(Me.mskPesquisar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmMaterial.ResumeLayout(False)
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSituacao.ResumeLayout(False)
        CType(Me.mskAno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgRequisicoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgItensRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
