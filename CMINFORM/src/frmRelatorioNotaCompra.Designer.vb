Imports VBLibrary
Imports SUControls

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioNotaCompra
    Inherits SUControls.SUForm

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
    Public WithEvents fraMaterial As SUControls.SUFrame
    Public WithEvents optDescricaoMaterial1 As SUControls.SUOptionButton
    Public WithEvents optDescricaoMaterial0 As SUControls.SUOptionButton
    Public WithEvents Frame3D8 As SUControls.SUFrame
    Public WithEvents optdtMovimento As SUControls.SUOptionButton
    Public WithEvents optdtEmissao As SUControls.SUOptionButton
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents optNota0 As SUControls.SUOptionButton
    Public WithEvents optNota1 As SUControls.SUOptionButton
    Public WithEvents optNota2 As SUControls.SUOptionButton
    Public WithEvents Frame3D7 As SUControls.SUFrame
    Public WithEvents chkImprimeNrNFeNFSe As SUControls.SUCheckBox
    Public WithEvents txtnrNota As SUControls.SUMask
    Public WithEvents txtnrSerie As SUControls.SUMask
    Public WithEvents mskNrNFe As SUControls.SUMask
    Public WithEvents mskNrNFSe As SUControls.SUMask
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskcdCategoria As SUControls.SUMask
    Public WithEvents mskcdFornecedor As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents txtnrEmpenho As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Panel3D1 As SUControls.SUPictureBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optFornecedorAlfabetico As SUControls.SUOptionButton
    Public WithEvents optFornecedorNumerico As SUControls.SUOptionButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optAlmoxarifadoNumerico As SUControls.SUOptionButton
    Public WithEvents optAlmoxarifadoAlfabetico As SUControls.SUOptionButton
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container()
Dim sbbButtonBar_Button1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
Dim sbbButtonBar_Button2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioNotaCompra))
Me.fraMaterial = New SUControls.SUFrame()
Me.optDescricaoMaterial1 = New SUControls.SUOptionButton()
Me.optDescricaoMaterial0 = New SUControls.SUOptionButton()
Me.Frame3D8 = New SUControls.SUFrame()
Me.optdtMovimento = New SUControls.SUOptionButton()
Me.optdtEmissao = New SUControls.SUOptionButton()
Me.Frame3D5 = New SUControls.SUFrame()
Me.optNota0 = New SUControls.SUOptionButton()
Me.optNota1 = New SUControls.SUOptionButton()
Me.optNota2 = New SUControls.SUOptionButton()
Me.Frame3D7 = New SUControls.SUFrame()
Me.chkImprimeNrNFeNFSe = New SUControls.SUCheckBox()
Me.txtnrNota = New SUControls.SUMask()
Me.txtnrSerie = New SUControls.SUMask()
Me.mskNrNFe = New SUControls.SUMask()
Me.mskNrNFSe = New SUControls.SUMask()
Me.Frame3D3 = New SUControls.SUFrame()
Me.mskcdCategoria = New SUControls.SUMask()
Me.mskcdFornecedor = New SUControls.SUMask()
Me.mskcdAlmoxarifado = New SUControls.SUMask()
Me.txtnrEmpenho = New SUControls.SUMask()
Me.mskUnidadeGestora = New SUControls.SUMask()
Me.Frame3D6 = New SUControls.SUFrame()
Me.chkTipoProduto1 = New SUControls.SUCheckBox()
Me.chkTipoProduto0 = New SUControls.SUCheckBox()
Me.chkTipoProduto2 = New SUControls.SUCheckBox()
Me.Frame3D4 = New SUControls.SUFrame()
Me.mskdtInicial = New SUControls.SUMask()
Me.mskdtFinal = New SUControls.SUMask()
Me.sbbButtonBar = New SUControls.SUButtonBar()
Me.Panel3D1 = New SUControls.SUPictureBox()
Me.Frame3D2 = New SUControls.SUFrame()
Me.optFornecedorAlfabetico = New SUControls.SUOptionButton()
Me.optFornecedorNumerico = New SUControls.SUOptionButton()
Me.Frame3D1 = New SUControls.SUFrame()
Me.optAlmoxarifadoNumerico = New SUControls.SUOptionButton()
Me.optAlmoxarifadoAlfabetico = New SUControls.SUOptionButton()
Me.fraMaterial.SuspendLayout
Me.Frame3D8.SuspendLayout
Me.Frame3D5.SuspendLayout
Me.Frame3D7.SuspendLayout
CType(Me.txtnrNota,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.txtnrSerie,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.mskNrNFe,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.mskNrNFSe,System.ComponentModel.ISupportInitialize).BeginInit
Me.Frame3D3.SuspendLayout
CType(Me.mskcdCategoria,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.mskcdFornecedor,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.mskcdAlmoxarifado,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.txtnrEmpenho,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.mskUnidadeGestora,System.ComponentModel.ISupportInitialize).BeginInit
Me.Frame3D6.SuspendLayout
Me.Frame3D4.SuspendLayout
CType(Me.mskdtInicial,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.mskdtFinal,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
CType(Me.Panel3D1,System.ComponentModel.ISupportInitialize).BeginInit
Me.Panel3D1.SuspendLayout
Me.Frame3D2.SuspendLayout
Me.Frame3D1.SuspendLayout
Me.SuspendLayout
'
'fraMaterial
'
Me.fraMaterial.BackColor = System.Drawing.SystemColors.Control
Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial1)
Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial0)
Me.fraMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.fraMaterial.ForeColor = System.Drawing.SystemColors.ControlText
Me.fraMaterial.Location = New System.Drawing.Point(309, 343)
Me.fraMaterial.Name = "fraMaterial"
Me.fraMaterial.Size = New System.Drawing.Size(307, 43)
Me.fraMaterial.TabIndex = 5
Me.fraMaterial.TabStop = false
Me.fraMaterial.Text = "Descrição do produto"
'
'optDescricaoMaterial1
'
Me.optDescricaoMaterial1.BackColor = System.Drawing.SystemColors.Control
Me.optDescricaoMaterial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optDescricaoMaterial1.ForeColor = System.Drawing.SystemColors.ControlText
Me.optDescricaoMaterial1.Location = New System.Drawing.Point(60, 20)
Me.optDescricaoMaterial1.Name = "optDescricaoMaterial1"
Me.optDescricaoMaterial1.Size = New System.Drawing.Size(80, 18)
Me.optDescricaoMaterial1.TabIndex = 0
Me.optDescricaoMaterial1.TabStop = true
Me.optDescricaoMaterial1.Text = "Abre&viada"
Me.optDescricaoMaterial1.UseVisualStyleBackColor = false
'
'optDescricaoMaterial0
'
Me.optDescricaoMaterial0.BackColor = System.Drawing.SystemColors.Control
Me.optDescricaoMaterial0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optDescricaoMaterial0.ForeColor = System.Drawing.SystemColors.ControlText
Me.optDescricaoMaterial0.Location = New System.Drawing.Point(162, 20)
Me.optDescricaoMaterial0.Name = "optDescricaoMaterial0"
Me.optDescricaoMaterial0.Size = New System.Drawing.Size(75, 18)
Me.optDescricaoMaterial0.TabIndex = 1
Me.optDescricaoMaterial0.TabStop = true
Me.optDescricaoMaterial0.Text = "Compl&eta"
Me.optDescricaoMaterial0.UseVisualStyleBackColor = false
'
'Frame3D8
'
Me.Frame3D8.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D8.Controls.Add(Me.optdtMovimento)
Me.Frame3D8.Controls.Add(Me.optdtEmissao)
Me.Frame3D8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Frame3D8.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D8.Location = New System.Drawing.Point(9, 343)
Me.Frame3D8.Name = "Frame3D8"
Me.Frame3D8.Size = New System.Drawing.Size(294, 43)
Me.Frame3D8.TabIndex = 4
Me.Frame3D8.TabStop = false
Me.Frame3D8.Text = "Data da Nota"
'
'optdtMovimento
'
Me.optdtMovimento.BackColor = System.Drawing.SystemColors.Control
Me.optdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optdtMovimento.ForeColor = System.Drawing.SystemColors.ControlText
Me.optdtMovimento.Location = New System.Drawing.Point(153, 20)
Me.optdtMovimento.Name = "optdtMovimento"
Me.optdtMovimento.Size = New System.Drawing.Size(83, 18)
Me.optdtMovimento.TabIndex = 1
Me.optdtMovimento.TabStop = true
Me.optdtMovimento.Text = "&Movimento"
Me.optdtMovimento.UseVisualStyleBackColor = false
'
'optdtEmissao
'
Me.optdtEmissao.BackColor = System.Drawing.SystemColors.Control
Me.optdtEmissao.Checked = true
Me.optdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optdtEmissao.ForeColor = System.Drawing.SystemColors.ControlText
Me.optdtEmissao.Location = New System.Drawing.Point(56, 20)
Me.optdtEmissao.Name = "optdtEmissao"
Me.optdtEmissao.Size = New System.Drawing.Size(70, 18)
Me.optdtEmissao.TabIndex = 0
Me.optdtEmissao.TabStop = true
Me.optdtEmissao.Text = "&Emissão"
Me.optdtEmissao.UseVisualStyleBackColor = false
'
'Frame3D5
'
Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D5.Controls.Add(Me.optNota0)
Me.Frame3D5.Controls.Add(Me.optNota1)
Me.Frame3D5.Controls.Add(Me.optNota2)
Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D5.Location = New System.Drawing.Point(9, 443)
Me.Frame3D5.Name = "Frame3D5"
Me.Frame3D5.Size = New System.Drawing.Size(607, 45)
Me.Frame3D5.TabIndex = 7
Me.Frame3D5.TabStop = false
Me.Frame3D5.Text = "Tipo de Notas"
'
'optNota0
'
Me.optNota0.BackColor = System.Drawing.SystemColors.Control
Me.optNota0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optNota0.ForeColor = System.Drawing.SystemColors.ControlText
Me.optNota0.Location = New System.Drawing.Point(56, 20)
Me.optNota0.Name = "optNota0"
Me.optNota0.Size = New System.Drawing.Size(107, 18)
Me.optNota0.TabIndex = 0
Me.optNota0.Text = "Nota de Comp&ra"
Me.optNota0.UseVisualStyleBackColor = false
'
'optNota1
'
Me.optNota1.BackColor = System.Drawing.SystemColors.Control
Me.optNota1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optNota1.ForeColor = System.Drawing.SystemColors.ControlText
Me.optNota1.Location = New System.Drawing.Point(239, 20)
Me.optNota1.Name = "optNota1"
Me.optNota1.Size = New System.Drawing.Size(110, 18)
Me.optNota1.TabIndex = 1
Me.optNota1.Text = "Nota de &Doação"
Me.optNota1.UseVisualStyleBackColor = false
'
'optNota2
'
Me.optNota2.BackColor = System.Drawing.SystemColors.Control
Me.optNota2.Checked = true
Me.optNota2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optNota2.ForeColor = System.Drawing.SystemColors.ControlText
Me.optNota2.Location = New System.Drawing.Point(453, 20)
Me.optNota2.Name = "optNota2"
Me.optNota2.Size = New System.Drawing.Size(63, 18)
Me.optNota2.TabIndex = 2
Me.optNota2.TabStop = true
Me.optNota2.Text = "Amba&s"
Me.optNota2.UseVisualStyleBackColor = false
'
'Frame3D7
'
Me.Frame3D7.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D7.Controls.Add(Me.chkImprimeNrNFeNFSe)
Me.Frame3D7.Controls.Add(Me.txtnrNota)
Me.Frame3D7.Controls.Add(Me.txtnrSerie)
Me.Frame3D7.Controls.Add(Me.mskNrNFe)
Me.Frame3D7.Controls.Add(Me.mskNrNFSe)
Me.Frame3D7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Frame3D7.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D7.Location = New System.Drawing.Point(9, 204)
Me.Frame3D7.Name = "Frame3D7"
Me.Frame3D7.Size = New System.Drawing.Size(607, 133)
Me.Frame3D7.TabIndex = 3
Me.Frame3D7.TabStop = false
'
'chkImprimeNrNFeNFSe
'
Me.chkImprimeNrNFeNFSe.BackColor = System.Drawing.SystemColors.Control
Me.chkImprimeNrNFeNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.chkImprimeNrNFeNFSe.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkImprimeNrNFeNFSe.HelpContextID = 404070009
Me.chkImprimeNrNFeNFSe.Location = New System.Drawing.Point(112, 112)
Me.chkImprimeNrNFeNFSe.Name = "chkImprimeNrNFeNFSe"
Me.chkImprimeNrNFeNFSe.Size = New System.Drawing.Size(199, 18)
Me.chkImprimeNrNFeNFSe.TabIndex = 4
Me.chkImprimeNrNFeNFSe.Tag = "7"
Me.chkImprimeNrNFeNFSe.Text = "Imprime Número da N&F-e/NFS-e"
Me.chkImprimeNrNFeNFSe.UseVisualStyleBackColor = false
'
'txtnrNota
'
Me.txtnrNota.Caption = "Nota:"
Me.txtnrNota.ConsiderNullAsZero = false
Me.txtnrNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.txtnrNota.HelpButton = true
Me.txtnrNota.KeyPreview = true
Me.txtnrNota.Location = New System.Drawing.Point(75, 16)
Me.txtnrNota.MaxLength = 32767
Me.txtnrNota.Name = "txtnrNota"
Me.txtnrNota.Size = New System.Drawing.Size(249, 20)
Me.txtnrNota.TabIndex = 0
'
'txtnrSerie
'
Me.txtnrSerie.Caption = "Série:"
Me.txtnrSerie.ConsiderNullAsZero = false
Me.txtnrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.txtnrSerie.HelpButton = true
Me.txtnrSerie.KeyPreview = true
Me.txtnrSerie.Location = New System.Drawing.Point(75, 41)
Me.txtnrSerie.MaxLength = 32767
Me.txtnrSerie.Name = "txtnrSerie"
Me.txtnrSerie.Size = New System.Drawing.Size(152, 20)
Me.txtnrSerie.TabIndex = 1
'
'mskNrNFe
'
Me.mskNrNFe.Alignment = SUControls.SUMaskAlignment.Right
Me.mskNrNFe.Caption = "Número da NF-e:"
Me.mskNrNFe.ConsiderNullAsZero = false
Me.mskNrNFe.DataType = SUControls.SUMaskDataType.Decimal
Me.mskNrNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.mskNrNFe.HelpButton = true
Me.mskNrNFe.KeyPreview = true
Me.mskNrNFe.Location = New System.Drawing.Point(19, 64)
Me.mskNrNFe.Mask = "#### #### #### #### #### #### #### #### #### #### ####"
Me.mskNrNFe.Name = "mskNrNFe"
Me.mskNrNFe.Size = New System.Drawing.Size(482, 20)
Me.mskNrNFe.TabIndex = 2
'
'mskNrNFSe
'
Me.mskNrNFSe.Alignment = SUControls.SUMaskAlignment.Right
Me.mskNrNFSe.Caption = "Número da NFS-e:"
Me.mskNrNFSe.ConsiderNullAsZero = false
Me.mskNrNFSe.DataType = SUControls.SUMaskDataType.Decimal
Me.mskNrNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.mskNrNFSe.HelpButton = true
Me.mskNrNFSe.KeyPreview = true
Me.mskNrNFSe.Location = New System.Drawing.Point(16, 86)
Me.mskNrNFSe.Mask = "###############"
Me.mskNrNFSe.Name = "mskNrNFSe"
Me.mskNrNFSe.Size = New System.Drawing.Size(277, 20)
Me.mskNrNFSe.TabIndex = 3
'
'Frame3D3
'
Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D3.Controls.Add(Me.mskcdCategoria)
Me.Frame3D3.Controls.Add(Me.mskcdFornecedor)
Me.Frame3D3.Controls.Add(Me.mskcdAlmoxarifado)
Me.Frame3D3.Controls.Add(Me.txtnrEmpenho)
Me.Frame3D3.Controls.Add(Me.mskUnidadeGestora)
Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D3.Location = New System.Drawing.Point(168, 45)
Me.Frame3D3.Name = "Frame3D3"
Me.Frame3D3.Size = New System.Drawing.Size(447, 161)
Me.Frame3D3.TabIndex = 1
Me.Frame3D3.TabStop = false
'
'mskcdCategoria
'
Me.mskcdCategoria.Alignment = SUControls.SUMaskAlignment.Right
Me.mskcdCategoria.Caption = "Categoria:"
Me.mskcdCategoria.ConsiderNullAsZero = false
Me.mskcdCategoria.DataType = SUControls.SUMaskDataType.Decimal
Me.mskcdCategoria.DescriptionLength = 24
Me.mskcdCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.mskcdCategoria.HelpButton = true
Me.mskcdCategoria.KeyPreview = true
Me.mskcdCategoria.Location = New System.Drawing.Point(46, 62)
Me.mskcdCategoria.Mask = "######"
Me.mskcdCategoria.Name = "mskcdCategoria"
Me.mskcdCategoria.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
Me.mskcdCategoria.Size = New System.Drawing.Size(396, 20)
Me.mskcdCategoria.TabIndex = 2
'
'mskcdFornecedor
'
Me.mskcdFornecedor.Alignment = SUControls.SUMaskAlignment.Right
Me.mskcdFornecedor.Caption = "Fornecedor:"
Me.mskcdFornecedor.ConsiderNullAsZero = false
Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.Decimal
Me.mskcdFornecedor.DescriptionLength = 24
Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.mskcdFornecedor.HelpButton = true
Me.mskcdFornecedor.KeyPreview = true
Me.mskcdFornecedor.Location = New System.Drawing.Point(34, 88)
Me.mskcdFornecedor.Mask = "######"
Me.mskcdFornecedor.Name = "mskcdFornecedor"
Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
Me.mskcdFornecedor.Size = New System.Drawing.Size(408, 20)
Me.mskcdFornecedor.TabIndex = 3
'
'mskcdAlmoxarifado
'
Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
Me.mskcdAlmoxarifado.ConsiderNullAsZero = false
Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Decimal
Me.mskcdAlmoxarifado.DescriptionLength = 25
Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.mskcdAlmoxarifado.HelpButton = true
Me.mskcdAlmoxarifado.KeyPreview = true
Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(30, 38)
Me.mskcdAlmoxarifado.Mask = "####"
Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(408, 20)
Me.mskcdAlmoxarifado.TabIndex = 1
'
'txtnrEmpenho
'
Me.txtnrEmpenho.Caption = "Empenho:"
Me.txtnrEmpenho.ConsiderNullAsZero = false
Me.txtnrEmpenho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.txtnrEmpenho.HelpButton = true
Me.txtnrEmpenho.KeyPreview = true
Me.txtnrEmpenho.Location = New System.Drawing.Point(46, 111)
Me.txtnrEmpenho.MaxLength = 32767
Me.txtnrEmpenho.Name = "txtnrEmpenho"
Me.txtnrEmpenho.Size = New System.Drawing.Size(160, 20)
Me.txtnrEmpenho.TabIndex = 4
'
'mskUnidadeGestora
'
Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
Me.mskUnidadeGestora.ConsiderNullAsZero = false
Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Decimal
Me.mskUnidadeGestora.DescriptionLength = 23
Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.mskUnidadeGestora.HelpButton = true
Me.mskUnidadeGestora.KeyPreview = true
Me.mskUnidadeGestora.Location = New System.Drawing.Point(10, 13)
Me.mskUnidadeGestora.Mask = "0000"
Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
Me.mskUnidadeGestora.Size = New System.Drawing.Size(408, 20)
Me.mskUnidadeGestora.TabIndex = 0
'
'Frame3D6
'
Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D6.Controls.Add(Me.chkTipoProduto1)
Me.Frame3D6.Controls.Add(Me.chkTipoProduto0)
Me.Frame3D6.Controls.Add(Me.chkTipoProduto2)
Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D6.Location = New System.Drawing.Point(10, 45)
Me.Frame3D6.Name = "Frame3D6"
Me.Frame3D6.Size = New System.Drawing.Size(157, 83)
Me.Frame3D6.TabIndex = 0
Me.Frame3D6.TabStop = false
Me.Frame3D6.Text = "Tipo de Produto"
'
'chkTipoProduto1
'
Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkTipoProduto1.Location = New System.Drawing.Point(7, 42)
Me.chkTipoProduto1.Name = "chkTipoProduto1"
Me.chkTipoProduto1.Size = New System.Drawing.Size(115, 18)
Me.chkTipoProduto1.TabIndex = 1
Me.chkTipoProduto1.Text = "Bens &Patrimoniais"
Me.chkTipoProduto1.UseVisualStyleBackColor = false
'
'chkTipoProduto0
'
Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkTipoProduto0.Location = New System.Drawing.Point(7, 23)
Me.chkTipoProduto0.Name = "chkTipoProduto0"
Me.chkTipoProduto0.Size = New System.Drawing.Size(135, 18)
Me.chkTipoProduto0.TabIndex = 0
Me.chkTipoProduto0.Text = "Ma&teriais de Consumo"
Me.chkTipoProduto0.UseVisualStyleBackColor = false
'
'chkTipoProduto2
'
Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
Me.chkTipoProduto2.Location = New System.Drawing.Point(7, 64)
Me.chkTipoProduto2.Name = "chkTipoProduto2"
Me.chkTipoProduto2.Size = New System.Drawing.Size(112, 16)
Me.chkTipoProduto2.TabIndex = 2
Me.chkTipoProduto2.Text = "&Obras e Serviços"
Me.chkTipoProduto2.UseVisualStyleBackColor = false
'
'Frame3D4
'
Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D4.Controls.Add(Me.mskdtInicial)
Me.Frame3D4.Controls.Add(Me.mskdtFinal)
Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D4.Location = New System.Drawing.Point(10, 129)
Me.Frame3D4.Name = "Frame3D4"
Me.Frame3D4.Size = New System.Drawing.Size(157, 77)
Me.Frame3D4.TabIndex = 2
Me.Frame3D4.TabStop = false
Me.Frame3D4.Text = "Período"
'
'mskdtInicial
'
Me.mskdtInicial.Caption = "De:"
Me.mskdtInicial.ConsiderNullAsZero = false
Me.mskdtInicial.DataType = SUControls.SUMaskDataType.DateTime
Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.mskdtInicial.KeyPreview = true
Me.mskdtInicial.Location = New System.Drawing.Point(8, 20)
Me.mskdtInicial.Mask = "DD/MM/YYYY"
Me.mskdtInicial.Name = "mskdtInicial"
Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
Me.mskdtInicial.TabIndex = 0
'
'mskdtFinal
'
Me.mskdtFinal.Caption = "Até:"
Me.mskdtFinal.ConsiderNullAsZero = false
Me.mskdtFinal.DataType = SUControls.SUMaskDataType.DateTime
Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.mskdtFinal.KeyPreview = true
Me.mskdtFinal.Location = New System.Drawing.Point(8, 46)
Me.mskdtFinal.Mask = "DD/MM/YYYY"
Me.mskdtFinal.Name = "mskdtFinal"
Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
Me.mskdtFinal.Size = New System.Drawing.Size(109, 20)
Me.mskdtFinal.TabIndex = 1
'
'sbbButtonBar
'
Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
Me.sbbButtonBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
sbbButtonBar_Button1.AccessKey = "I"
sbbButtonBar_Button1.Default = true
sbbButtonBar_Button1.Text = "Imprime"
sbbButtonBar_Button2.AccessKey = "L"
sbbButtonBar_Button2.CausesValidation = false
sbbButtonBar_Button2.Default = true
sbbButtonBar_Button2.Text = "Limpa"
Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button1)
Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button2)
Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.sbbButtonBar.KeyPreview = true
Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
Me.sbbButtonBar.Name = "sbbButtonBar"
Me.sbbButtonBar.Size = New System.Drawing.Size(625, 39)
Me.sbbButtonBar.TabIndex = 8
'
'Panel3D1
'
Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
Me.Panel3D1.Controls.Add(Me.Frame3D2)
Me.Panel3D1.Controls.Add(Me.Frame3D1)
Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Panel3D1.ForeColor = System.Drawing.SystemColors.Control
Me.Panel3D1.Location = New System.Drawing.Point(9, 378)
Me.Panel3D1.Name = "Panel3D1"
Me.Panel3D1.Size = New System.Drawing.Size(607, 66)
Me.Panel3D1.TabIndex = 6
'
'Frame3D2
'
Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D2.Controls.Add(Me.optFornecedorAlfabetico)
Me.Frame3D2.Controls.Add(Me.optFornecedorNumerico)
Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D2.Location = New System.Drawing.Point(300, 14)
Me.Frame3D2.Name = "Frame3D2"
Me.Frame3D2.Size = New System.Drawing.Size(308, 46)
Me.Frame3D2.TabIndex = 1
Me.Frame3D2.TabStop = false
Me.Frame3D2.Text = "Fornecedor"
'
'optFornecedorAlfabetico
'
Me.optFornecedorAlfabetico.BackColor = System.Drawing.SystemColors.Control
Me.optFornecedorAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optFornecedorAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
Me.optFornecedorAlfabetico.Location = New System.Drawing.Point(162, 22)
Me.optFornecedorAlfabetico.Name = "optFornecedorAlfabetico"
Me.optFornecedorAlfabetico.Size = New System.Drawing.Size(77, 18)
Me.optFornecedorAlfabetico.TabIndex = 1
Me.optFornecedorAlfabetico.TabStop = true
Me.optFornecedorAlfabetico.Text = "Alfabéti&co"
Me.optFornecedorAlfabetico.UseVisualStyleBackColor = false
'
'optFornecedorNumerico
'
Me.optFornecedorNumerico.BackColor = System.Drawing.SystemColors.Control
Me.optFornecedorNumerico.Checked = true
Me.optFornecedorNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optFornecedorNumerico.ForeColor = System.Drawing.SystemColors.ControlText
Me.optFornecedorNumerico.Location = New System.Drawing.Point(60, 22)
Me.optFornecedorNumerico.Name = "optFornecedorNumerico"
Me.optFornecedorNumerico.Size = New System.Drawing.Size(77, 18)
Me.optFornecedorNumerico.TabIndex = 0
Me.optFornecedorNumerico.TabStop = true
Me.optFornecedorNumerico.Text = "Nu&mérico"
Me.optFornecedorNumerico.UseVisualStyleBackColor = false
'
'Frame3D1
'
Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoNumerico)
Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoAlfabetico)
Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Frame3D1.Location = New System.Drawing.Point(0, 14)
Me.Frame3D1.Name = "Frame3D1"
Me.Frame3D1.Size = New System.Drawing.Size(294, 46)
Me.Frame3D1.TabIndex = 0
Me.Frame3D1.TabStop = false
Me.Frame3D1.Text = "Almoxarifado"
'
'optAlmoxarifadoNumerico
'
Me.optAlmoxarifadoNumerico.BackColor = System.Drawing.SystemColors.Control
Me.optAlmoxarifadoNumerico.Checked = true
Me.optAlmoxarifadoNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optAlmoxarifadoNumerico.ForeColor = System.Drawing.SystemColors.ControlText
Me.optAlmoxarifadoNumerico.Location = New System.Drawing.Point(56, 21)
Me.optAlmoxarifadoNumerico.Name = "optAlmoxarifadoNumerico"
Me.optAlmoxarifadoNumerico.Size = New System.Drawing.Size(75, 18)
Me.optAlmoxarifadoNumerico.TabIndex = 0
Me.optAlmoxarifadoNumerico.TabStop = true
Me.optAlmoxarifadoNumerico.Text = "&Numérico"
Me.optAlmoxarifadoNumerico.UseVisualStyleBackColor = false
'
'optAlmoxarifadoAlfabetico
'
Me.optAlmoxarifadoAlfabetico.BackColor = System.Drawing.SystemColors.Control
Me.optAlmoxarifadoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
Me.optAlmoxarifadoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
Me.optAlmoxarifadoAlfabetico.Location = New System.Drawing.Point(152, 21)
Me.optAlmoxarifadoAlfabetico.Name = "optAlmoxarifadoAlfabetico"
Me.optAlmoxarifadoAlfabetico.Size = New System.Drawing.Size(77, 18)
Me.optAlmoxarifadoAlfabetico.TabIndex = 1
Me.optAlmoxarifadoAlfabetico.TabStop = true
Me.optAlmoxarifadoAlfabetico.Text = "Alfa&bético"
Me.optAlmoxarifadoAlfabetico.UseVisualStyleBackColor = false
'
'frmRelatorioNotaCompra
'
Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
Me.CancelButton = Me.sbbButtonBar
Me.ClientSize = New System.Drawing.Size(625, 495)
Me.Controls.Add(Me.sbbButtonBar)
Me.Controls.Add(Me.fraMaterial)
Me.Controls.Add(Me.Frame3D8)
Me.Controls.Add(Me.Frame3D5)
Me.Controls.Add(Me.Frame3D7)
Me.Controls.Add(Me.Frame3D3)
Me.Controls.Add(Me.Frame3D6)
Me.Controls.Add(Me.Frame3D4)
Me.Controls.Add(Me.Panel3D1)
Me.HelpContextID = 404040000
Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
Me.KeyPreview = true
Me.Location = New System.Drawing.Point(421, 177)
Me.MaxButton = false
Me.MDIChild = true
Me.Name = "frmRelatorioNotaCompra"
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Text = "Nota de Compra "
Me.fraMaterial.ResumeLayout(false)
Me.Frame3D8.ResumeLayout(false)
Me.Frame3D5.ResumeLayout(false)
Me.Frame3D7.ResumeLayout(false)
CType(Me.txtnrNota,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.txtnrSerie,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.mskNrNFe,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.mskNrNFSe,System.ComponentModel.ISupportInitialize).EndInit
Me.Frame3D3.ResumeLayout(false)
CType(Me.mskcdCategoria,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.mskcdFornecedor,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.mskcdAlmoxarifado,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.txtnrEmpenho,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.mskUnidadeGestora,System.ComponentModel.ISupportInitialize).EndInit
Me.Frame3D6.ResumeLayout(false)
Me.Frame3D4.ResumeLayout(false)
CType(Me.mskdtInicial,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.mskdtFinal,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
CType(Me.Panel3D1,System.ComponentModel.ISupportInitialize).EndInit
Me.Panel3D1.ResumeLayout(false)
Me.Frame3D2.ResumeLayout(false)
Me.Frame3D1.ResumeLayout(false)
Me.ResumeLayout(false)

End Sub

End Class
