<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNota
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn17 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1442 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1443 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1444 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1445 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1446 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1448 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1449 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1450 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1452 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridLayout3 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1440 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1441 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1447 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1451 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1453 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1454 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1455 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1456 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridLayout4 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1457 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1458 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1459 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1460 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn1461 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNota))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton5 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.chkConferenciaNota = New SUControls.SUCheckBox()
        Me.SSTabNota = New SUControls.SUTab()
        Me.SSTabNota_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picPagina1 = New SUControls.SUPictureBox()
        Me.picAutorizacao = New SUControls.SUPictureBox()
        Me.mskNrAutorizacao = New SUControls.SUMask()
        Me.mskAnoAutorizacao = New SUControls.SUMask()
        Me.chkCarregaItens = New SUControls.SUCheckBox()
        Me.trgPedido = New SUControls.SUGrid()
        Me.txtnrPedido = New SUControls.SUMask()
        Me.SSTabNota_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picPagina2 = New SUControls.SUPictureBox()
        Me.chkinDesconto = New SUControls.SUCheckBox()
        Me.mskcdFabricante = New SUControls.SUMask()
        Me.txtnrEmpenho = New SUControls.SUMask()
        Me.txtPerIPI = New SUControls.SUMask()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.txtvlPrecoUnitario = New SUControls.SUMask()
        Me.txtqtdeMaterial = New SUControls.SUMask()
        Me.Label2 = New SUControls.SULabel()
        Me.txtsgUnidade = New SUControls.SULabel()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.Label23 = New SUControls.SULabel()
        Me.Label27 = New SUControls.SULabel()
        Me.lblTipoAcesso = New SUControls.SULabel()
        Me.chkFoco = New System.Windows.Forms.CheckBox()
        Me.SSTabNota_TabPage2 = New System.Windows.Forms.TabPage()
        Me.picPagina3 = New SUControls.SUPictureBox()
        Me.trgProcesso = New SUControls.SUGrid()
        Me.SSTabNota_TabPage3 = New System.Windows.Forms.TabPage()
        Me.picPagina4 = New SUControls.SUPictureBox()
        Me.txtVlArredondamentoNota = New SUControls.SUMask()
        Me.txtvlTotalProduto = New SUControls.SUMask()
        Me.txtvlDesconto = New SUControls.SUMask()
        Me.txtvlIPI = New SUControls.SUMask()
        Me.txtvlFrete = New SUControls.SUMask()
        Me.txtvlDespesa = New SUControls.SUMask()
        Me.txtvlTotalNota = New SUControls.SUMask()
        Me.txtvlBaseDesconto = New SUControls.SUMask()
        Me.txtvlBaseIPI = New SUControls.SUMask()
        Me.mskVlTotalLiquidado = New SUControls.SUMask()
        Me.SSTabNota_TabPage4 = New System.Windows.Forms.TabPage()
        Me.picPagina5 = New SUControls.SUPictureBox()
        Me.chkAplicacaoImediata = New SUControls.SUCheckBox()
        Me.picDadosAplicacaoImediata = New SUControls.SUPictureBox()
        Me.txtnrPedidoAplicacao = New SUControls.SUMask()
        Me.trgAplicacaoImediata = New SUControls.SUGrid()
        Me.mskcdProjeto = New SUControls.SUMask()
        Me.mskcdLocalReduzido = New SUControls.SUMask()
        Me.txtnrRequisicao = New SUControls.SUMask()
        Me.txtnrRecibo = New SUControls.SUMask()
        Me.mskData = New SUControls.SUMask()
        Me.mskcdFornecedor = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.msknrNota = New SUControls.SUMask()
        Me.txtnrSerie = New SUControls.SUMask()
        Me.mskcdCFOP = New SUControls.SUMask()
        Me.mskdtEmissao = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.mskNrOrdem = New SUControls.SUMask()
        Me.mskNrNFe = New SUControls.SUMask()
        Me.cmdCadFornecedor = New SUControls.SUFocuslessButton()
        CType(Me.SSTabNota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTabNota.SuspendLayout()
        Me.SSTabNota_TabPage0.SuspendLayout()
        CType(Me.picPagina1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina1.SuspendLayout()
        CType(Me.picAutorizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picAutorizacao.SuspendLayout()
        CType(Me.mskNrAutorizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskAnoAutorizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTabNota_TabPage1.SuspendLayout()
        CType(Me.picPagina2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina2.SuspendLayout()
        CType(Me.mskcdFabricante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrEmpenho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPerIPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlPrecoUnitario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTabNota_TabPage2.SuspendLayout()
        CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina3.SuspendLayout()
        CType(Me.trgProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTabNota_TabPage3.SuspendLayout()
        CType(Me.picPagina4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina4.SuspendLayout()
        CType(Me.txtVlArredondamentoNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlTotalProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlDesconto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlIPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlFrete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlDespesa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlTotalNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlBaseDesconto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlBaseIPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskVlTotalLiquidado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTabNota_TabPage4.SuspendLayout()
        CType(Me.picPagina5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina5.SuspendLayout()
        CType(Me.picDadosAplicacaoImediata, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picDadosAplicacaoImediata.SuspendLayout()
        CType(Me.txtnrPedidoAplicacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgAplicacaoImediata, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRecibo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrOrdem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrNFe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkConferenciaNota
        '
        Me.chkConferenciaNota.BackColor = System.Drawing.SystemColors.Control
        Me.chkConferenciaNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkConferenciaNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkConferenciaNota.HelpContextID = 54
        Me.chkConferenciaNota.Location = New System.Drawing.Point(94, 144)
        Me.chkConferenciaNota.Name = "chkConferenciaNota"
        Me.chkConferenciaNota.Size = New System.Drawing.Size(149, 18)
        Me.chkConferenciaNota.TabIndex = 10
        Me.chkConferenciaNota.Text = "&Necessita conferência"
        Me.chkConferenciaNota.UseVisualStyleBackColor = False
        '
        'SSTabNota
        '
        Me.SSTabNota.Controls.Add(Me.SSTabNota_TabPage0)
        Me.SSTabNota.Controls.Add(Me.SSTabNota_TabPage1)
        Me.SSTabNota.Controls.Add(Me.SSTabNota_TabPage2)
        Me.SSTabNota.Controls.Add(Me.SSTabNota_TabPage3)
        Me.SSTabNota.Controls.Add(Me.SSTabNota_TabPage4)
        Me.SSTabNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabNota.ItemSize = New System.Drawing.Size(62, 20)
        Me.SSTabNota.Location = New System.Drawing.Point(6, 165)
        Me.SSTabNota.Multiline = True
        Me.SSTabNota.Name = "SSTabNota"
        Me.SSTabNota.SelectedIndex = 0
        Me.SSTabNota.ShowToolTips = True
        Me.SSTabNota.Size = New System.Drawing.Size(844, 422)
        Me.SSTabNota.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.SSTabNota.Tab = 0
        Me.SSTabNota.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.SSTabNota.TabIndex = 11
        Me.SSTabNota.TabMaxWidth = 0.0!
        '
        'SSTabNota_TabPage0
        '
        Me.SSTabNota_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.SSTabNota_TabPage0.Controls.Add(Me.picPagina1)
        Me.SSTabNota_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabNota_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.SSTabNota_TabPage0.Name = "SSTabNota_TabPage0"
        Me.SSTabNota_TabPage0.Size = New System.Drawing.Size(836, 394)
        Me.SSTabNota_TabPage0.TabIndex = 0
        Me.SSTabNota_TabPage0.Text = "Pedido"
        '
        'picPagina1
        '
        Me.picPagina1.AutoRedraw = True
        Me.picPagina1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picPagina1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picPagina1.Controls.Add(Me.picAutorizacao)
        Me.picPagina1.Controls.Add(Me.chkCarregaItens)
        Me.picPagina1.Controls.Add(Me.trgPedido)
        Me.picPagina1.Controls.Add(Me.txtnrPedido)
        Me.picPagina1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina1.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina1.Location = New System.Drawing.Point(8, 4)
        Me.picPagina1.Name = "picPagina1"
        Me.picPagina1.Size = New System.Drawing.Size(825, 392)
        Me.picPagina1.TabIndex = 0
        '
        'picAutorizacao
        '
        Me.picAutorizacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picAutorizacao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picAutorizacao.Controls.Add(Me.mskNrAutorizacao)
        Me.picAutorizacao.Controls.Add(Me.mskAnoAutorizacao)
        Me.picAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picAutorizacao.ForeColor = System.Drawing.SystemColors.Control
        Me.picAutorizacao.Location = New System.Drawing.Point(474, 4)
        Me.picAutorizacao.Name = "picAutorizacao"
        Me.picAutorizacao.Size = New System.Drawing.Size(237, 25)
        Me.picAutorizacao.TabIndex = 2
        '
        'mskNrAutorizacao
        '
        Me.mskNrAutorizacao.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskNrAutorizacao.ConsiderNullAsZero = False
        Me.mskNrAutorizacao.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskNrAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrAutorizacao.HelpButton = True
        Me.mskNrAutorizacao.HelpContextID = 51
        Me.mskNrAutorizacao.KeyPreview = True
        Me.mskNrAutorizacao.Location = New System.Drawing.Point(162, 4)
        Me.mskNrAutorizacao.Mask = "#######"
        Me.mskNrAutorizacao.Name = "mskNrAutorizacao"
        Me.mskNrAutorizacao.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskNrAutorizacao.Size = New System.Drawing.Size(75, 20)
        Me.mskNrAutorizacao.TabIndex = 3
        '
        'mskAnoAutorizacao
        '
        Me.mskAnoAutorizacao.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskAnoAutorizacao.Caption = "Autorização de Compra:"
        Me.mskAnoAutorizacao.ConsiderNullAsZero = False
        Me.mskAnoAutorizacao.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskAnoAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAnoAutorizacao.HelpContextID = 51
        Me.mskAnoAutorizacao.KeyPreview = True
        Me.mskAnoAutorizacao.Location = New System.Drawing.Point(0, 4)
        Me.mskAnoAutorizacao.Mask = "####"
        Me.mskAnoAutorizacao.Name = "mskAnoAutorizacao"
        Me.mskAnoAutorizacao.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskAnoAutorizacao.Size = New System.Drawing.Size(159, 20)
        Me.mskAnoAutorizacao.TabIndex = 0
        '
        'chkCarregaItens
        '
        Me.chkCarregaItens.BackColor = System.Drawing.SystemColors.Control
        Me.chkCarregaItens.Checked = True
        Me.chkCarregaItens.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCarregaItens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCarregaItens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCarregaItens.HelpContextID = 70
        Me.chkCarregaItens.Location = New System.Drawing.Point(8, 4)
        Me.chkCarregaItens.Name = "chkCarregaItens"
        Me.chkCarregaItens.Size = New System.Drawing.Size(95, 18)
        Me.chkCarregaItens.TabIndex = 0
        Me.chkCarregaItens.Text = "&Carrega Itens"
        Me.chkCarregaItens.UseVisualStyleBackColor = False
        '
        'trgPedido
        '
        Me.trgPedido.AutoRedraw = True
        Me.trgPedido.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPedido.HelpContextID = 510
        Me.trgPedido.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1.Header = "Pedido"
        SuGridColumn1.Length = 14
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1.ToolTipType = SUControls.SUGridToolTipType.sugtParent
        SuGridColumn1.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1.Width = 12
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn3.Header = "Data"
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn3.ToolTipType = SUControls.SUGridToolTipType.sugtParent
        SuGridColumn3.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn3.Width = 10
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn7.Header = "Requisição"
        SuGridColumn7.Length = 0
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn7.ToolTipType = SUControls.SUGridToolTipType.sugtParent
        SuGridColumn7.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn7.Width = 13
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn10.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn10.Header = "Material"
        SuGridColumn10.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn10.Length = 0
        SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn10.ToolTipType = SUControls.SUGridToolTipType.sugtParent
        SuGridColumn10.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn10.Width = 40
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn11.Header = "Quant. Pedida"
        SuGridColumn11.Length = 0
        SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn11.ToolTipType = SUControls.SUGridToolTipType.sugtParent
        SuGridColumn11.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn11.Width = 18
        SuGridColumn11.ZeroIsValid = False
        SuGridColumn14.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn14.Header = "Cancelada"
        SuGridColumn14.HeaderAlign = SUControls.SUGridAlignment.sugaRight
        SuGridColumn14.Length = 0
        SuGridColumn14.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn14.ToolTipType = SUControls.SUGridToolTipType.sugtParent
        SuGridColumn14.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn14.Width = 18
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn17.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn17.Header = "Pendente"
        SuGridColumn17.HeaderAlign = SUControls.SUGridAlignment.sugaRight
        SuGridColumn17.Length = 0
        SuGridColumn17.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn17.ToolTipType = SUControls.SUGridToolTipType.sugtParent
        SuGridColumn17.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn17.Width = 18
        SuGridColumn17.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        SuGridLayout1.Columns.Add(SuGridColumn10)
        SuGridLayout1.Columns.Add(SuGridColumn11)
        SuGridLayout1.Columns.Add(SuGridColumn14)
        SuGridLayout1.Columns.Add(SuGridColumn17)
        Me.trgPedido.Layouts.Add(SuGridLayout1)
        Me.trgPedido.LineInsertType = SUControls.SUGridLineInsertType.sugiAdd
        Me.trgPedido.Location = New System.Drawing.Point(9, 30)
        Me.trgPedido.Name = "trgPedido"
        Me.trgPedido.RemoveEmptyRowOnExit = True
        Me.trgPedido.Size = New System.Drawing.Size(813, 358)
        Me.trgPedido.TabIndex = 3
        Me.trgPedido.TabStop = False
        '
        'txtnrPedido
        '
        Me.txtnrPedido.Caption = "Núm.do Pedido:"
        Me.txtnrPedido.ConsiderNullAsZero = False
        Me.txtnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrPedido.HelpButton = True
        Me.txtnrPedido.HelpContextID = 8
        Me.txtnrPedido.KeyPreview = True
        Me.txtnrPedido.Location = New System.Drawing.Point(162, 4)
        Me.txtnrPedido.MaxLength = 15
        Me.txtnrPedido.Name = "txtnrPedido"
        Me.txtnrPedido.Size = New System.Drawing.Size(204, 20)
        Me.txtnrPedido.TabIndex = 1
        Me.txtnrPedido.Text = "123456789012345"
        '
        'SSTabNota_TabPage1
        '
        Me.SSTabNota_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.SSTabNota_TabPage1.Controls.Add(Me.picPagina2)
        Me.SSTabNota_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabNota_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.SSTabNota_TabPage1.Name = "SSTabNota_TabPage1"
        Me.SSTabNota_TabPage1.Size = New System.Drawing.Size(836, 394)
        Me.SSTabNota_TabPage1.TabIndex = 1
        Me.SSTabNota_TabPage1.Text = "Material"
        '
        'picPagina2
        '
        Me.picPagina2.AutoRedraw = True
        Me.picPagina2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.picPagina2.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picPagina2.Controls.Add(Me.chkinDesconto)
        Me.picPagina2.Controls.Add(Me.mskcdFabricante)
        Me.picPagina2.Controls.Add(Me.txtnrEmpenho)
        Me.picPagina2.Controls.Add(Me.txtPerIPI)
        Me.picPagina2.Controls.Add(Me.trgMaterial)
        Me.picPagina2.Controls.Add(Me.mskcdMaterial)
        Me.picPagina2.Controls.Add(Me.txtvlPrecoUnitario)
        Me.picPagina2.Controls.Add(Me.txtqtdeMaterial)
        Me.picPagina2.Controls.Add(Me.Label2)
        Me.picPagina2.Controls.Add(Me.txtsgUnidade)
        Me.picPagina2.Controls.Add(Me.lbldaMaterial)
        Me.picPagina2.Controls.Add(Me.Label23)
        Me.picPagina2.Controls.Add(Me.Label27)
        Me.picPagina2.Controls.Add(Me.lblTipoAcesso)
        Me.picPagina2.Controls.Add(Me.chkFoco)
        Me.picPagina2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina2.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina2.Location = New System.Drawing.Point(8, 4)
        Me.picPagina2.Name = "picPagina2"
        Me.picPagina2.Size = New System.Drawing.Size(825, 389)
        Me.picPagina2.TabIndex = 54
        '
        'chkinDesconto
        '
        Me.chkinDesconto.BackColor = System.Drawing.SystemColors.Control
        Me.chkinDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinDesconto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinDesconto.HelpContextID = 24
        Me.chkinDesconto.Location = New System.Drawing.Point(710, 87)
        Me.chkinDesconto.Name = "chkinDesconto"
        Me.chkinDesconto.Size = New System.Drawing.Size(112, 18)
        Me.chkinDesconto.TabIndex = 12
        Me.chkinDesconto.Text = "&Incide Desconto"
        Me.chkinDesconto.UseVisualStyleBackColor = False
        '
        'mskcdFabricante
        '
        Me.mskcdFabricante.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskcdFabricante.Caption = "Fabricante:"
        Me.mskcdFabricante.ConsiderNullAsZero = False
        Me.mskcdFabricante.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskcdFabricante.DescriptionLength = 45
        Me.mskcdFabricante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFabricante.HelpButton = True
        Me.mskcdFabricante.HelpContextID = 50
        Me.mskcdFabricante.KeyPreview = True
        Me.mskcdFabricante.Location = New System.Drawing.Point(12, 56)
        Me.mskcdFabricante.Mask = "#####"
        Me.mskcdFabricante.Name = "mskcdFabricante"
        Me.mskcdFabricante.Size = New System.Drawing.Size(669, 21)
        Me.mskcdFabricante.TabIndex = 8
        '
        'txtnrEmpenho
        '
        Me.txtnrEmpenho.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtnrEmpenho.Caption = "Empenho:"
        Me.txtnrEmpenho.ConsiderNullAsZero = False
        Me.txtnrEmpenho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrEmpenho.HelpButton = True
        Me.txtnrEmpenho.HelpContextID = 7
        Me.txtnrEmpenho.KeyPreview = True
        Me.txtnrEmpenho.Location = New System.Drawing.Point(20, 4)
        Me.txtnrEmpenho.Name = "txtnrEmpenho"
        Me.txtnrEmpenho.RejectedCharacters = " "
        Me.txtnrEmpenho.Size = New System.Drawing.Size(169, 21)
        Me.txtnrEmpenho.TabIndex = 0
        '
        'txtPerIPI
        '
        Me.txtPerIPI.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtPerIPI.Caption = "% IPI:"
        Me.txtPerIPI.ConsiderNullAsZero = False
        Me.txtPerIPI.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtPerIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPerIPI.HelpContextID = 23
        Me.txtPerIPI.KeyPreview = True
        Me.txtPerIPI.Location = New System.Drawing.Point(497, 83)
        Me.txtPerIPI.Mask = "#0,00"
        Me.txtPerIPI.Name = "txtPerIPI"
        Me.txtPerIPI.Size = New System.Drawing.Size(89, 20)
        Me.txtPerIPI.TabIndex = 11
        Me.txtPerIPI.Tag = ""
        Me.txtPerIPI.ThousandDelimiter = True
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.HelpContextID = 520
        Me.trgMaterial.KeyPreview = True
        SuGridColumn1442.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1442.FetchAttributes = True
        SuGridColumn1442.Header = "Código"
        SuGridColumn1442.HeaderAlign = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1442.Length = 10
        SuGridColumn1442.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1442.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1442.Width = 9
        SuGridColumn1442.ZeroIsValid = False
        SuGridColumn1443.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1443.Header = "Descrição do Material"
        SuGridColumn1443.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1443.Length = 17
        SuGridColumn1443.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1443.ToolTipType = SUControls.SUGridToolTipType.sugtParent
        SuGridColumn1443.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1443.Width = 38
        SuGridColumn1443.ZeroIsValid = False
        SuGridColumn1444.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1444.ColumnType = SUControls.SUGridColumnType.sugtText
        SuGridColumn1444.Header = "Unid."
        SuGridColumn1444.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1444.Length = 0
        SuGridColumn1444.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1444.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1444.Width = 6
        SuGridColumn1444.ZeroIsValid = False
        SuGridColumn1445.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1445.Header = "Empenho"
        SuGridColumn1445.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1445.HelpButton = True
        SuGridColumn1445.Length = 0
        SuGridColumn1445.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1445.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1445.Width = 11
        SuGridColumn1445.ZeroIsValid = False
        SuGridColumn1446.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1446.Header = "Quant."
        SuGridColumn1446.Length = 0
        SuGridColumn1446.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1446.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1446.ZeroIsValid = False
        SuGridColumn1448.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1448.Header = "Preço Unitário"
        SuGridColumn1448.Length = 0
        SuGridColumn1448.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1448.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1448.Width = 14
        SuGridColumn1448.ZeroIsValid = False
        SuGridColumn1449.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1449.Header = "Preço Total"
        SuGridColumn1449.Length = 0
        SuGridColumn1449.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1449.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1449.Width = 18
        SuGridColumn1449.ZeroIsValid = False
        SuGridColumn1450.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1450.Header = "% IPI"
        SuGridColumn1450.Length = 0
        SuGridColumn1450.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1450.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1450.Width = 7
        SuGridColumn1450.ZeroIsValid = False
        SuGridColumn1452.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1452.ColumnType = SUControls.SUGridColumnType.sugtText
        SuGridColumn1452.Header = "Desc."
        SuGridColumn1452.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1452.Length = 0
        SuGridColumn1452.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1452.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1452.Width = 9
        SuGridColumn1452.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn1442)
        SuGridLayout2.Columns.Add(SuGridColumn1443)
        SuGridLayout2.Columns.Add(SuGridColumn1444)
        SuGridLayout2.Columns.Add(SuGridColumn1445)
        SuGridLayout2.Columns.Add(SuGridColumn1446)
        SuGridLayout2.Columns.Add(SuGridColumn1448)
        SuGridLayout2.Columns.Add(SuGridColumn1449)
        SuGridLayout2.Columns.Add(SuGridColumn1450)
        SuGridLayout2.Columns.Add(SuGridColumn1452)
        Me.trgMaterial.Layouts.Add(SuGridLayout2)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.sugiAdd
        Me.trgMaterial.Location = New System.Drawing.Point(4, 115)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(818, 268)
        Me.trgMaterial.TabIndex = 14
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 19
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(244, 6)
        Me.mskcdMaterial.MaxLength = 14
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.RejectedCharacters = "!""#$%&'()*+,-./:;<=>?@[\]^_`{|}~"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskcdMaterial.Size = New System.Drawing.Size(181, 20)
        Me.mskcdMaterial.TabIndex = 1
        '
        'txtvlPrecoUnitario
        '
        Me.txtvlPrecoUnitario.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtvlPrecoUnitario.Caption = "Preço Unitário:"
        Me.txtvlPrecoUnitario.ConsiderNullAsZero = False
        Me.txtvlPrecoUnitario.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtvlPrecoUnitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlPrecoUnitario.HelpContextID = 22
        Me.txtvlPrecoUnitario.KeyPreview = True
        Me.txtvlPrecoUnitario.Location = New System.Drawing.Point(212, 84)
        Me.txtvlPrecoUnitario.Mask = "########0,0000"
        Me.txtvlPrecoUnitario.Name = "txtvlPrecoUnitario"
        Me.txtvlPrecoUnitario.Size = New System.Drawing.Size(190, 20)
        Me.txtvlPrecoUnitario.TabIndex = 10
        Me.txtvlPrecoUnitario.Tag = "N 9, 4"
        Me.txtvlPrecoUnitario.ThousandDelimiter = True
        '
        'txtqtdeMaterial
        '
        Me.txtqtdeMaterial.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtqtdeMaterial.Caption = "Quantidade:"
        Me.txtqtdeMaterial.ConsiderNullAsZero = False
        Me.txtqtdeMaterial.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtqtdeMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterial.HelpContextID = 21
        Me.txtqtdeMaterial.KeyPreview = True
        Me.txtqtdeMaterial.Location = New System.Drawing.Point(8, 84)
        Me.txtqtdeMaterial.Mask = "0"
        Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
        Me.txtqtdeMaterial.Size = New System.Drawing.Size(181, 21)
        Me.txtqtdeMaterial.TabIndex = 9
        Me.txtqtdeMaterial.Tag = ""
        Me.txtqtdeMaterial.ThousandDelimiter = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(707, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Unidade:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtsgUnidade
        '
        Me.txtsgUnidade.BackColor = System.Drawing.Color.Blue
        Me.txtsgUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsgUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtsgUnidade.Location = New System.Drawing.Point(754, 32)
        Me.txtsgUnidade.Name = "txtsgUnidade"
        Me.txtsgUnidade.Size = New System.Drawing.Size(55, 13)
        Me.txtsgUnidade.TabIndex = 7
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(76, 32)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(483, 13)
        Me.lbldaMaterial.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(12, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(62, 14)
        Me.Label23.TabIndex = 4
        Me.Label23.Text = "Descrição:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(530, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(63, 13)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Acesso por:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipoAcesso
        '
        Me.lblTipoAcesso.AutoSize = True
        Me.lblTipoAcesso.BackColor = System.Drawing.SystemColors.Control
        Me.lblTipoAcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcesso.Location = New System.Drawing.Point(618, 8)
        Me.lblTipoAcesso.Name = "lblTipoAcesso"
        Me.lblTipoAcesso.Size = New System.Drawing.Size(40, 13)
        Me.lblTipoAcesso.TabIndex = 3
        Me.lblTipoAcesso.Text = "Código"
        Me.lblTipoAcesso.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'chkFoco
        '
        Me.chkFoco.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.chkFoco.Location = New System.Drawing.Point(755, 111)
        Me.chkFoco.Name = "chkFoco"
        Me.chkFoco.Size = New System.Drawing.Size(68, 51)
        Me.chkFoco.TabIndex = 13
        Me.chkFoco.Text = "chkFoco"
        Me.chkFoco.UseVisualStyleBackColor = False
        '
        'SSTabNota_TabPage2
        '
        Me.SSTabNota_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.SSTabNota_TabPage2.Controls.Add(Me.picPagina3)
        Me.SSTabNota_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabNota_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.SSTabNota_TabPage2.Name = "SSTabNota_TabPage2"
        Me.SSTabNota_TabPage2.Size = New System.Drawing.Size(836, 394)
        Me.SSTabNota_TabPage2.TabIndex = 2
        Me.SSTabNota_TabPage2.Text = "Processos"
        '
        'picPagina3
        '
        Me.picPagina3.BackColor = System.Drawing.SystemColors.GrayText
        Me.picPagina3.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picPagina3.Controls.Add(Me.trgProcesso)
        Me.picPagina3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina3.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina3.Location = New System.Drawing.Point(4, 7)
        Me.picPagina3.Name = "picPagina3"
        Me.picPagina3.Size = New System.Drawing.Size(829, 390)
        Me.picPagina3.TabIndex = 66
        '
        'trgProcesso
        '
        Me.trgProcesso.AutoRedraw = True
        Me.trgProcesso.Editable = True
        Me.trgProcesso.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProcesso.HelpContextID = 540
        Me.trgProcesso.KeyPreview = True
        SuGridColumn1440.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1440.Header = "Pedido"
        SuGridColumn1440.Mask = "&&&&&"
        SuGridColumn1440.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1440.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1440.Width = 13
        SuGridColumn1440.ZeroIsValid = False
        SuGridColumn1441.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1441.Header = "Autorização"
        SuGridColumn1441.Mask = "&&&&&"
        SuGridColumn1441.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1441.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1441.Width = 13
        SuGridColumn1441.ZeroIsValid = False
        SuGridColumn1447.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1447.Header = "Material"
        SuGridColumn1447.Mask = "&&&&&"
        SuGridColumn1447.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1447.ToolTipType = SUControls.SUGridToolTipType.sugtParent
        SuGridColumn1447.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1447.Width = 31
        SuGridColumn1447.ZeroIsValid = False
        SuGridColumn1451.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1451.DataType = SUControls.SUGridColumnDataType.sugdtNumeric
        SuGridColumn1451.Header = "Quant."
        SuGridColumn1451.Length = 0
        SuGridColumn1451.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1451.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1451.Width = 16
        SuGridColumn1451.ZeroIsValid = False
        SuGridColumn1453.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1453.DataType = SUControls.SUGridColumnDataType.sugdtNumeric
        SuGridColumn1453.Editable = True
        SuGridColumn1453.Header = "Ano"
        SuGridColumn1453.Length = 0
        SuGridColumn1453.Mask = "####"
        SuGridColumn1453.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1453.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1453.Width = 6
        SuGridColumn1453.ZeroIsValid = False
        SuGridColumn1454.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1454.DataType = SUControls.SUGridColumnDataType.sugdtNumeric
        SuGridColumn1454.Editable = True
        SuGridColumn1454.Header = "Número"
        SuGridColumn1454.Length = 0
        SuGridColumn1454.Mask = "######"
        SuGridColumn1454.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1454.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1454.Width = 7
        SuGridColumn1454.ZeroIsValid = False
        SuGridColumn1455.Alignment = SUControls.SUGridAlignment.sugaRight
        SuGridColumn1455.DataType = SUControls.SUGridColumnDataType.sugdtNumeric
        SuGridColumn1455.Editable = True
        SuGridColumn1455.Header = "Nr.Modalidade"
        SuGridColumn1455.Length = 0
        SuGridColumn1455.Mask = "######"
        SuGridColumn1455.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1455.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1455.Width = 13
        SuGridColumn1455.ZeroIsValid = False
        SuGridColumn1456.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1456.Editable = True
        SuGridColumn1456.Header = "Modalidade"
        SuGridColumn1456.LeaveIfEmpty = True
        SuGridColumn1456.Length = 15
        SuGridColumn1456.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1456.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsUnion
        SuGridColumn1456.VListTranslate = True
        SuGridColumn1456.VListType = SUControls.SUGridVListType.sugvTEMMODAL
        SuGridColumn1456.Width = 24
        SuGridColumn1456.ZeroIsValid = False
        SuGridLayout3.Columns.Add(SuGridColumn1440)
        SuGridLayout3.Columns.Add(SuGridColumn1441)
        SuGridLayout3.Columns.Add(SuGridColumn1447)
        SuGridLayout3.Columns.Add(SuGridColumn1451)
        SuGridLayout3.Columns.Add(SuGridColumn1453)
        SuGridLayout3.Columns.Add(SuGridColumn1454)
        SuGridLayout3.Columns.Add(SuGridColumn1455)
        SuGridLayout3.Columns.Add(SuGridColumn1456)
        Me.trgProcesso.Layouts.Add(SuGridLayout3)
        Me.trgProcesso.LineInsertType = SUControls.SUGridLineInsertType.sugiAdd
        Me.trgProcesso.Location = New System.Drawing.Point(4, 6)
        Me.trgProcesso.Name = "trgProcesso"
        Me.trgProcesso.RemoveEmptyRowOnExit = True
        Me.trgProcesso.Size = New System.Drawing.Size(822, 376)
        Me.trgProcesso.TabIndex = 60
        Me.trgProcesso.UserLayout = False
        '
        'SSTabNota_TabPage3
        '
        Me.SSTabNota_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.SSTabNota_TabPage3.Controls.Add(Me.picPagina4)
        Me.SSTabNota_TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabNota_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.SSTabNota_TabPage3.Name = "SSTabNota_TabPage3"
        Me.SSTabNota_TabPage3.Size = New System.Drawing.Size(836, 394)
        Me.SSTabNota_TabPage3.TabIndex = 3
        Me.SSTabNota_TabPage3.Text = "Totais"
        '
        'picPagina4
        '
        Me.picPagina4.AutoRedraw = True
        Me.picPagina4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picPagina4.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picPagina4.Controls.Add(Me.txtVlArredondamentoNota)
        Me.picPagina4.Controls.Add(Me.txtvlTotalProduto)
        Me.picPagina4.Controls.Add(Me.txtvlDesconto)
        Me.picPagina4.Controls.Add(Me.txtvlIPI)
        Me.picPagina4.Controls.Add(Me.txtvlFrete)
        Me.picPagina4.Controls.Add(Me.txtvlDespesa)
        Me.picPagina4.Controls.Add(Me.txtvlTotalNota)
        Me.picPagina4.Controls.Add(Me.txtvlBaseDesconto)
        Me.picPagina4.Controls.Add(Me.txtvlBaseIPI)
        Me.picPagina4.Controls.Add(Me.mskVlTotalLiquidado)
        Me.picPagina4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina4.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina4.Location = New System.Drawing.Point(8, 4)
        Me.picPagina4.Name = "picPagina4"
        Me.picPagina4.Size = New System.Drawing.Size(673, 224)
        Me.picPagina4.TabIndex = 65
        '
        'txtVlArredondamentoNota
        '
        Me.txtVlArredondamentoNota.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtVlArredondamentoNota.Caption = "Valor de Arredondamento:"
        Me.txtVlArredondamentoNota.ConsiderNullAsZero = False
        Me.txtVlArredondamentoNota.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtVlArredondamentoNota.Enabled = False
        Me.txtVlArredondamentoNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlArredondamentoNota.HelpContextID = 14
        Me.txtVlArredondamentoNota.KeyPreview = True
        Me.txtVlArredondamentoNota.Location = New System.Drawing.Point(30, 152)
        Me.txtVlArredondamentoNota.Mask = "#########0,00"
        Me.txtVlArredondamentoNota.Name = "txtVlArredondamentoNota"
        Me.txtVlArredondamentoNota.Size = New System.Drawing.Size(273, 20)
        Me.txtVlArredondamentoNota.TabIndex = 32
        Me.txtVlArredondamentoNota.Tag = ""
        Me.txtVlArredondamentoNota.ThousandDelimiter = True
        '
        'txtvlTotalProduto
        '
        Me.txtvlTotalProduto.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtvlTotalProduto.Caption = "Total do Produto:"
        Me.txtvlTotalProduto.ConsiderNullAsZero = False
        Me.txtvlTotalProduto.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtvlTotalProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlTotalProduto.HelpContextID = 10
        Me.txtvlTotalProduto.KeyPreview = True
        Me.txtvlTotalProduto.Location = New System.Drawing.Point(70, 25)
        Me.txtvlTotalProduto.Mask = "#########0,00"
        Me.txtvlTotalProduto.Name = "txtvlTotalProduto"
        Me.txtvlTotalProduto.Size = New System.Drawing.Size(233, 20)
        Me.txtvlTotalProduto.TabIndex = 23
        Me.txtvlTotalProduto.Tag = ""
        Me.txtvlTotalProduto.ThousandDelimiter = True
        '
        'txtvlDesconto
        '
        Me.txtvlDesconto.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtvlDesconto.Caption = "Desconto:"
        Me.txtvlDesconto.ConsiderNullAsZero = False
        Me.txtvlDesconto.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtvlDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlDesconto.HelpContextID = 15
        Me.txtvlDesconto.KeyPreview = True
        Me.txtvlDesconto.Location = New System.Drawing.Point(449, 25)
        Me.txtvlDesconto.Mask = "#########0,00"
        Me.txtvlDesconto.Name = "txtvlDesconto"
        Me.txtvlDesconto.Size = New System.Drawing.Size(201, 20)
        Me.txtvlDesconto.TabIndex = 24
        Me.txtvlDesconto.Tag = ""
        Me.txtvlDesconto.ThousandDelimiter = True
        '
        'txtvlIPI
        '
        Me.txtvlIPI.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtvlIPI.Caption = "IPI:"
        Me.txtvlIPI.ConsiderNullAsZero = False
        Me.txtvlIPI.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtvlIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlIPI.HelpContextID = 11
        Me.txtvlIPI.KeyPreview = True
        Me.txtvlIPI.Location = New System.Drawing.Point(138, 56)
        Me.txtvlIPI.Mask = "#########0,00"
        Me.txtvlIPI.Name = "txtvlIPI"
        Me.txtvlIPI.Size = New System.Drawing.Size(165, 20)
        Me.txtvlIPI.TabIndex = 25
        Me.txtvlIPI.Tag = ""
        Me.txtvlIPI.ThousandDelimiter = True
        '
        'txtvlFrete
        '
        Me.txtvlFrete.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtvlFrete.Caption = "Frete:"
        Me.txtvlFrete.ConsiderNullAsZero = False
        Me.txtvlFrete.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtvlFrete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlFrete.HelpContextID = 16
        Me.txtvlFrete.KeyPreview = True
        Me.txtvlFrete.Location = New System.Drawing.Point(473, 56)
        Me.txtvlFrete.Mask = "#########0,00"
        Me.txtvlFrete.Name = "txtvlFrete"
        Me.txtvlFrete.Size = New System.Drawing.Size(177, 20)
        Me.txtvlFrete.TabIndex = 26
        Me.txtvlFrete.Tag = ""
        Me.txtvlFrete.ThousandDelimiter = True
        '
        'txtvlDespesa
        '
        Me.txtvlDespesa.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtvlDespesa.Caption = "Despesas:"
        Me.txtvlDespesa.ConsiderNullAsZero = False
        Me.txtvlDespesa.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtvlDespesa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlDespesa.HelpContextID = 12
        Me.txtvlDespesa.KeyPreview = True
        Me.txtvlDespesa.Location = New System.Drawing.Point(102, 88)
        Me.txtvlDespesa.Mask = "#########0,00"
        Me.txtvlDespesa.Name = "txtvlDespesa"
        Me.txtvlDespesa.Size = New System.Drawing.Size(201, 20)
        Me.txtvlDespesa.TabIndex = 27
        Me.txtvlDespesa.Tag = ""
        Me.txtvlDespesa.ThousandDelimiter = True
        '
        'txtvlTotalNota
        '
        Me.txtvlTotalNota.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtvlTotalNota.Caption = "Total da Nota:"
        Me.txtvlTotalNota.ConsiderNullAsZero = False
        Me.txtvlTotalNota.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtvlTotalNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlTotalNota.HelpContextID = 17
        Me.txtvlTotalNota.KeyPreview = True
        Me.txtvlTotalNota.Location = New System.Drawing.Point(433, 88)
        Me.txtvlTotalNota.Mask = "#########0,00"
        Me.txtvlTotalNota.Name = "txtvlTotalNota"
        Me.txtvlTotalNota.Size = New System.Drawing.Size(217, 20)
        Me.txtvlTotalNota.TabIndex = 28
        Me.txtvlTotalNota.Tag = ""
        Me.txtvlTotalNota.ThousandDelimiter = True
        '
        'txtvlBaseDesconto
        '
        Me.txtvlBaseDesconto.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtvlBaseDesconto.Caption = "Base de Calculo do Desconto:"
        Me.txtvlBaseDesconto.ConsiderNullAsZero = False
        Me.txtvlBaseDesconto.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtvlBaseDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlBaseDesconto.HelpContextID = 13
        Me.txtvlBaseDesconto.KeyPreview = True
        Me.txtvlBaseDesconto.Location = New System.Drawing.Point(10, 120)
        Me.txtvlBaseDesconto.Mask = "#########0,00"
        Me.txtvlBaseDesconto.Name = "txtvlBaseDesconto"
        Me.txtvlBaseDesconto.Size = New System.Drawing.Size(293, 20)
        Me.txtvlBaseDesconto.TabIndex = 29
        Me.txtvlBaseDesconto.Tag = ""
        Me.txtvlBaseDesconto.ThousandDelimiter = True
        '
        'txtvlBaseIPI
        '
        Me.txtvlBaseIPI.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtvlBaseIPI.Caption = "Base de Calculo do IPI:"
        Me.txtvlBaseIPI.ConsiderNullAsZero = False
        Me.txtvlBaseIPI.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.txtvlBaseIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlBaseIPI.HelpContextID = 18
        Me.txtvlBaseIPI.KeyPreview = True
        Me.txtvlBaseIPI.Location = New System.Drawing.Point(389, 120)
        Me.txtvlBaseIPI.Mask = "#########0,00"
        Me.txtvlBaseIPI.Name = "txtvlBaseIPI"
        Me.txtvlBaseIPI.Size = New System.Drawing.Size(261, 20)
        Me.txtvlBaseIPI.TabIndex = 30
        Me.txtvlBaseIPI.Tag = ""
        Me.txtvlBaseIPI.ThousandDelimiter = True
        '
        'mskVlTotalLiquidado
        '
        Me.mskVlTotalLiquidado.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskVlTotalLiquidado.Caption = "Total Liquidado:"
        Me.mskVlTotalLiquidado.ConsiderNullAsZero = False
        Me.mskVlTotalLiquidado.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskVlTotalLiquidado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskVlTotalLiquidado.HelpContextID = 18
        Me.mskVlTotalLiquidado.KeyPreview = True
        Me.mskVlTotalLiquidado.Location = New System.Drawing.Point(426, 152)
        Me.mskVlTotalLiquidado.Mask = "#########0,00"
        Me.mskVlTotalLiquidado.Name = "mskVlTotalLiquidado"
        Me.mskVlTotalLiquidado.Size = New System.Drawing.Size(225, 20)
        Me.mskVlTotalLiquidado.TabIndex = 31
        Me.mskVlTotalLiquidado.Tag = ""
        Me.mskVlTotalLiquidado.ThousandDelimiter = True
        '
        'SSTabNota_TabPage4
        '
        Me.SSTabNota_TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.SSTabNota_TabPage4.Controls.Add(Me.picPagina5)
        Me.SSTabNota_TabPage4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabNota_TabPage4.Location = New System.Drawing.Point(4, 24)
        Me.SSTabNota_TabPage4.Name = "SSTabNota_TabPage4"
        Me.SSTabNota_TabPage4.Size = New System.Drawing.Size(836, 394)
        Me.SSTabNota_TabPage4.TabIndex = 4
        Me.SSTabNota_TabPage4.Text = "Aplicação Imediata"
        '
        'picPagina5
        '
        Me.picPagina5.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.picPagina5.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picPagina5.Controls.Add(Me.chkAplicacaoImediata)
        Me.picPagina5.Controls.Add(Me.picDadosAplicacaoImediata)
        Me.picPagina5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina5.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina5.Location = New System.Drawing.Point(8, 8)
        Me.picPagina5.Name = "picPagina5"
        Me.picPagina5.Size = New System.Drawing.Size(825, 388)
        Me.picPagina5.TabIndex = 63
        '
        'chkAplicacaoImediata
        '
        Me.chkAplicacaoImediata.BackColor = System.Drawing.SystemColors.Control
        Me.chkAplicacaoImediata.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAplicacaoImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAplicacaoImediata.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAplicacaoImediata.HelpContextID = 54
        Me.chkAplicacaoImediata.Location = New System.Drawing.Point(30, 10)
        Me.chkAplicacaoImediata.Name = "chkAplicacaoImediata"
        Me.chkAplicacaoImediata.Size = New System.Drawing.Size(127, 18)
        Me.chkAplicacaoImediata.TabIndex = 33
        Me.chkAplicacaoImediata.Text = "&Aplicação imediata:"
        Me.chkAplicacaoImediata.UseVisualStyleBackColor = False
        '
        'picDadosAplicacaoImediata
        '
        Me.picDadosAplicacaoImediata.BackColor = System.Drawing.SystemColors.Control
        Me.picDadosAplicacaoImediata.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picDadosAplicacaoImediata.Controls.Add(Me.txtnrPedidoAplicacao)
        Me.picDadosAplicacaoImediata.Controls.Add(Me.trgAplicacaoImediata)
        Me.picDadosAplicacaoImediata.Controls.Add(Me.mskcdProjeto)
        Me.picDadosAplicacaoImediata.Controls.Add(Me.mskcdLocalReduzido)
        Me.picDadosAplicacaoImediata.Controls.Add(Me.txtnrRequisicao)
        Me.picDadosAplicacaoImediata.Controls.Add(Me.txtnrRecibo)
        Me.picDadosAplicacaoImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picDadosAplicacaoImediata.ForeColor = System.Drawing.SystemColors.Control
        Me.picDadosAplicacaoImediata.Location = New System.Drawing.Point(10, 26)
        Me.picDadosAplicacaoImediata.Name = "picDadosAplicacaoImediata"
        Me.picDadosAplicacaoImediata.Size = New System.Drawing.Size(812, 355)
        Me.picDadosAplicacaoImediata.TabIndex = 64
        '
        'txtnrPedidoAplicacao
        '
        Me.txtnrPedidoAplicacao.Caption = "Número do Pedido:"
        Me.txtnrPedidoAplicacao.ConsiderNullAsZero = False
        Me.txtnrPedidoAplicacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrPedidoAplicacao.HelpButton = True
        Me.txtnrPedidoAplicacao.HelpContextID = 55
        Me.txtnrPedidoAplicacao.KeyPreview = True
        Me.txtnrPedidoAplicacao.Location = New System.Drawing.Point(20, 0)
        Me.txtnrPedidoAplicacao.MaxLength = 15
        Me.txtnrPedidoAplicacao.Name = "txtnrPedidoAplicacao"
        Me.txtnrPedidoAplicacao.Size = New System.Drawing.Size(237, 20)
        Me.txtnrPedidoAplicacao.TabIndex = 0
        '
        'trgAplicacaoImediata
        '
        Me.trgAplicacaoImediata.AutoRedraw = True
        Me.trgAplicacaoImediata.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgAplicacaoImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgAplicacaoImediata.HelpContextID = 530
        Me.trgAplicacaoImediata.KeyPreview = True
        SuGridColumn1457.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1457.Header = "Pedido"
        SuGridColumn1457.Length = 14
        SuGridColumn1457.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1457.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1457.Width = 13
        SuGridColumn1457.ZeroIsValid = False
        SuGridColumn1458.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1458.Header = "Requisição"
        SuGridColumn1458.Length = 0
        SuGridColumn1458.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1458.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1458.Width = 14
        SuGridColumn1458.ZeroIsValid = False
        SuGridColumn1459.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1459.Header = "Recibo"
        SuGridColumn1459.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1459.Length = 0
        SuGridColumn1459.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1459.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1459.Width = 14
        SuGridColumn1459.ZeroIsValid = False
        SuGridColumn1460.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1460.Header = "Requisitante"
        SuGridColumn1460.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1460.Length = 30
        SuGridColumn1460.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1460.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1460.Width = 33
        SuGridColumn1460.ZeroIsValid = False
        SuGridColumn1461.Alignment = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1461.Header = "Projeto"
        SuGridColumn1461.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SuGridColumn1461.Length = 0
        SuGridColumn1461.Scrollbar = SUControls.SUGridScrollBar.susNone
        SuGridColumn1461.VListStyle = SUControls.SUGridColumnVerticalListStyle.sugvlsNone
        SuGridColumn1461.Width = 33
        SuGridColumn1461.ZeroIsValid = False
        SuGridLayout4.Columns.Add(SuGridColumn1457)
        SuGridLayout4.Columns.Add(SuGridColumn1458)
        SuGridLayout4.Columns.Add(SuGridColumn1459)
        SuGridLayout4.Columns.Add(SuGridColumn1460)
        SuGridLayout4.Columns.Add(SuGridColumn1461)
        Me.trgAplicacaoImediata.Layouts.Add(SuGridLayout4)
        Me.trgAplicacaoImediata.LineInsertType = SUControls.SUGridLineInsertType.sugiAdd
        Me.trgAplicacaoImediata.Location = New System.Drawing.Point(4, 98)
        Me.trgAplicacaoImediata.Name = "trgAplicacaoImediata"
        Me.trgAplicacaoImediata.RemoveEmptyRowOnExit = True
        Me.trgAplicacaoImediata.Size = New System.Drawing.Size(801, 250)
        Me.trgAplicacaoImediata.TabIndex = 39
        '
        'mskcdProjeto
        '
        Me.mskcdProjeto.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskcdProjeto.Caption = "Projeto:"
        Me.mskcdProjeto.ConsiderNullAsZero = False
        Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskcdProjeto.DescriptionLength = 40
        Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProjeto.HelpButton = True
        Me.mskcdProjeto.HelpContextID = 58
        Me.mskcdProjeto.KeyPreview = True
        Me.mskcdProjeto.Location = New System.Drawing.Point(76, 72)
        Me.mskcdProjeto.Mask = "0###"
        Me.mskcdProjeto.Name = "mskcdProjeto"
        Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskcdProjeto.Size = New System.Drawing.Size(577, 20)
        Me.mskcdProjeto.TabIndex = 38
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskcdLocalReduzido.Caption = "Órgão Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskcdLocalReduzido.DescriptionLength = 40
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.HelpContextID = 57
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(16, 48)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(636, 20)
        Me.mskcdLocalReduzido.TabIndex = 37
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Número da Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.HelpContextID = 59
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(0, 24)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(300, 20)
        Me.txtnrRequisicao.TabIndex = 35
        '
        'txtnrRecibo
        '
        Me.txtnrRecibo.Caption = "Recibo de Entrega:"
        Me.txtnrRecibo.ConsiderNullAsZero = False
        Me.txtnrRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRecibo.HelpContextID = 56
        Me.txtnrRecibo.KeyPreview = True
        Me.txtnrRecibo.Location = New System.Drawing.Point(420, 24)
        Me.txtnrRecibo.MaxLength = 15
        Me.txtnrRecibo.Name = "txtnrRecibo"
        Me.txtnrRecibo.Size = New System.Drawing.Size(231, 20)
        Me.txtnrRecibo.TabIndex = 36
        '
        'mskData
        '
        Me.mskData.ConsiderNullAsZero = False
        Me.mskData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData.HelpContextID = 203010006
        Me.mskData.KeyPreview = True
        Me.mskData.Location = New System.Drawing.Point(466, 612)
        Me.mskData.MaxLength = 32767
        Me.mskData.Name = "mskData"
        Me.mskData.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskData.Size = New System.Drawing.Size(79, 23)
        Me.mskData.TabIndex = 22
        Me.mskData.Visible = False
        '
        'mskcdFornecedor
        '
        Me.mskcdFornecedor.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskcdFornecedor.Caption = "Fornecedor:"
        Me.mskcdFornecedor.ConsiderNullAsZero = False
        Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskcdFornecedor.DescriptionLength = 45
        Me.mskcdFornecedor.DescriptionSpace = 250
        Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedor.HelpButton = True
        Me.mskcdFornecedor.HelpContextID = 2
        Me.mskcdFornecedor.KeyPreview = True
        Me.mskcdFornecedor.Location = New System.Drawing.Point(24, 96)
        Me.mskcdFornecedor.Mask = "#####"
        Me.mskcdFornecedor.Name = "mskcdFornecedor"
        Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskcdFornecedor.Size = New System.Drawing.Size(650, 20)
        Me.mskcdFornecedor.TabIndex = 5
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskcdAlmoxarifado.DescriptionLength = 23
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(21, 50)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(387, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "E"
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton7.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Estorna"
        SuButtonBarButton3.AccessKey = "X"
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton8.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Anexos"
        SuButtonBarButton4.AccessKey = "I"
        SuButtonBarButton4.Text = "Imprime"
        SuButtonBarButton5.AccessKey = "L"
        SuButtonBarButton5.CausesValidation = False
        SuButtonBarButton5.Default = True
        SuButtonBarButton5.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(851, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'msknrNota
        '
        Me.msknrNota.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.msknrNota.Caption = "Número da Nota:"
        Me.msknrNota.CausesValidation = False
        Me.msknrNota.ConsiderNullAsZero = False
        Me.msknrNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrNota.HelpButton = True
        Me.msknrNota.HelpContextID = 3
        Me.msknrNota.KeyPreview = True
        Me.msknrNota.Location = New System.Drawing.Point(1, 120)
        Me.msknrNota.MaxLength = 15
        Me.msknrNota.Name = "msknrNota"
        Me.msknrNota.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.msknrNota.Size = New System.Drawing.Size(248, 20)
        Me.msknrNota.TabIndex = 6
        '
        'txtnrSerie
        '
        Me.txtnrSerie.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.txtnrSerie.Caption = "Série da Nota:"
        Me.txtnrSerie.ConsiderNullAsZero = False
        Me.txtnrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrSerie.HelpContextID = 4
        Me.txtnrSerie.KeyPreview = True
        Me.txtnrSerie.Location = New System.Drawing.Point(264, 120)
        Me.txtnrSerie.MaxLength = 5
        Me.txtnrSerie.Name = "txtnrSerie"
        Me.txtnrSerie.RejectedCharacters = "!""#$%&'()*+,-./:;<=>?@[\]^_`{|}~"
        Me.txtnrSerie.Size = New System.Drawing.Size(147, 20)
        Me.txtnrSerie.TabIndex = 7
        '
        'mskcdCFOP
        '
        Me.mskcdCFOP.Caption = "C.F.O.P:"
        Me.mskcdCFOP.ConsiderNullAsZero = False
        Me.mskcdCFOP.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskcdCFOP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCFOP.HelpButton = True
        Me.mskcdCFOP.HelpContextID = 53
        Me.mskcdCFOP.KeyPreview = True
        Me.mskcdCFOP.Location = New System.Drawing.Point(422, 120)
        Me.mskcdCFOP.Mask = "####"
        Me.mskcdCFOP.Name = "mskcdCFOP"
        Me.mskcdCFOP.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskcdCFOP.Size = New System.Drawing.Size(102, 20)
        Me.mskcdCFOP.TabIndex = 8
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.msdtDateTime
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.HelpContextID = 6
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(580, 120)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskdtEmissao.Size = New System.Drawing.Size(131, 20)
        Me.mskdtEmissao.TabIndex = 9
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.msdtDateTime
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 5
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(568, 50)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskdtMovimento.Size = New System.Drawing.Size(143, 20)
        Me.mskdtMovimento.TabIndex = 3
        '
        'mskNrOrdem
        '
        Me.mskNrOrdem.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskNrOrdem.Caption = "Nr. Ordem:"
        Me.mskNrOrdem.ConsiderNullAsZero = False
        Me.mskNrOrdem.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskNrOrdem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrOrdem.HelpButton = True
        Me.mskNrOrdem.HelpContextID = 52
        Me.mskNrOrdem.KeyPreview = True
        Me.mskNrOrdem.Location = New System.Drawing.Point(432, 50)
        Me.mskNrOrdem.Mask = "####0"
        Me.mskNrOrdem.Name = "mskNrOrdem"
        Me.mskNrOrdem.Size = New System.Drawing.Size(123, 20)
        Me.mskNrOrdem.TabIndex = 2
        Me.mskNrOrdem.Visible = False
        '
        'mskNrNFe
        '
        Me.mskNrNFe.Alignment = SUControls.SUMaskAlignment.almLeft
        Me.mskNrNFe.Caption = "Número da NF-e:"
        Me.mskNrNFe.ConsiderNullAsZero = False
        Me.mskNrNFe.DataType = SUControls.SUMaskDataType.msdtInteger
        Me.mskNrNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrNFe.HelpButton = True
        Me.mskNrNFe.KeyPreview = True
        Me.mskNrNFe.Location = New System.Drawing.Point(1, 73)
        Me.mskNrNFe.Mask = "#### #### #### #### #### #### #### #### #### #### ####"
        Me.mskNrNFe.Name = "mskNrNFe"
        Me.mskNrNFe.Scrollbars = SUControls.SUMaskScrollbars.msbNone
        Me.mskNrNFe.Size = New System.Drawing.Size(459, 20)
        Me.mskNrNFe.TabIndex = 4
        '
        'cmdCadFornecedor
        '
        Me.cmdCadFornecedor.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCadFornecedor.FlatAppearance.BorderSize = 0
        Me.cmdCadFornecedor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCadFornecedor.Image = CType(resources.GetObject("cmdCadFornecedor.Image"), System.Drawing.Image)
        Me.cmdCadFornecedor.Location = New System.Drawing.Point(152, 96)
        Me.cmdCadFornecedor.Name = "cmdCadFornecedor"
        Me.cmdCadFornecedor.Picture = CType(resources.GetObject("cmdCadFornecedor.Picture"), System.Drawing.Image)
        Me.cmdCadFornecedor.Size = New System.Drawing.Size(22, 19)
        Me.cmdCadFornecedor.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdCadFornecedor.TabIndex = 47
        Me.cmdCadFornecedor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCadFornecedor, "Cadastro de Fornecedor")
        Me.cmdCadFornecedor.UseVisualStyleBackColor = False
        '
        'frmNota
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(851, 589)
        Me.Controls.Add(Me.cmdCadFornecedor)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkConferenciaNota)
        Me.Controls.Add(Me.SSTabNota)
        Me.Controls.Add(Me.mskData)
        Me.Controls.Add(Me.mskcdFornecedor)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.msknrNota)
        Me.Controls.Add(Me.txtnrSerie)
        Me.Controls.Add(Me.mskcdCFOP)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskNrOrdem)
        Me.Controls.Add(Me.mskNrNFe)
        Me.HelpContextID = 203010000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(128, 202)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmNota"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Nota de Compra - Material de Consumo"
        CType(Me.SSTabNota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTabNota.ResumeLayout(False)
        Me.SSTabNota_TabPage0.ResumeLayout(False)
        CType(Me.picPagina1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina1.ResumeLayout(False)
        CType(Me.picAutorizacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picAutorizacao.ResumeLayout(False)
        CType(Me.mskNrAutorizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskAnoAutorizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgPedido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTabNota_TabPage1.ResumeLayout(False)
        CType(Me.picPagina2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina2.ResumeLayout(False)
        Me.picPagina2.PerformLayout()
        CType(Me.mskcdFabricante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrEmpenho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPerIPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlPrecoUnitario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTabNota_TabPage2.ResumeLayout(False)
        CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina3.ResumeLayout(False)
        CType(Me.trgProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTabNota_TabPage3.ResumeLayout(False)
        CType(Me.picPagina4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina4.ResumeLayout(False)
        CType(Me.txtVlArredondamentoNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlTotalProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlDesconto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlIPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlFrete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlDespesa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlTotalNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlBaseDesconto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlBaseIPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskVlTotalLiquidado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTabNota_TabPage4.ResumeLayout(False)
        CType(Me.picPagina5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina5.ResumeLayout(False)
        CType(Me.picDadosAplicacaoImediata, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picDadosAplicacaoImediata.ResumeLayout(False)
        CType(Me.txtnrPedidoAplicacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgAplicacaoImediata, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRecibo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrOrdem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrNFe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkConferenciaNota As SUControls.SUCheckBox
    Public WithEvents SSTabNota As SUControls.SUTab
    Public WithEvents SSTabNota_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picPagina1 As SUControls.SUPictureBox
    Public WithEvents picAutorizacao As SUControls.SUPictureBox
    Public WithEvents mskNrAutorizacao As SUControls.SUMask
    Public WithEvents mskAnoAutorizacao As SUControls.SUMask
    Public WithEvents chkCarregaItens As SUControls.SUCheckBox
    Public WithEvents trgPedido As SUControls.SUGrid
    Public trgPedido_L01 As SUControls.SUGridLayout
    Public trgPedido_L01C01 As SUControls.SUGridColumn
    Public trgPedido_L01C02 As SUControls.SUGridColumn
    Public trgPedido_L01C03 As SUControls.SUGridColumn
    Public trgPedido_L01C04 As SUControls.SUGridColumn
    Public trgPedido_L01C05 As SUControls.SUGridColumn
    Public trgPedido_L01C06 As SUControls.SUGridColumn
    Public trgPedido_L01C07 As SUControls.SUGridColumn
    Public WithEvents txtnrPedido As SUControls.SUMask
    Public WithEvents SSTabNota_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picPagina2 As SUControls.SUPictureBox
    Public WithEvents chkinDesconto As SUControls.SUCheckBox
    Public WithEvents mskcdFabricante As SUControls.SUMask
    Public WithEvents txtnrEmpenho As SUControls.SUMask
    Public WithEvents txtPerIPI As SUControls.SUMask
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public trgMaterial_L01C06 As SUControls.SUGridColumn
    Public trgMaterial_L01C07 As SUControls.SUGridColumn
    Public trgMaterial_L01C08 As SUControls.SUGridColumn
    Public trgMaterial_L01C09 As SUControls.SUGridColumn
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents txtvlPrecoUnitario As SUControls.SUMask
    Public WithEvents txtqtdeMaterial As SUControls.SUMask
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents txtsgUnidade As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents Label23 As SUControls.SULabel
    Public WithEvents Label27 As SUControls.SULabel
    Public WithEvents lblTipoAcesso As SUControls.SULabel
    Public WithEvents SSTabNota_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents picPagina3 As SUControls.SUPictureBox
    Public WithEvents trgProcesso As SUControls.SUGrid
    Public trgProcesso_L01 As SUControls.SUGridLayout
    Public trgProcesso_L01C01 As SUControls.SUGridColumn
    Public trgProcesso_L01C02 As SUControls.SUGridColumn
    Public trgProcesso_L01C03 As SUControls.SUGridColumn
    Public trgProcesso_L01C04 As SUControls.SUGridColumn
    Public trgProcesso_L01C05 As SUControls.SUGridColumn
    Public trgProcesso_L01C06 As SUControls.SUGridColumn
    Public trgProcesso_L01C07 As SUControls.SUGridColumn
    Public trgProcesso_L01C08 As SUControls.SUGridColumn
    Public WithEvents SSTabNota_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents picPagina4 As SUControls.SUPictureBox
    Public WithEvents txtVlArredondamentoNota As SUControls.SUMask
    Public WithEvents txtvlTotalProduto As SUControls.SUMask
    Public WithEvents txtvlDesconto As SUControls.SUMask
    Public WithEvents txtvlIPI As SUControls.SUMask
    Public WithEvents txtvlFrete As SUControls.SUMask
    Public WithEvents txtvlDespesa As SUControls.SUMask
    Public WithEvents txtvlTotalNota As SUControls.SUMask
    Public WithEvents txtvlBaseDesconto As SUControls.SUMask
    Public WithEvents txtvlBaseIPI As SUControls.SUMask
    Public WithEvents mskVlTotalLiquidado As SUControls.SUMask
    Public WithEvents SSTabNota_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents picPagina5 As SUControls.SUPictureBox
    Public WithEvents chkAplicacaoImediata As SUControls.SUCheckBox
    Public WithEvents picDadosAplicacaoImediata As SUControls.SUPictureBox
    Public WithEvents txtnrPedidoAplicacao As SUControls.SUMask
    Public WithEvents trgAplicacaoImediata As SUControls.SUGrid
    Public trgAplicacaoImediata_L01 As SUControls.SUGridLayout
    Public trgAplicacaoImediata_L01C01 As SUControls.SUGridColumn
    Public trgAplicacaoImediata_L01C02 As SUControls.SUGridColumn
    Public trgAplicacaoImediata_L01C03 As SUControls.SUGridColumn
    Public trgAplicacaoImediata_L01C04 As SUControls.SUGridColumn
    Public trgAplicacaoImediata_L01C05 As SUControls.SUGridColumn
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents txtnrRecibo As SUControls.SUMask
    Public WithEvents mskData As SUControls.SUMask
    Public WithEvents mskcdFornecedor As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents msknrNota As SUControls.SUMask
    Public WithEvents txtnrSerie As SUControls.SUMask
    Public WithEvents mskcdCFOP As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public trgMaterialPedidoRequisicao_L01 As SUControls.SUGridLayout
    Public trgMaterialPedidoRequisicao_L01C01 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C02 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C03 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C04 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C05 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C06 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C07 As SUControls.SUGridColumn
    Public WithEvents mskNrOrdem As SUControls.SUMask
    Public trgEmpenhosMaterial_L01 As SUControls.SUGridLayout
    Public trgEmpenhosMaterial_L01C01 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C02 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C03 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C04 As SUControls.SUGridColumn
    Public WithEvents mskNrNFe As SUControls.SUMask
    Friend WithEvents cmdCadFornecedor As SUControls.SUFocuslessButton
    Friend WithEvents chkFoco As CheckBox
End Class
