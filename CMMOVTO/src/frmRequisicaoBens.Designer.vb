<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequisicaoBens
    Inherits SUControls.SUForm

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
        Me.components = New System.ComponentModel.Container()
        Dim trgProduto_L01 As New SUControls.SUGridLayout()
        Dim trgProduto_L01C01 As New SUControls.SUGridColumn()
        Dim trgProduto_L01C02 As New SUControls.SUGridColumn()
        Dim trgProduto_L01C03 As New SUControls.SUGridColumn()
        Dim trgProduto_L01C04 As New SUControls.SUGridColumn()
        Dim sbbButtonBar_B01 As New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B03 As New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B04 As New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRequisicaoBens))
        Me.PicPrincipal = New SUControls.SUTab()
        Me.PicPrincipal_TabPage0 = New System.Windows.Forms.TabPage()
        Me.PicItem = New SUControls.SUPictureBox()
        Me.mskcdProduto = New SUControls.SUMask()
        Me.txtqtdePedida = New SUControls.SUMask()
        Me.trgProduto = New SUControls.SUGrid()
        Me.lbldaProduto = New SUControls.SULabel()
        Me.lblDsUnidade = New SUControls.SULabel()
        Me.Label3 = New SUControls.SULabel()
        Me.PicPrincipal_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picObs = New SUControls.SUPictureBox()
        Me.txtObservacao = New SUControls.SUMask()
        Me.picResto = New SUControls.SUPictureBox()
        Me.mskcdLocalReduzido = New SUControls.SUMask()
        Me.mskcdProjeto = New SUControls.SUMask()
        Me.lbldsLocal = New SUControls.SULabel()
        Me.lbldsProjeto = New SUControls.SULabel()
        Me.txtnrRequisicao = New SUControls.SUMask()
        Me.mskdtEmissao = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.PicPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicPrincipal.SuspendLayout()
        Me.PicPrincipal_TabPage0.SuspendLayout()
        CType(Me.PicItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicItem.SuspendLayout()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicPrincipal_TabPage1.SuspendLayout()
        CType(Me.picObs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picObs.SuspendLayout()
        CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicPrincipal
        '
        Me.PicPrincipal.Controls.Add(Me.PicPrincipal_TabPage0)
        Me.PicPrincipal.Controls.Add(Me.PicPrincipal_TabPage1)
        Me.PicPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicPrincipal.ItemSize = New System.Drawing.Size(62, 20)
        Me.PicPrincipal.Location = New System.Drawing.Point(4, 144)
        Me.PicPrincipal.Multiline = True
        Me.PicPrincipal.Name = "PicPrincipal"
        Me.PicPrincipal.SelectedIndex = 0
        Me.PicPrincipal.ShowToolTips = True
        Me.PicPrincipal.Size = New System.Drawing.Size(567, 427)
        Me.PicPrincipal.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.PicPrincipal.Tab = CType(0, Short)
        Me.PicPrincipal.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.PicPrincipal.TabIndex = 5
        Me.PicPrincipal.TabMaxWidth = 0!
        Me.PicPrincipal.TabStop = False
        '
        'PicPrincipal_TabPage0
        '
        Me.PicPrincipal_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.PicPrincipal_TabPage0.Controls.Add(Me.PicItem)
        Me.PicPrincipal_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicPrincipal_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.PicPrincipal_TabPage0.Name = "PicPrincipal_TabPage0"
        Me.PicPrincipal_TabPage0.Size = New System.Drawing.Size(559, 399)
        Me.PicPrincipal_TabPage0.TabIndex = 0
        Me.PicPrincipal_TabPage0.Text = "Item"
        '
        'PicItem
        '
        Me.PicItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.PicItem.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.PicItem.Controls.Add(Me.mskcdProduto)
        Me.PicItem.Controls.Add(Me.txtqtdePedida)
        Me.PicItem.Controls.Add(Me.trgProduto)
        Me.PicItem.Controls.Add(Me.lbldaProduto)
        Me.PicItem.Controls.Add(Me.lblDsUnidade)
        Me.PicItem.Controls.Add(Me.Label3)
        Me.PicItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicItem.ForeColor = System.Drawing.SystemColors.Control
        Me.PicItem.Location = New System.Drawing.Point(4, 4)
        Me.PicItem.Name = "PicItem"
        Me.PicItem.Size = New System.Drawing.Size(549, 385)
        Me.PicItem.TabIndex = 0
        Me.PicItem.TabStop = False
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdProduto.Caption = "Código do Produto:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 6
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(32, 8)
        Me.mskcdProduto.MaxLength = 14
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdProduto.Size = New System.Drawing.Size(231, 20)
        Me.mskcdProduto.TabIndex = 0
        '
        'txtqtdePedida
        '
        Me.txtqtdePedida.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdePedida.Caption = "Quantidade Pedida:"
        Me.txtqtdePedida.ConsiderNullAsZero = False
        Me.txtqtdePedida.DataType = SUControls.SUMaskDataType.cmFloat
        Me.txtqtdePedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdePedida.HelpContextID = 7
        Me.txtqtdePedida.KeyPreview = True
        Me.txtqtdePedida.Location = New System.Drawing.Point(28, 49)
        Me.txtqtdePedida.Mask = "0"
        Me.txtqtdePedida.Name = "txtqtdePedida"
        Me.txtqtdePedida.Size = New System.Drawing.Size(214, 20)
        Me.txtqtdePedida.TabIndex = 4
        Me.txtqtdePedida.Tag = ""
        Me.txtqtdePedida.ThousandDelimiter = True
        '
        'trgProduto
        '
        Me.trgProduto.AutoRedraw = True
        Me.trgProduto.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProduto.KeyPreview = True
        trgProduto_L01C01.Alignment = SUControls.SUGridAlignment.Center
        trgProduto_L01C01.Header = "Código"
        trgProduto_L01C01.HeaderAlign = SUControls.SUGridAlignment.Left
        trgProduto_L01C01.Length = 10
        trgProduto_L01C01.Scrollbar = SUControls.SUGridScrollBar.None
        trgProduto_L01C01.VListStyle = 0
        trgProduto_L01C01.Width = 9
        trgProduto_L01C01.ZeroIsValid = False
        trgProduto_L01C02.Alignment = SUControls.SUGridAlignment.Left
        trgProduto_L01C02.Header = "Descrição do Produto"
        trgProduto_L01C02.HeaderAlign = SUControls.SUGridAlignment.Left
        trgProduto_L01C02.Length = 17
        trgProduto_L01C02.Scrollbar = SUControls.SUGridScrollBar.None
        trgProduto_L01C02.VListStyle = 0
        trgProduto_L01C02.Width = 47
        trgProduto_L01C02.ZeroIsValid = False
        trgProduto_L01C03.Alignment = SUControls.SUGridAlignment.Left
        trgProduto_L01C03.Header = "Unidade"
        trgProduto_L01C03.HeaderAlign = SUControls.SUGridAlignment.Left
        trgProduto_L01C03.Length = 0
        trgProduto_L01C03.Scrollbar = SUControls.SUGridScrollBar.None
        trgProduto_L01C03.VListStyle = 0
        trgProduto_L01C03.Width = 10
        trgProduto_L01C03.ZeroIsValid = False
        trgProduto_L01C04.Alignment = SUControls.SUGridAlignment.Center
        trgProduto_L01C04.DataType = SUControls.SUGridColumnDataType.cmFloat
        trgProduto_L01C04.Header = "Quant. Pedida"
        trgProduto_L01C04.HeaderAlign = SUControls.SUGridAlignment.Center
        trgProduto_L01C04.Length = 0
        trgProduto_L01C04.Scrollbar = SUControls.SUGridScrollBar.None
        trgProduto_L01C04.ThousandDelimiter = True
        trgProduto_L01C04.VListStyle = 0
        trgProduto_L01C04.Width = 17
        trgProduto_L01C04.ZeroIsValid = False
        trgProduto_L01.Columns.Add(trgProduto_L01C01)
        trgProduto_L01.Columns.Add(trgProduto_L01C02)
        trgProduto_L01.Columns.Add(trgProduto_L01C03)
        trgProduto_L01.Columns.Add(trgProduto_L01C04)
        Me.trgProduto.Layouts.Add(trgProduto_L01)
        Me.trgProduto.LineInsertType = SUControls.SUGridLineInsertType.cmbPlacement
        Me.trgProduto.Location = New System.Drawing.Point(3, 71)
        Me.trgProduto.Name = "trgProduto"
        Me.trgProduto.RemoveEmptyRowOnExit = True
        Me.trgProduto.Size = New System.Drawing.Size(541, 304)
        Me.trgProduto.TabIndex = 5
        '
        'lbldaProduto
        '
        Me.lbldaProduto.BackColor = System.Drawing.Color.Blue
        Me.lbldaProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaProduto.Location = New System.Drawing.Point(268, 13)
        Me.lbldaProduto.Name = "lbldaProduto"
        Me.lbldaProduto.Size = New System.Drawing.Size(247, 13)
        Me.lbldaProduto.TabIndex = 1
        '
        'lblDsUnidade
        '
        Me.lblDsUnidade.BackColor = System.Drawing.SystemColors.Control
        Me.lblDsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsUnidade.Location = New System.Drawing.Point(133, 30)
        Me.lblDsUnidade.Name = "lblDsUnidade"
        Me.lblDsUnidade.Size = New System.Drawing.Size(381, 17)
        Me.lblDsUnidade.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(19, 31)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(113, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Unidade de Medida:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PicPrincipal_TabPage1
        '
        Me.PicPrincipal_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.PicPrincipal_TabPage1.Controls.Add(Me.picObs)
        Me.PicPrincipal_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicPrincipal_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.PicPrincipal_TabPage1.Name = "PicPrincipal_TabPage1"
        Me.PicPrincipal_TabPage1.Size = New System.Drawing.Size(559, 399)
        Me.PicPrincipal_TabPage1.TabIndex = 1
        Me.PicPrincipal_TabPage1.Text = "Observação"
        '
        'picObs
        '
        Me.picObs.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.picObs.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picObs.Controls.Add(Me.txtObservacao)
        Me.picObs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picObs.ForeColor = System.Drawing.SystemColors.Control
        Me.picObs.Location = New System.Drawing.Point(4, 4)
        Me.picObs.Name = "picObs"
        Me.picObs.Size = New System.Drawing.Size(561, 173)
        Me.picObs.TabIndex = 8
        Me.picObs.TabStop = False
        '
        'txtObservacao
        '
        Me.txtObservacao.Caption = "Observação:"
        Me.txtObservacao.ConsiderNullAsZero = False
        Me.txtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.HelpContextID = 8
        Me.txtObservacao.KeyPreview = True
        Me.txtObservacao.Location = New System.Drawing.Point(8, 32)
        Me.txtObservacao.MaxLength = 400
        Me.txtObservacao.MultiLine = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(542, 121)
        Me.txtObservacao.TabIndex = 9
        '
        'picResto
        '
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picResto.Controls.Add(Me.mskcdLocalReduzido)
        Me.picResto.Controls.Add(Me.mskcdProjeto)
        Me.picResto.Controls.Add(Me.lbldsLocal)
        Me.picResto.Controls.Add(Me.lbldsProjeto)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(-1, 91)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(568, 47)
        Me.picResto.TabIndex = 4
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdLocalReduzido.Caption = "Órgão Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.cmFloat
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 4
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(24, 0)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(188, 20)
        Me.mskcdLocalReduzido.TabIndex = 0
        '
        'mskcdProjeto
        '
        Me.mskcdProjeto.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdProjeto.Caption = "Projeto:"
        Me.mskcdProjeto.ConsiderNullAsZero = False
        Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.cmFloat
        Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProjeto.HelpButton = True
        Me.mskcdProjeto.HelpContextID = 5
        Me.mskcdProjeto.KeyPreview = True
        Me.mskcdProjeto.Location = New System.Drawing.Point(84, 26)
        Me.mskcdProjeto.Mask = "####"
        Me.mskcdProjeto.Name = "mskcdProjeto"
        Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdProjeto.Size = New System.Drawing.Size(102, 20)
        Me.mskcdProjeto.TabIndex = 2
        '
        'lbldsLocal
        '
        Me.lbldsLocal.BackColor = System.Drawing.Color.Blue
        Me.lbldsLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocal.Location = New System.Drawing.Point(214, 4)
        Me.lbldsLocal.Name = "lbldsLocal"
        Me.lbldsLocal.Size = New System.Drawing.Size(294, 13)
        Me.lbldsLocal.TabIndex = 1
        '
        'lbldsProjeto
        '
        Me.lbldsProjeto.BackColor = System.Drawing.Color.Blue
        Me.lbldsProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsProjeto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsProjeto.Location = New System.Drawing.Point(188, 30)
        Me.lbldsProjeto.Name = "lbldsProjeto"
        Me.lbldsProjeto.Size = New System.Drawing.Size(323, 13)
        Me.lbldsProjeto.TabIndex = 3
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtnrRequisicao.Caption = "Número da Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.HelpContextID = 2
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(7, 67)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(300, 20)
        Me.txtnrRequisicao.TabIndex = 2
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.cmDate
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.HelpContextID = 3
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(324, 67)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 3
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.cmDate
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 1
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(23, 43)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtMovimento.Size = New System.Drawing.Size(183, 20)
        Me.mskdtMovimento.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "G"
        sbbButtonBar_B01.[Default] = True
        sbbButtonBar_B01.Enabled = False
        sbbButtonBar_B01.Text = "Grava"
        sbbButtonBar_B02.AccessKey = "E"
        sbbButtonBar_B02.[Default] = True
        sbbButtonBar_B02.Enabled = False
        sbbButtonBar_B02.Text = "Exclui"
        sbbButtonBar_B03.AccessKey = "I"
        sbbButtonBar_B03.[Default] = True
        sbbButtonBar_B03.Text = "Imprime"
        sbbButtonBar_B04.AccessKey = "L"
        sbbButtonBar_B04.CausesValidation = False
        sbbButtonBar_B04.[Default] = True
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(573, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'frmRequisicaoBens
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(573, 572)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.PicPrincipal)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.txtnrRequisicao)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.HelpContextID = 202010200
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(291, 71)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRequisicaoBens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Requisição de Bens Patrimoniais"
        CType(Me.PicPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicPrincipal.ResumeLayout(False)
        Me.PicPrincipal_TabPage0.ResumeLayout(False)
        CType(Me.PicItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicItem.ResumeLayout(False)
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicPrincipal_TabPage1.ResumeLayout(False)
        CType(Me.picObs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picObs.ResumeLayout(False)
        CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents PicPrincipal As SUControls.SUTab
    Public WithEvents PicPrincipal_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents PicItem As SUControls.SUPictureBox
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents txtqtdePedida As SUControls.SUMask
    Public WithEvents trgProduto As SUControls.SUGrid
    Public trgProduto_L01 As SUControls.SUGridLayout
    Public trgProduto_L01C01 As SUControls.SUGridColumn
    Public trgProduto_L01C02 As SUControls.SUGridColumn
    Public trgProduto_L01C03 As SUControls.SUGridColumn
    Public trgProduto_L01C04 As SUControls.SUGridColumn
    Public WithEvents lbldaProduto As SUControls.SULabel
    Public WithEvents lblDsUnidade As SUControls.SULabel
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents PicPrincipal_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picObs As SUControls.SUPictureBox
    Public WithEvents txtObservacao As SUControls.SUMask
    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents lbldsLocal As SUControls.SULabel
    Public WithEvents lbldsProjeto As SUControls.SULabel
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
End Class
