<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotaBens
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn15 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn16 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton7 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotaBens))
        Dim SuButtonBarButton8 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton9 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.tabAbas = New SUControls.SUTab()
        Me.tabAbas_TabPage0 = New System.Windows.Forms.TabPage()
        Me.mskAnoAutorizacao = New SUControls.SUMask()
        Me.chkCarregaItens = New SUControls.SUCheckBox()
        Me.mskNrAutorizacao = New SUControls.SUMask()
        Me.txtnrPedido = New SUControls.SUMask()
        Me.trgPedido = New SUControls.SUGrid()
        Me.tabAbas_TabPage1 = New System.Windows.Forms.TabPage()
        Me.txtqtdeMaterial = New SUControls.SUMask()
        Me.txtvlPrecoUnitario = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.txtsgUnidade = New SUControls.SUMask()
        Me.txtPerIPI = New SUControls.SUMask()
        Me.txtnrEmpenho = New SUControls.SUMask()
        Me.chkinDesconto = New SUControls.SUCheckBox()
        Me.tabAbas_TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtvlBaseIPI = New SUControls.SUMask()
        Me.txtvlBaseDesconto = New SUControls.SUMask()
        Me.txtvlTotalNota = New SUControls.SUMask()
        Me.txtvlDespesa = New SUControls.SUMask()
        Me.txtvlFrete = New SUControls.SUMask()
        Me.txtvlIPI = New SUControls.SUMask()
        Me.txtvlDesconto = New SUControls.SUMask()
        Me.txtvlTotalProduto = New SUControls.SUMask()
        Me.txtVlArredondamentoNota = New SUControls.SUMask()
        Me.txtnrSerie = New SUControls.SUMask()
        Me.mskdtEmissao = New SUControls.SUMask()
        Me.mskcdFornecedor = New SUControls.SUMask()
        Me.msknrNota = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdCFOP = New SUControls.SUMask()
        Me.mskNrNFe = New SUControls.SUMask()
        Me.mskcdUnidadeGestora = New SUControls.SUMask()
        Me.cmdCadFornecedor = New SUControls.SUFocuslessButton()
        CType(Me.tabAbas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAbas.SuspendLayout()
        Me.tabAbas_TabPage0.SuspendLayout()
        CType(Me.mskAnoAutorizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrAutorizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAbas_TabPage1.SuspendLayout()
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlPrecoUnitario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsgUnidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPerIPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrEmpenho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAbas_TabPage2.SuspendLayout()
        CType(Me.txtvlBaseIPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlBaseDesconto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlTotalNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlDespesa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlFrete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlIPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlDesconto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlTotalProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVlArredondamentoNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrNFe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabAbas
        '
        Me.tabAbas.Controls.Add(Me.tabAbas_TabPage0)
        Me.tabAbas.Controls.Add(Me.tabAbas_TabPage1)
        Me.tabAbas.Controls.Add(Me.tabAbas_TabPage2)
        Me.tabAbas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAbas.ItemSize = New System.Drawing.Size(62, 0)
        Me.tabAbas.Location = New System.Drawing.Point(5, 146)
        Me.tabAbas.Multiline = True
        Me.tabAbas.Name = "tabAbas"
        Me.tabAbas.SelectedIndex = 0
        Me.tabAbas.ShowToolTips = True
        Me.tabAbas.Size = New System.Drawing.Size(742, 477)
        Me.tabAbas.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabAbas.Tab = CType(0, Short)
        Me.tabAbas.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabAbas.TabIndex = 9
        Me.tabAbas.TabMaxWidth = 0.0!
        '
        'tabAbas_TabPage0
        '
        Me.tabAbas_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabAbas_TabPage0.Controls.Add(Me.mskAnoAutorizacao)
        Me.tabAbas_TabPage0.Controls.Add(Me.chkCarregaItens)
        Me.tabAbas_TabPage0.Controls.Add(Me.mskNrAutorizacao)
        Me.tabAbas_TabPage0.Controls.Add(Me.txtnrPedido)
        Me.tabAbas_TabPage0.Controls.Add(Me.trgPedido)
        Me.tabAbas_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAbas_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.tabAbas_TabPage0.Name = "tabAbas_TabPage0"
        Me.tabAbas_TabPage0.Size = New System.Drawing.Size(734, 451)
        Me.tabAbas_TabPage0.TabIndex = 0
        Me.tabAbas_TabPage0.Text = "Pedido"
        '
        'mskAnoAutorizacao
        '
        Me.mskAnoAutorizacao.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskAnoAutorizacao.Caption = "Autorização de Compra:"
        Me.mskAnoAutorizacao.ConsiderNullAsZero = False
        Me.mskAnoAutorizacao.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.mskAnoAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAnoAutorizacao.HelpContextID = 51
        Me.mskAnoAutorizacao.KeyPreview = True
        Me.mskAnoAutorizacao.Location = New System.Drawing.Point(476, 13)
        Me.mskAnoAutorizacao.Mask = "####"
        Me.mskAnoAutorizacao.Name = "mskAnoAutorizacao"
        Me.mskAnoAutorizacao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskAnoAutorizacao.Size = New System.Drawing.Size(159, 20)
        Me.mskAnoAutorizacao.TabIndex = 2
        '
        'chkCarregaItens
        '
        Me.chkCarregaItens.BackColor = System.Drawing.SystemColors.Control
        Me.chkCarregaItens.Checked = True
        Me.chkCarregaItens.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCarregaItens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCarregaItens.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCarregaItens.HelpContextID = 70
        Me.chkCarregaItens.Location = New System.Drawing.Point(8, 13)
        Me.chkCarregaItens.Name = "chkCarregaItens"
        Me.chkCarregaItens.Size = New System.Drawing.Size(95, 18)
        Me.chkCarregaItens.TabIndex = 0
        Me.chkCarregaItens.Text = "&Carrega Itens"
        Me.chkCarregaItens.UseVisualStyleBackColor = False
        '
        'mskNrAutorizacao
        '
        Me.mskNrAutorizacao.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskNrAutorizacao.ConsiderNullAsZero = False
        Me.mskNrAutorizacao.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.mskNrAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrAutorizacao.HelpButton = True
        Me.mskNrAutorizacao.HelpContextID = 2
        Me.mskNrAutorizacao.KeyPreview = True
        Me.mskNrAutorizacao.Location = New System.Drawing.Point(638, 13)
        Me.mskNrAutorizacao.Mask = "#######"
        Me.mskNrAutorizacao.Name = "mskNrAutorizacao"
        Me.mskNrAutorizacao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskNrAutorizacao.Size = New System.Drawing.Size(91, 21)
        Me.mskNrAutorizacao.TabIndex = 3
        '
        'txtnrPedido
        '
        Me.txtnrPedido.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtnrPedido.Caption = "Número do Pedido:"
        Me.txtnrPedido.ConsiderNullAsZero = False
        Me.txtnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrPedido.HelpButton = True
        Me.txtnrPedido.HelpContextID = 6
        Me.txtnrPedido.KeyPreview = True
        Me.txtnrPedido.Location = New System.Drawing.Point(159, 13)
        Me.txtnrPedido.MaxLength = 15
        Me.txtnrPedido.Name = "txtnrPedido"
        Me.txtnrPedido.Size = New System.Drawing.Size(280, 21)
        Me.txtnrPedido.TabIndex = 1
        '
        'trgPedido
        '
        Me.trgPedido.AutoRedraw = True
        Me.trgPedido.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPedido.HelpContextID = 20
        Me.trgPedido.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn1.Header = "Pedido"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn1.Length = 14
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn1.ToolTipType = SUControls.SUGridToolTipType.ToolTip
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 12
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Header = "Data"
        SuGridColumn2.Length = 10
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn2.ToolTipType = SUControls.SUGridToolTipType.ToolTip
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 10
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn3.Header = "Requisição"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn3.ToolTipType = SUControls.SUGridToolTipType.ToolTip
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 13
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn4.Header = "Material"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn4.ToolTipType = SUControls.SUGridToolTipType.ToolTip
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 33
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn5.Header = "Quant. Pedida"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn5.Length = 0
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn5.ToolTipType = SUControls.SUGridToolTipType.ToolTip
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 13
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn6.Header = "Cancelada"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn6.LeaveIfEmpty = True
        SuGridColumn6.LeaveIfZero = True
        SuGridColumn6.Length = 0
        SuGridColumn6.Required = True
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn6.ToolTipType = SUControls.SUGridToolTipType.ToolTip
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 10
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn7.Header = "Pendente"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn7.Mask = "&&&&&"
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn7.ToolTipType = SUControls.SUGridToolTipType.ToolTip
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 13
        SuGridColumn7.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        Me.trgPedido.Layouts.Add(SuGridLayout1)
        Me.trgPedido.LineInsertType = SUControls.SUGridLineInsertType.AfterCurrent
        Me.trgPedido.Location = New System.Drawing.Point(8, 37)
        Me.trgPedido.Name = "trgPedido"
        Me.trgPedido.RemoveEmptyRowOnExit = True
        Me.trgPedido.Size = New System.Drawing.Size(722, 376)
        Me.trgPedido.TabIndex = 4
        Me.trgPedido.TabStop = False
        '
        'tabAbas_TabPage1
        '
        Me.tabAbas_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabAbas_TabPage1.Controls.Add(Me.txtqtdeMaterial)
        Me.tabAbas_TabPage1.Controls.Add(Me.txtvlPrecoUnitario)
        Me.tabAbas_TabPage1.Controls.Add(Me.mskcdMaterial)
        Me.tabAbas_TabPage1.Controls.Add(Me.trgMaterial)
        Me.tabAbas_TabPage1.Controls.Add(Me.txtsgUnidade)
        Me.tabAbas_TabPage1.Controls.Add(Me.txtPerIPI)
        Me.tabAbas_TabPage1.Controls.Add(Me.txtnrEmpenho)
        Me.tabAbas_TabPage1.Controls.Add(Me.chkinDesconto)
        Me.tabAbas_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAbas_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.tabAbas_TabPage1.Name = "tabAbas_TabPage1"
        Me.tabAbas_TabPage1.Size = New System.Drawing.Size(734, 451)
        Me.tabAbas_TabPage1.TabIndex = 1
        Me.tabAbas_TabPage1.Text = "Produto"
        '
        'txtqtdeMaterial
        '
        Me.txtqtdeMaterial.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtqtdeMaterial.Caption = "Quantidade:"
        Me.txtqtdeMaterial.ConsiderNullAsZero = False
        Me.txtqtdeMaterial.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtqtdeMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterial.HelpContextID = 9
        Me.txtqtdeMaterial.KeyPreview = True
        Me.txtqtdeMaterial.Location = New System.Drawing.Point(8, 59)
        Me.txtqtdeMaterial.Mask = "#########0,00"
        Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
        Me.txtqtdeMaterial.Size = New System.Drawing.Size(178, 20)
        Me.txtqtdeMaterial.TabIndex = 3
        Me.txtqtdeMaterial.Tag = ""
        Me.txtqtdeMaterial.ThousandDelimiter = True
        '
        'txtvlPrecoUnitario
        '
        Me.txtvlPrecoUnitario.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlPrecoUnitario.Caption = "Preço Unitário:"
        Me.txtvlPrecoUnitario.ConsiderNullAsZero = False
        Me.txtvlPrecoUnitario.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtvlPrecoUnitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlPrecoUnitario.HelpContextID = 10
        Me.txtvlPrecoUnitario.KeyPreview = True
        Me.txtvlPrecoUnitario.Location = New System.Drawing.Point(192, 59)
        Me.txtvlPrecoUnitario.Mask = "########0,0000"
        Me.txtvlPrecoUnitario.Name = "txtvlPrecoUnitario"
        Me.txtvlPrecoUnitario.Size = New System.Drawing.Size(190, 20)
        Me.txtvlPrecoUnitario.TabIndex = 4
        Me.txtvlPrecoUnitario.Tag = ""
        Me.txtvlPrecoUnitario.ThousandDelimiter = True
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DescriptionLength = 25
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 7
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(28, 33)
        Me.mskcdMaterial.MaxLength = 14
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdMaterial.Size = New System.Drawing.Size(457, 20)
        Me.mskcdMaterial.TabIndex = 1
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.AutoValidate = System.Windows.Forms.AutoValidate.EnablePreventFocusChange
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        SuGridColumn8.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn8.Header = "Código"
        SuGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn8.Length = 10
        SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 9
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn9.Header = "Descrição do Produto"
        SuGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn9.Length = 17
        SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 32
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn10.ColumnType = SUControls.SUGridColumnType.Currency
        SuGridColumn10.Header = "Unid."
        SuGridColumn10.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn10.Length = 0
        SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 6
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn11.Header = "Empenho"
        SuGridColumn11.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn11.HelpButton = True
        SuGridColumn11.Length = 0
        SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.Width = 11
        SuGridColumn11.ZeroIsValid = False
        SuGridColumn12.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn12.Header = "Quant."
        SuGridColumn12.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn12.Length = 0
        SuGridColumn12.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn12.VListStyle = 0
        SuGridColumn12.Width = 14
        SuGridColumn12.ZeroIsValid = False
        SuGridColumn13.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn13.Header = "Preço Unitário"
        SuGridColumn13.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn13.Length = 0
        SuGridColumn13.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn13.VListStyle = 0
        SuGridColumn13.ZeroIsValid = False
        SuGridColumn14.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn14.Header = "Preço Total"
        SuGridColumn14.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn14.Length = 0
        SuGridColumn14.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn14.VListStyle = 0
        SuGridColumn14.Width = 13
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn15.Alignment = SUControls.SUGridAlignment.Center
        SuGridColumn15.Header = "% IPI"
        SuGridColumn15.HeaderAlign = SUControls.SUGridAlignment.Center
        SuGridColumn15.Length = 0
        SuGridColumn15.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn15.VListStyle = 0
        SuGridColumn15.Width = 8
        SuGridColumn15.ZeroIsValid = False
        SuGridColumn16.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn16.ColumnType = SUControls.SUGridColumnType.Currency
        SuGridColumn16.Header = "Desc."
        SuGridColumn16.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn16.Length = 0
        SuGridColumn16.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn16.VListStyle = 0
        SuGridColumn16.Width = 5
        SuGridColumn16.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn8)
        SuGridLayout2.Columns.Add(SuGridColumn9)
        SuGridLayout2.Columns.Add(SuGridColumn10)
        SuGridLayout2.Columns.Add(SuGridColumn11)
        SuGridLayout2.Columns.Add(SuGridColumn12)
        SuGridLayout2.Columns.Add(SuGridColumn13)
        SuGridLayout2.Columns.Add(SuGridColumn14)
        SuGridLayout2.Columns.Add(SuGridColumn15)
        SuGridLayout2.Columns.Add(SuGridColumn16)
        Me.trgMaterial.Layouts.Add(SuGridLayout2)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.AfterCurrent
        Me.trgMaterial.Location = New System.Drawing.Point(8, 88)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(717, 358)
        Me.trgMaterial.TabIndex = 8
        Me.trgMaterial.TabStop = False
        '
        'txtsgUnidade
        '
        Me.txtsgUnidade.Caption = "Unidade:"
        Me.txtsgUnidade.ConsiderNullAsZero = False
        Me.txtsgUnidade.Enabled = False
        Me.txtsgUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsgUnidade.HelpContextID = 203010020
        Me.txtsgUnidade.KeyPreview = True
        Me.txtsgUnidade.Location = New System.Drawing.Point(495, 33)
        Me.txtsgUnidade.MaxLength = 32767
        Me.txtsgUnidade.Name = "txtsgUnidade"
        Me.txtsgUnidade.Size = New System.Drawing.Size(110, 20)
        Me.txtsgUnidade.TabIndex = 2
        '
        'txtPerIPI
        '
        Me.txtPerIPI.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtPerIPI.Caption = "% IPI:"
        Me.txtPerIPI.ConsiderNullAsZero = False
        Me.txtPerIPI.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtPerIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPerIPI.HelpContextID = 14
        Me.txtPerIPI.KeyPreview = True
        Me.txtPerIPI.Location = New System.Drawing.Point(392, 59)
        Me.txtPerIPI.Mask = "#0,00"
        Me.txtPerIPI.Name = "txtPerIPI"
        Me.txtPerIPI.Size = New System.Drawing.Size(89, 20)
        Me.txtPerIPI.TabIndex = 5
        Me.txtPerIPI.Tag = ""
        Me.txtPerIPI.ThousandDelimiter = True
        '
        'txtnrEmpenho
        '
        Me.txtnrEmpenho.Caption = "Empenho:"
        Me.txtnrEmpenho.ConsiderNullAsZero = False
        Me.txtnrEmpenho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrEmpenho.HelpContextID = 8
        Me.txtnrEmpenho.KeyPreview = True
        Me.txtnrEmpenho.Location = New System.Drawing.Point(20, 7)
        Me.txtnrEmpenho.Name = "txtnrEmpenho"
        Me.txtnrEmpenho.RejectedCharacters = " "
        Me.txtnrEmpenho.Size = New System.Drawing.Size(161, 20)
        Me.txtnrEmpenho.TabIndex = 0
        '
        'chkinDesconto
        '
        Me.chkinDesconto.BackColor = System.Drawing.SystemColors.Control
        Me.chkinDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinDesconto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinDesconto.HelpContextID = 11
        Me.chkinDesconto.Location = New System.Drawing.Point(499, 63)
        Me.chkinDesconto.Name = "chkinDesconto"
        Me.chkinDesconto.Size = New System.Drawing.Size(120, 18)
        Me.chkinDesconto.TabIndex = 6
        Me.chkinDesconto.Text = "&Incide Desconto"
        Me.chkinDesconto.UseVisualStyleBackColor = False
        '
        'tabAbas_TabPage2
        '
        Me.tabAbas_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabAbas_TabPage2.Controls.Add(Me.txtvlBaseIPI)
        Me.tabAbas_TabPage2.Controls.Add(Me.txtvlBaseDesconto)
        Me.tabAbas_TabPage2.Controls.Add(Me.txtvlTotalNota)
        Me.tabAbas_TabPage2.Controls.Add(Me.txtvlDespesa)
        Me.tabAbas_TabPage2.Controls.Add(Me.txtvlFrete)
        Me.tabAbas_TabPage2.Controls.Add(Me.txtvlIPI)
        Me.tabAbas_TabPage2.Controls.Add(Me.txtvlDesconto)
        Me.tabAbas_TabPage2.Controls.Add(Me.txtvlTotalProduto)
        Me.tabAbas_TabPage2.Controls.Add(Me.txtVlArredondamentoNota)
        Me.tabAbas_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAbas_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.tabAbas_TabPage2.Name = "tabAbas_TabPage2"
        Me.tabAbas_TabPage2.Size = New System.Drawing.Size(734, 451)
        Me.tabAbas_TabPage2.TabIndex = 2
        Me.tabAbas_TabPage2.Text = "Totais"
        '
        'txtvlBaseIPI
        '
        Me.txtvlBaseIPI.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlBaseIPI.Caption = "Base de Calculo do IPI:"
        Me.txtvlBaseIPI.ConsiderNullAsZero = False
        Me.txtvlBaseIPI.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtvlBaseIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlBaseIPI.HelpContextID = 19
        Me.txtvlBaseIPI.KeyPreview = True
        Me.txtvlBaseIPI.Location = New System.Drawing.Point(312, 117)
        Me.txtvlBaseIPI.Mask = "#########0,00"
        Me.txtvlBaseIPI.Name = "txtvlBaseIPI"
        Me.txtvlBaseIPI.Size = New System.Drawing.Size(261, 20)
        Me.txtvlBaseIPI.TabIndex = 7
        Me.txtvlBaseIPI.Tag = ""
        Me.txtvlBaseIPI.ThousandDelimiter = True
        '
        'txtvlBaseDesconto
        '
        Me.txtvlBaseDesconto.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlBaseDesconto.Caption = "Base de Calculo do Desconto:"
        Me.txtvlBaseDesconto.ConsiderNullAsZero = False
        Me.txtvlBaseDesconto.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtvlBaseDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlBaseDesconto.HelpContextID = 18
        Me.txtvlBaseDesconto.KeyPreview = True
        Me.txtvlBaseDesconto.Location = New System.Drawing.Point(6, 117)
        Me.txtvlBaseDesconto.Mask = "#########0,00"
        Me.txtvlBaseDesconto.Name = "txtvlBaseDesconto"
        Me.txtvlBaseDesconto.Size = New System.Drawing.Size(293, 20)
        Me.txtvlBaseDesconto.TabIndex = 6
        Me.txtvlBaseDesconto.Tag = ""
        Me.txtvlBaseDesconto.ThousandDelimiter = True
        '
        'txtvlTotalNota
        '
        Me.txtvlTotalNota.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlTotalNota.Caption = "Total da Nota:"
        Me.txtvlTotalNota.ConsiderNullAsZero = False
        Me.txtvlTotalNota.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtvlTotalNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlTotalNota.HelpContextID = 17
        Me.txtvlTotalNota.KeyPreview = True
        Me.txtvlTotalNota.Location = New System.Drawing.Point(356, 83)
        Me.txtvlTotalNota.Mask = "#########0,00"
        Me.txtvlTotalNota.Name = "txtvlTotalNota"
        Me.txtvlTotalNota.Size = New System.Drawing.Size(217, 20)
        Me.txtvlTotalNota.TabIndex = 5
        Me.txtvlTotalNota.Tag = ""
        Me.txtvlTotalNota.ThousandDelimiter = True
        '
        'txtvlDespesa
        '
        Me.txtvlDespesa.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlDespesa.Caption = "Despesas:"
        Me.txtvlDespesa.ConsiderNullAsZero = False
        Me.txtvlDespesa.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtvlDespesa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlDespesa.HelpContextID = 16
        Me.txtvlDespesa.KeyPreview = True
        Me.txtvlDespesa.Location = New System.Drawing.Point(98, 83)
        Me.txtvlDespesa.Mask = "#########0,00"
        Me.txtvlDespesa.Name = "txtvlDespesa"
        Me.txtvlDespesa.Size = New System.Drawing.Size(201, 20)
        Me.txtvlDespesa.TabIndex = 4
        Me.txtvlDespesa.Tag = ""
        Me.txtvlDespesa.ThousandDelimiter = True
        '
        'txtvlFrete
        '
        Me.txtvlFrete.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlFrete.Caption = "Frete:"
        Me.txtvlFrete.ConsiderNullAsZero = False
        Me.txtvlFrete.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtvlFrete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlFrete.HelpContextID = 15
        Me.txtvlFrete.KeyPreview = True
        Me.txtvlFrete.Location = New System.Drawing.Point(396, 49)
        Me.txtvlFrete.Mask = "#########0,00"
        Me.txtvlFrete.Name = "txtvlFrete"
        Me.txtvlFrete.Size = New System.Drawing.Size(177, 20)
        Me.txtvlFrete.TabIndex = 3
        Me.txtvlFrete.Tag = ""
        Me.txtvlFrete.ThousandDelimiter = True
        '
        'txtvlIPI
        '
        Me.txtvlIPI.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlIPI.Caption = "IPI:"
        Me.txtvlIPI.ConsiderNullAsZero = False
        Me.txtvlIPI.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtvlIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlIPI.HelpContextID = 14
        Me.txtvlIPI.KeyPreview = True
        Me.txtvlIPI.Location = New System.Drawing.Point(134, 49)
        Me.txtvlIPI.Mask = "#########0,00"
        Me.txtvlIPI.Name = "txtvlIPI"
        Me.txtvlIPI.Size = New System.Drawing.Size(165, 20)
        Me.txtvlIPI.TabIndex = 2
        Me.txtvlIPI.Tag = ""
        Me.txtvlIPI.ThousandDelimiter = True
        '
        'txtvlDesconto
        '
        Me.txtvlDesconto.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlDesconto.Caption = "Desconto:"
        Me.txtvlDesconto.ConsiderNullAsZero = False
        Me.txtvlDesconto.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtvlDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlDesconto.HelpContextID = 13
        Me.txtvlDesconto.KeyPreview = True
        Me.txtvlDesconto.Location = New System.Drawing.Point(373, 16)
        Me.txtvlDesconto.Mask = "#########0,00"
        Me.txtvlDesconto.Name = "txtvlDesconto"
        Me.txtvlDesconto.Size = New System.Drawing.Size(200, 20)
        Me.txtvlDesconto.TabIndex = 1
        Me.txtvlDesconto.Tag = ""
        Me.txtvlDesconto.ThousandDelimiter = True
        '
        'txtvlTotalProduto
        '
        Me.txtvlTotalProduto.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtvlTotalProduto.Caption = "Total do Produto:"
        Me.txtvlTotalProduto.ConsiderNullAsZero = False
        Me.txtvlTotalProduto.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtvlTotalProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlTotalProduto.HelpContextID = 12
        Me.txtvlTotalProduto.KeyPreview = True
        Me.txtvlTotalProduto.Location = New System.Drawing.Point(66, 16)
        Me.txtvlTotalProduto.Mask = "#########0,00"
        Me.txtvlTotalProduto.Name = "txtvlTotalProduto"
        Me.txtvlTotalProduto.Size = New System.Drawing.Size(233, 20)
        Me.txtvlTotalProduto.TabIndex = 0
        Me.txtvlTotalProduto.Tag = ""
        Me.txtvlTotalProduto.ThousandDelimiter = True
        '
        'txtVlArredondamentoNota
        '
        Me.txtVlArredondamentoNota.Alignment = SUControls.SUMaskAlignment.Left
        Me.txtVlArredondamentoNota.Caption = "Valor de Arredondamento:"
        Me.txtVlArredondamentoNota.ConsiderNullAsZero = False
        Me.txtVlArredondamentoNota.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.txtVlArredondamentoNota.Enabled = False
        Me.txtVlArredondamentoNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlArredondamentoNota.HelpContextID = 203010014
        Me.txtVlArredondamentoNota.KeyPreview = True
        Me.txtVlArredondamentoNota.Location = New System.Drawing.Point(26, 150)
        Me.txtVlArredondamentoNota.Mask = "#########0,00"
        Me.txtVlArredondamentoNota.Name = "txtVlArredondamentoNota"
        Me.txtVlArredondamentoNota.Size = New System.Drawing.Size(273, 20)
        Me.txtVlArredondamentoNota.TabIndex = 8
        Me.txtVlArredondamentoNota.Tag = ""
        Me.txtVlArredondamentoNota.ThousandDelimiter = True
        '
        'txtnrSerie
        '
        Me.txtnrSerie.Caption = "Série da Nota:"
        Me.txtnrSerie.ConsiderNullAsZero = False
        Me.txtnrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrSerie.HelpContextID = 4
        Me.txtnrSerie.KeyPreview = True
        Me.txtnrSerie.Location = New System.Drawing.Point(278, 119)
        Me.txtnrSerie.MaxLength = 5
        Me.txtnrSerie.Name = "txtnrSerie"
        Me.txtnrSerie.Size = New System.Drawing.Size(147, 20)
        Me.txtnrSerie.TabIndex = 6
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.HelpContextID = 5
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(547, 119)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 8
        '
        'mskcdFornecedor
        '
        Me.mskcdFornecedor.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdFornecedor.Caption = "Fornecedor:"
        Me.mskcdFornecedor.ConsiderNullAsZero = False
        Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.mskcdFornecedor.DescriptionLength = 49
        Me.mskcdFornecedor.DescriptionSpace = 250
        Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedor.HelpButton = True
        Me.mskcdFornecedor.HelpContextID = 1
        Me.mskcdFornecedor.KeyPreview = True
        Me.mskcdFornecedor.Location = New System.Drawing.Point(29, 96)
        Me.mskcdFornecedor.Mask = "#####"
        Me.mskcdFornecedor.Name = "mskcdFornecedor"
        Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdFornecedor.Size = New System.Drawing.Size(691, 20)
        Me.mskcdFornecedor.TabIndex = 4
        '
        'msknrNota
        '
        Me.msknrNota.Alignment = SUControls.SUMaskAlignment.Left
        Me.msknrNota.Caption = "Número da Nota:"
        Me.msknrNota.ConsiderNullAsZero = False
        Me.msknrNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrNota.HelpButton = True
        Me.msknrNota.HelpContextID = 3
        Me.msknrNota.KeyPreview = True
        Me.msknrNota.Location = New System.Drawing.Point(5, 119)
        Me.msknrNota.MaxLength = 15
        Me.msknrNota.Name = "msknrNota"
        Me.msknrNota.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.msknrNota.Size = New System.Drawing.Size(262, 20)
        Me.msknrNota.TabIndex = 5
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 2
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(5, 47)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtMovimento.Size = New System.Drawing.Size(163, 20)
        Me.mskdtMovimento.TabIndex = 1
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
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Text = "Exclui"
        SuButtonBarButton7.AccessKey = "X"
        SuButtonBarButton7.Picture = CType(resources.GetObject("SuButtonBarButton8.Picture"), System.Drawing.Image)
        SuButtonBarButton7.Text = "Anexos"
        SuButtonBarButton8.AccessKey = "I"
        SuButtonBarButton8.Text = "Imprime"
        SuButtonBarButton9.AccessKey = "L"
        SuButtonBarButton9.CausesValidation = False
        SuButtonBarButton9.Default = True
        SuButtonBarButton9.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton7)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton8)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton9)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(750, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskcdCFOP
        '
        Me.mskcdCFOP.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdCFOP.Caption = "C.F.O.P:"
        Me.mskcdCFOP.ConsiderNullAsZero = False
        Me.mskcdCFOP.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.mskcdCFOP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCFOP.HelpButton = True
        Me.mskcdCFOP.HelpContextID = 40
        Me.mskcdCFOP.KeyPreview = True
        Me.mskcdCFOP.Location = New System.Drawing.Point(440, 120)
        Me.mskcdCFOP.Mask = "####"
        Me.mskcdCFOP.Name = "mskcdCFOP"
        Me.mskcdCFOP.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdCFOP.Size = New System.Drawing.Size(102, 20)
        Me.mskcdCFOP.TabIndex = 7
        '
        'mskNrNFe
        '
        Me.mskNrNFe.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskNrNFe.Caption = "Número da NF-e:"
        Me.mskNrNFe.ConsiderNullAsZero = False
        Me.mskNrNFe.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.mskNrNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrNFe.HelpButton = True
        Me.mskNrNFe.KeyPreview = True
        Me.mskNrNFe.Location = New System.Drawing.Point(5, 72)
        Me.mskNrNFe.Mask = "#### #### #### #### #### #### #### #### #### #### ####"
        Me.mskNrNFe.Name = "mskNrNFe"
        Me.mskNrNFe.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskNrNFe.Size = New System.Drawing.Size(459, 20)
        Me.mskNrNFe.TabIndex = 3
        '
        'mskcdUnidadeGestora
        '
        Me.mskcdUnidadeGestora.Caption = "UG Recebedora do Material:"
        Me.mskcdUnidadeGestora.ConsiderNullAsZero = False
        Me.mskcdUnidadeGestora.DataType = SUControls.SUMaskDataType.NumberOnly
        Me.mskcdUnidadeGestora.DescriptionLength = 23
        Me.mskcdUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdUnidadeGestora.HelpButton = True
        Me.mskcdUnidadeGestora.HelpContextID = 206000001
        Me.mskcdUnidadeGestora.KeyPreview = True
        Me.mskcdUnidadeGestora.Location = New System.Drawing.Point(268, 48)
        Me.mskcdUnidadeGestora.Mask = "0000"
        Me.mskcdUnidadeGestora.Name = "mskcdUnidadeGestora"
        Me.mskcdUnidadeGestora.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdUnidadeGestora.Size = New System.Drawing.Size(456, 20)
        Me.mskcdUnidadeGestora.TabIndex = 2
        '
        'cmdCadFornecedor
        '
        Me.cmdCadFornecedor.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCadFornecedor.FlatAppearance.BorderSize = 0
        Me.cmdCadFornecedor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCadFornecedor.Image = CType(resources.GetObject("cmdCadFornecedor.Image"), System.Drawing.Image)
        Me.cmdCadFornecedor.Location = New System.Drawing.Point(156, 96)
        Me.cmdCadFornecedor.Name = "cmdCadFornecedor"
        Me.cmdCadFornecedor.Picture = CType(resources.GetObject("cmdCadFornecedor.Picture"), System.Drawing.Image)
        Me.cmdCadFornecedor.Size = New System.Drawing.Size(22, 19)
        Me.cmdCadFornecedor.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdCadFornecedor.TabIndex = 49
        Me.cmdCadFornecedor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCadFornecedor, "Cadastro de Fornecedor")
        Me.cmdCadFornecedor.UseVisualStyleBackColor = False
        '
        'frmNotaBens
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(750, 627)
        Me.Controls.Add(Me.cmdCadFornecedor)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabAbas)
        Me.Controls.Add(Me.txtnrSerie)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.mskcdFornecedor)
        Me.Controls.Add(Me.msknrNota)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdCFOP)
        Me.Controls.Add(Me.mskNrNFe)
        Me.Controls.Add(Me.mskcdUnidadeGestora)
        Me.HelpContextID = 203010200
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(276, 156)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmNotaBens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Nota de Compra - Bens Patrimoniais"
        CType(Me.tabAbas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAbas.ResumeLayout(False)
        Me.tabAbas_TabPage0.ResumeLayout(False)
        CType(Me.mskAnoAutorizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrAutorizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgPedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAbas_TabPage1.ResumeLayout(False)
        CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlPrecoUnitario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsgUnidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPerIPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrEmpenho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAbas_TabPage2.ResumeLayout(False)
        CType(Me.txtvlBaseIPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlBaseDesconto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlTotalNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlDespesa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlFrete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlIPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlDesconto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlTotalProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVlArredondamentoNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrNFe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents tabAbas As SUControls.SUTab
    Public WithEvents tabAbas_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents mskNrAutorizacao As SUControls.SUMask
    Public WithEvents txtnrPedido As SUControls.SUMask
    Public WithEvents trgPedido As SUControls.SUGrid
    Public trgPedido_L01 As SUControls.SUGridLayout
    Public trgPedido_L01C01 As SUControls.SUGridColumn
    Public trgPedido_L01C02 As SUControls.SUGridColumn
    Public trgPedido_L01C03 As SUControls.SUGridColumn
    Public trgPedido_L01C04 As SUControls.SUGridColumn
    Public trgPedido_L01C05 As SUControls.SUGridColumn
    Public trgPedido_L01C06 As SUControls.SUGridColumn
    Public trgPedido_L01C07 As SUControls.SUGridColumn
    Public WithEvents tabAbas_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents txtqtdeMaterial As SUControls.SUMask
    Public WithEvents txtvlPrecoUnitario As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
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
    Public WithEvents txtsgUnidade As SUControls.SUMask
    Public WithEvents txtPerIPI As SUControls.SUMask
    Public WithEvents txtnrEmpenho As SUControls.SUMask
    Public WithEvents chkinDesconto As SUControls.SUCheckBox
    Public WithEvents tabAbas_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents txtvlBaseIPI As SUControls.SUMask
    Public WithEvents txtvlBaseDesconto As SUControls.SUMask
    Public WithEvents txtvlTotalNota As SUControls.SUMask
    Public WithEvents txtvlDespesa As SUControls.SUMask
    Public WithEvents txtvlFrete As SUControls.SUMask
    Public WithEvents txtvlIPI As SUControls.SUMask
    Public WithEvents txtvlDesconto As SUControls.SUMask
    Public WithEvents txtvlTotalProduto As SUControls.SUMask
    Public WithEvents txtVlArredondamentoNota As SUControls.SUMask
    Public trgEmpenhosMaterial_L01 As SUControls.SUGridLayout
    Public trgEmpenhosMaterial_L01C01 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C02 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C03 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01 As SUControls.SUGridLayout
    Public trgMaterialPedidoRequisicao_L01C01 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C02 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C03 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C04 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C05 As SUControls.SUGridColumn
    Public trgMaterialPedidoRequisicao_L01C06 As SUControls.SUGridColumn
    Public WithEvents txtnrSerie As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskcdFornecedor As SUControls.SUMask
    Public WithEvents msknrNota As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents mskcdCFOP As SUControls.SUMask
    Public WithEvents mskNrNFe As SUControls.SUMask
    Public WithEvents mskcdUnidadeGestora As SUControls.SUMask
    Friend WithEvents cmdCadFornecedor As SUControls.SUFocuslessButton
    Public WithEvents chkCarregaItens As SUControls.SUCheckBox
    Public WithEvents mskAnoAutorizacao As SUControls.SUMask
End Class
