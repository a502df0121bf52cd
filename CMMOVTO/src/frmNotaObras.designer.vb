Partial Class frmNotaObras
    Inherits SUControls.SUForm

#Region " VB6 Upgrade: Native Windows Form Designer "
    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '''<summary>
    ''' Required designer variable.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Visual Basic 6.0 Compatibility
    ''' Do not modify the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim trgPedido_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim trgPedido_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgPedido_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgPedido_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgPedido_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgPedido_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgPedido_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgPedido_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim trgMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C08 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim trgMaterial_L01C09 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton5 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNotaObras))
        Dim sbbButtonBar_B03 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton6 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Me.tabAbas = New SUControls.SUTab
        Me.tabAbas_TabPage0 = New System.Windows.Forms.TabPage
        Me.mskAnoAutorizacao = New SUControls.SUMask
        Me.chkCarregaItens = New SUControls.SUCheckBox
        Me.mskNrAutorizacao = New SUControls.SUMask
        Me.txtnrPedido = New SUControls.SUMask
        Me.trgPedido = New SUControls.SUGrid
        Me.tabAbas_TabPage1 = New System.Windows.Forms.TabPage
        Me.txtqtdeMaterial = New SUControls.SUMask
        Me.txtvlPrecoUnitario = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.trgMaterial = New SUControls.SUGrid
        Me.txtsgUnidade = New SUControls.SUMask
        Me.txtPerIPI = New SUControls.SUMask
        Me.txtnrEmpenho = New SUControls.SUMask
        Me.chkinDesconto = New SUControls.SUCheckBox
        Me.tabAbas_TabPage2 = New System.Windows.Forms.TabPage
        Me.picPagina3 = New SUControls.SUPictureBox
        Me.txtVlArredondamentoNota = New SUControls.SUMask
        Me.txtvlTotalProduto = New SUControls.SUMask
        Me.txtvlDesconto = New SUControls.SUMask
        Me.txtvlIPI = New SUControls.SUMask
        Me.txtvlFrete = New SUControls.SUMask
        Me.txtvlDespesa = New SUControls.SUMask
        Me.txtvlTotalNota = New SUControls.SUMask
        Me.txtvlBaseDesconto = New SUControls.SUMask
        Me.txtvlBaseIPI = New SUControls.SUMask
        Me.txtnrSerie = New SUControls.SUMask
        Me.mskdtEmissao = New SUControls.SUMask
        Me.mskcdFornecedor = New SUControls.SUMask
        Me.msknrNota = New SUControls.SUMask
        Me.mskdtMovimento = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskcdCFOP = New SUControls.SUMask
        Me.mskNrNFSe = New SUControls.SUMask
        Me.cmdCadFornecedor = New SUControls.SUFocuslessButton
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
        CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina3.SuspendLayout()
        CType(Me.txtVlArredondamentoNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlTotalProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlDesconto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlIPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlFrete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlDespesa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlTotalNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlBaseDesconto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtvlBaseIPI, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrNFSe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabAbas
        '
        Me.tabAbas.Controls.Add(Me.tabAbas_TabPage0)
        Me.tabAbas.Controls.Add(Me.tabAbas_TabPage1)
        Me.tabAbas.Controls.Add(Me.tabAbas_TabPage2)
        Me.tabAbas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAbas.ItemSize = New System.Drawing.Size(62, 0)
        Me.tabAbas.Location = New System.Drawing.Point(6, 117)
        Me.tabAbas.Multiline = True
        Me.tabAbas.Name = "tabAbas"
        Me.tabAbas.SelectedIndex = 0
        Me.tabAbas.ShowToolTips = True
        Me.tabAbas.Size = New System.Drawing.Size(745, 478)
        Me.tabAbas.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabAbas.Tab = CType(0, Short)
        Me.tabAbas.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabAbas.TabIndex = 8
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
        Me.tabAbas_TabPage0.Size = New System.Drawing.Size(737, 452)
        Me.tabAbas_TabPage0.TabIndex = 0
        Me.tabAbas_TabPage0.Text = "Pedido"
        '
        'mskAnoAutorizacao
        '
        Me.mskAnoAutorizacao.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.mskAnoAutorizacao.Caption = "Ordem de Execução de Serviço:"
        Me.mskAnoAutorizacao.ConsiderNullAsZero = False
        Me.mskAnoAutorizacao.DataType = CType(1, SUControls.SUMaskDataType)
        Me.mskAnoAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAnoAutorizacao.HelpContextID = 51
        Me.mskAnoAutorizacao.KeyPreview = True
        Me.mskAnoAutorizacao.Location = New System.Drawing.Point(449, 32)
        Me.mskAnoAutorizacao.Mask = "####"
        Me.mskAnoAutorizacao.Name = "mskAnoAutorizacao"
        Me.mskAnoAutorizacao.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskAnoAutorizacao.Size = New System.Drawing.Size(199, 20)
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
        Me.chkCarregaItens.Location = New System.Drawing.Point(8, 34)
        Me.chkCarregaItens.Name = "chkCarregaItens"
        Me.chkCarregaItens.Size = New System.Drawing.Size(95, 18)
        Me.chkCarregaItens.TabIndex = 0
        Me.chkCarregaItens.Text = "&Carrega Itens"
        Me.chkCarregaItens.UseVisualStyleBackColor = False
        '
        'mskNrAutorizacao
        '
        Me.mskNrAutorizacao.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.mskNrAutorizacao.ConsiderNullAsZero = False
        Me.mskNrAutorizacao.DataType = CType(1, SUControls.SUMaskDataType)
        Me.mskNrAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrAutorizacao.HelpButton = True
        Me.mskNrAutorizacao.HelpContextID = 2
        Me.mskNrAutorizacao.KeyPreview = True
        Me.mskNrAutorizacao.Location = New System.Drawing.Point(651, 32)
        Me.mskNrAutorizacao.Mask = "#######"
        Me.mskNrAutorizacao.Name = "mskNrAutorizacao"
        Me.mskNrAutorizacao.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskNrAutorizacao.Size = New System.Drawing.Size(75, 20)
        Me.mskNrAutorizacao.TabIndex = 3
        '
        'txtnrPedido
        '
        Me.txtnrPedido.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtnrPedido.Caption = "Nº do Pedido:"
        Me.txtnrPedido.ConsiderNullAsZero = False
        Me.txtnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrPedido.HelpButton = True
        Me.txtnrPedido.HelpContextID = 6
        Me.txtnrPedido.KeyPreview = True
        Me.txtnrPedido.Location = New System.Drawing.Point(157, 32)
        Me.txtnrPedido.MaxLength = 15
        Me.txtnrPedido.Name = "txtnrPedido"
        Me.txtnrPedido.Size = New System.Drawing.Size(256, 20)
        Me.txtnrPedido.TabIndex = 1
        '
        'trgPedido
        '
        Me.trgPedido.AutoRedraw = True
        Me.trgPedido.FillStyle = 0
        Me.trgPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPedido.HelpContextID = 7
        Me.trgPedido.KeyPreview = True
        trgPedido_L01C01.Alignment = CType(1, SUControls.SUGridAlignment)
        trgPedido_L01C01.Header = "Pedido"
        trgPedido_L01C01.Length = 14
        trgPedido_L01C01.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgPedido_L01C01.ToolTipType = CType(4, SUControls.SUGridToolTipType)
        trgPedido_L01C01.VListStyle = 0
        trgPedido_L01C01.Width = 12
        trgPedido_L01C01.ZeroIsValid = False
        trgPedido_L01C02.Header = "Data"
        trgPedido_L01C02.Length = 10
        trgPedido_L01C02.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgPedido_L01C02.ToolTipType = CType(4, SUControls.SUGridToolTipType)
        trgPedido_L01C02.VListStyle = 0
        trgPedido_L01C02.Width = 10
        trgPedido_L01C02.ZeroIsValid = False
        trgPedido_L01C03.Alignment = CType(1, SUControls.SUGridAlignment)
        trgPedido_L01C03.Header = "Requisição"
        trgPedido_L01C03.Length = 0
        trgPedido_L01C03.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgPedido_L01C03.ToolTipType = CType(4, SUControls.SUGridToolTipType)
        trgPedido_L01C03.VListStyle = 0
        trgPedido_L01C03.Width = 13
        trgPedido_L01C03.ZeroIsValid = False
        trgPedido_L01C04.Alignment = CType(0, SUControls.SUGridAlignment)
        trgPedido_L01C04.Header = "Produto"
        trgPedido_L01C04.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        trgPedido_L01C04.Length = 0
        trgPedido_L01C04.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgPedido_L01C04.ToolTipType = CType(4, SUControls.SUGridToolTipType)
        trgPedido_L01C04.VListStyle = 0
        trgPedido_L01C04.Width = 43
        trgPedido_L01C04.ZeroIsValid = False
        trgPedido_L01C05.Alignment = CType(1, SUControls.SUGridAlignment)
        trgPedido_L01C05.Header = "Quant. Pedida"
        trgPedido_L01C05.Length = 0
        trgPedido_L01C05.Mask = "&"
        trgPedido_L01C05.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgPedido_L01C05.ToolTipType = CType(4, SUControls.SUGridToolTipType)
        trgPedido_L01C05.VListStyle = 0
        trgPedido_L01C05.Width = 13
        trgPedido_L01C05.ZeroIsValid = False
        trgPedido_L01C06.Alignment = CType(1, SUControls.SUGridAlignment)
        trgPedido_L01C06.Header = "Cancelada"
        trgPedido_L01C06.Mask = "&&&&&"
        trgPedido_L01C06.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgPedido_L01C06.ToolTipType = CType(4, SUControls.SUGridToolTipType)
        trgPedido_L01C06.VListStyle = 0
        trgPedido_L01C06.Width = 11
        trgPedido_L01C06.ZeroIsValid = False
        trgPedido_L01C07.Alignment = CType(1, SUControls.SUGridAlignment)
        trgPedido_L01C07.Header = "Pendente"
        trgPedido_L01C07.LeaveIfEmpty = True
        trgPedido_L01C07.Length = 0
        trgPedido_L01C07.Required = True
        trgPedido_L01C07.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgPedido_L01C07.ToolTipType = CType(4, SUControls.SUGridToolTipType)
        trgPedido_L01C07.VListStyle = 0
        trgPedido_L01C07.Width = 12
        trgPedido_L01C07.ZeroIsValid = False
        trgPedido_L01.Columns.Add(trgPedido_L01C01)
        trgPedido_L01.Columns.Add(trgPedido_L01C02)
        trgPedido_L01.Columns.Add(trgPedido_L01C03)
        trgPedido_L01.Columns.Add(trgPedido_L01C04)
        trgPedido_L01.Columns.Add(trgPedido_L01C05)
        trgPedido_L01.Columns.Add(trgPedido_L01C06)
        trgPedido_L01.Columns.Add(trgPedido_L01C07)
        Me.trgPedido.Layouts.Add(trgPedido_L01)
        Me.trgPedido.LineInsertType = CType(0, SUControls.SUGridLineInsertType)
        Me.trgPedido.Location = New System.Drawing.Point(8, 58)
        Me.trgPedido.Name = "trgPedido"
        Me.trgPedido.RemoveEmptyRowOnExit = True
        Me.trgPedido.Size = New System.Drawing.Size(725, 394)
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
        Me.tabAbas_TabPage1.Size = New System.Drawing.Size(737, 452)
        Me.tabAbas_TabPage1.TabIndex = 1
        Me.tabAbas_TabPage1.Text = "Produto"
        '
        'txtqtdeMaterial
        '
        Me.txtqtdeMaterial.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtqtdeMaterial.Caption = "Quantidade:"
        Me.txtqtdeMaterial.ConsiderNullAsZero = False
        Me.txtqtdeMaterial.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtqtdeMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdeMaterial.HelpContextID = 10
        Me.txtqtdeMaterial.KeyPreview = True
        Me.txtqtdeMaterial.Location = New System.Drawing.Point(6, 53)
        Me.txtqtdeMaterial.Mask = "#######0,00"
        Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
        Me.txtqtdeMaterial.Size = New System.Drawing.Size(178, 20)
        Me.txtqtdeMaterial.TabIndex = 3
        Me.txtqtdeMaterial.Tag = ""
        Me.txtqtdeMaterial.ThousandDelimiter = True
        '
        'txtvlPrecoUnitario
        '
        Me.txtvlPrecoUnitario.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtvlPrecoUnitario.Caption = "Preço Unitário:"
        Me.txtvlPrecoUnitario.ConsiderNullAsZero = False
        Me.txtvlPrecoUnitario.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtvlPrecoUnitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlPrecoUnitario.HelpContextID = 11
        Me.txtvlPrecoUnitario.KeyPreview = True
        Me.txtvlPrecoUnitario.Location = New System.Drawing.Point(189, 53)
        Me.txtvlPrecoUnitario.Mask = "########0,0000"
        Me.txtvlPrecoUnitario.Name = "txtvlPrecoUnitario"
        Me.txtvlPrecoUnitario.Size = New System.Drawing.Size(190, 20)
        Me.txtvlPrecoUnitario.TabIndex = 4
        Me.txtvlPrecoUnitario.Tag = ""
        Me.txtvlPrecoUnitario.ThousandDelimiter = True
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = CType(1, SUControls.SUMaskDataType)
        Me.mskcdMaterial.DescriptionLength = 29
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 8
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(27, 29)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskcdMaterial.Size = New System.Drawing.Size(455, 20)
        Me.mskcdMaterial.TabIndex = 1
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = 0
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.HelpContextID = 203010025
        Me.trgMaterial.KeyPreview = True
        trgMaterial_L01C01.Alignment = CType(1, SUControls.SUGridAlignment)
        trgMaterial_L01C01.Header = "Código"
        trgMaterial_L01C01.HeaderAlign = CType(1, SUControls.SUGridAlignment)
        trgMaterial_L01C01.Length = 8
        trgMaterial_L01C01.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgMaterial_L01C01.VListStyle = 0
        trgMaterial_L01C01.Width = 9
        trgMaterial_L01C01.ZeroIsValid = False
        trgMaterial_L01C02.Alignment = CType(0, SUControls.SUGridAlignment)
        trgMaterial_L01C02.Header = "Descrição do Produto"
        trgMaterial_L01C02.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        trgMaterial_L01C02.Length = 17
        trgMaterial_L01C02.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgMaterial_L01C02.ToolTipType = CType(4, SUControls.SUGridToolTipType)
        trgMaterial_L01C02.VListStyle = 0
        trgMaterial_L01C02.Width = 30
        trgMaterial_L01C02.ZeroIsValid = False
        trgMaterial_L01C03.Alignment = CType(0, SUControls.SUGridAlignment)
        trgMaterial_L01C03.ColumnType = CType(0, SUControls.SUGridColumnType)
        trgMaterial_L01C03.Header = "Unid."
        trgMaterial_L01C03.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        trgMaterial_L01C03.Length = 0
        trgMaterial_L01C03.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgMaterial_L01C03.VListStyle = 0
        trgMaterial_L01C03.Width = 5
        trgMaterial_L01C03.ZeroIsValid = False
        trgMaterial_L01C04.Alignment = CType(0, SUControls.SUGridAlignment)
        trgMaterial_L01C04.Header = "Empenho"
        trgMaterial_L01C04.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        trgMaterial_L01C04.HelpButton = True
        trgMaterial_L01C04.Length = 0
        trgMaterial_L01C04.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgMaterial_L01C04.VListStyle = 0
        trgMaterial_L01C04.Width = 11
        trgMaterial_L01C04.ZeroIsValid = False
        trgMaterial_L01C05.Alignment = CType(1, SUControls.SUGridAlignment)
        trgMaterial_L01C05.Header = "Quant."
        trgMaterial_L01C05.HeaderAlign = CType(1, SUControls.SUGridAlignment)
        trgMaterial_L01C05.Length = 0
        trgMaterial_L01C05.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgMaterial_L01C05.VListStyle = 0
        trgMaterial_L01C05.Width = 14
        trgMaterial_L01C05.ZeroIsValid = False
        trgMaterial_L01C06.Alignment = CType(1, SUControls.SUGridAlignment)
        trgMaterial_L01C06.Header = "Preço Unitário"
        trgMaterial_L01C06.HeaderAlign = CType(1, SUControls.SUGridAlignment)
        trgMaterial_L01C06.Length = 0
        trgMaterial_L01C06.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgMaterial_L01C06.VListStyle = 0
        trgMaterial_L01C06.ZeroIsValid = False
        trgMaterial_L01C07.Alignment = CType(1, SUControls.SUGridAlignment)
        trgMaterial_L01C07.Header = "Preço Total"
        trgMaterial_L01C07.HeaderAlign = CType(1, SUControls.SUGridAlignment)
        trgMaterial_L01C07.Length = 0
        trgMaterial_L01C07.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgMaterial_L01C07.VListStyle = 0
        trgMaterial_L01C07.Width = 13
        trgMaterial_L01C07.ZeroIsValid = False
        trgMaterial_L01C08.Alignment = CType(1, SUControls.SUGridAlignment)
        trgMaterial_L01C08.Header = "% IPI"
        trgMaterial_L01C08.Length = 0
        trgMaterial_L01C08.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgMaterial_L01C08.VListStyle = 0
        trgMaterial_L01C08.Width = 8
        trgMaterial_L01C08.ZeroIsValid = False
        trgMaterial_L01C09.Alignment = CType(0, SUControls.SUGridAlignment)
        trgMaterial_L01C09.ColumnType = CType(0, SUControls.SUGridColumnType)
        trgMaterial_L01C09.Header = "Desc."
        trgMaterial_L01C09.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        trgMaterial_L01C09.Length = 0
        trgMaterial_L01C09.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        trgMaterial_L01C09.VListStyle = 0
        trgMaterial_L01C09.Width = 9
        trgMaterial_L01C09.ZeroIsValid = False
        trgMaterial_L01.Columns.Add(trgMaterial_L01C01)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C02)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C03)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C04)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C05)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C06)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C07)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C08)
        trgMaterial_L01.Columns.Add(trgMaterial_L01C09)
        Me.trgMaterial.Layouts.Add(trgMaterial_L01)
        Me.trgMaterial.LineInsertType = CType(0, SUControls.SUGridLineInsertType)
        Me.trgMaterial.Location = New System.Drawing.Point(7, 81)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(725, 358)
        Me.trgMaterial.TabIndex = 7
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
        Me.txtsgUnidade.Location = New System.Drawing.Point(488, 29)
        Me.txtsgUnidade.MaxLength = 32767
        Me.txtsgUnidade.Name = "txtsgUnidade"
        Me.txtsgUnidade.Size = New System.Drawing.Size(110, 20)
        Me.txtsgUnidade.TabIndex = 2
        '
        'txtPerIPI
        '
        Me.txtPerIPI.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtPerIPI.Caption = "% IPI:"
        Me.txtPerIPI.ConsiderNullAsZero = False
        Me.txtPerIPI.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtPerIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPerIPI.KeyPreview = True
        Me.txtPerIPI.Location = New System.Drawing.Point(388, 53)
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
        Me.txtnrEmpenho.HelpContextID = 9
        Me.txtnrEmpenho.KeyPreview = True
        Me.txtnrEmpenho.Location = New System.Drawing.Point(19, 3)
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
        Me.chkinDesconto.HelpContextID = 12
        Me.chkinDesconto.Location = New System.Drawing.Point(488, 57)
        Me.chkinDesconto.Name = "chkinDesconto"
        Me.chkinDesconto.Size = New System.Drawing.Size(120, 18)
        Me.chkinDesconto.TabIndex = 6
        Me.chkinDesconto.Text = "&Incide Desconto"
        Me.chkinDesconto.UseVisualStyleBackColor = False
        '
        'tabAbas_TabPage2
        '
        Me.tabAbas_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabAbas_TabPage2.Controls.Add(Me.picPagina3)
        Me.tabAbas_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabAbas_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.tabAbas_TabPage2.Name = "tabAbas_TabPage2"
        Me.tabAbas_TabPage2.Size = New System.Drawing.Size(737, 452)
        Me.tabAbas_TabPage2.TabIndex = 2
        Me.tabAbas_TabPage2.Text = "Total"
        '
        'picPagina3
        '
        Me.picPagina3.Appearance = CType(0, VBLibrary.VB6AppearanceConstants)
        Me.picPagina3.AutoRedraw = True
        Me.picPagina3.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina3.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picPagina3.Controls.Add(Me.txtVlArredondamentoNota)
        Me.picPagina3.Controls.Add(Me.txtvlTotalProduto)
        Me.picPagina3.Controls.Add(Me.txtvlDesconto)
        Me.picPagina3.Controls.Add(Me.txtvlIPI)
        Me.picPagina3.Controls.Add(Me.txtvlFrete)
        Me.picPagina3.Controls.Add(Me.txtvlDespesa)
        Me.picPagina3.Controls.Add(Me.txtvlTotalNota)
        Me.picPagina3.Controls.Add(Me.txtvlBaseDesconto)
        Me.picPagina3.Controls.Add(Me.txtvlBaseIPI)
        Me.picPagina3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picPagina3.Location = New System.Drawing.Point(8, 33)
        Me.picPagina3.Name = "picPagina3"
        Me.picPagina3.Size = New System.Drawing.Size(602, 198)
        Me.picPagina3.TabIndex = 0
        '
        'txtVlArredondamentoNota
        '
        Me.txtVlArredondamentoNota.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtVlArredondamentoNota.Caption = "Valor de Arredondamento:"
        Me.txtVlArredondamentoNota.ConsiderNullAsZero = False
        Me.txtVlArredondamentoNota.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtVlArredondamentoNota.Enabled = False
        Me.txtVlArredondamentoNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVlArredondamentoNota.HelpContextID = 203010014
        Me.txtVlArredondamentoNota.KeyPreview = True
        Me.txtVlArredondamentoNota.Location = New System.Drawing.Point(26, 147)
        Me.txtVlArredondamentoNota.Mask = "#############0,00"
        Me.txtVlArredondamentoNota.Name = "txtVlArredondamentoNota"
        Me.txtVlArredondamentoNota.Size = New System.Drawing.Size(273, 20)
        Me.txtVlArredondamentoNota.TabIndex = 8
        Me.txtVlArredondamentoNota.Tag = ""
        Me.txtVlArredondamentoNota.ThousandDelimiter = True
        '
        'txtvlTotalProduto
        '
        Me.txtvlTotalProduto.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtvlTotalProduto.Caption = "Total do Produto:"
        Me.txtvlTotalProduto.ConsiderNullAsZero = False
        Me.txtvlTotalProduto.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtvlTotalProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlTotalProduto.HelpContextID = 13
        Me.txtvlTotalProduto.KeyPreview = True
        Me.txtvlTotalProduto.Location = New System.Drawing.Point(66, 13)
        Me.txtvlTotalProduto.Mask = "#############0,00"
        Me.txtvlTotalProduto.Name = "txtvlTotalProduto"
        Me.txtvlTotalProduto.Size = New System.Drawing.Size(233, 20)
        Me.txtvlTotalProduto.TabIndex = 0
        Me.txtvlTotalProduto.Tag = ""
        Me.txtvlTotalProduto.ThousandDelimiter = True
        '
        'txtvlDesconto
        '
        Me.txtvlDesconto.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtvlDesconto.Caption = "Desconto:"
        Me.txtvlDesconto.ConsiderNullAsZero = False
        Me.txtvlDesconto.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtvlDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlDesconto.HelpContextID = 14
        Me.txtvlDesconto.KeyPreview = True
        Me.txtvlDesconto.Location = New System.Drawing.Point(373, 12)
        Me.txtvlDesconto.Mask = "#############0,00"
        Me.txtvlDesconto.Name = "txtvlDesconto"
        Me.txtvlDesconto.Size = New System.Drawing.Size(201, 20)
        Me.txtvlDesconto.TabIndex = 1
        Me.txtvlDesconto.Tag = ""
        Me.txtvlDesconto.ThousandDelimiter = True
        '
        'txtvlIPI
        '
        Me.txtvlIPI.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtvlIPI.Caption = "IPI:"
        Me.txtvlIPI.ConsiderNullAsZero = False
        Me.txtvlIPI.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtvlIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlIPI.HelpContextID = 15
        Me.txtvlIPI.KeyPreview = True
        Me.txtvlIPI.Location = New System.Drawing.Point(134, 46)
        Me.txtvlIPI.Mask = "#############0,00"
        Me.txtvlIPI.Name = "txtvlIPI"
        Me.txtvlIPI.Size = New System.Drawing.Size(165, 20)
        Me.txtvlIPI.TabIndex = 2
        Me.txtvlIPI.Tag = ""
        Me.txtvlIPI.ThousandDelimiter = True
        '
        'txtvlFrete
        '
        Me.txtvlFrete.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtvlFrete.Caption = "Frete:"
        Me.txtvlFrete.ConsiderNullAsZero = False
        Me.txtvlFrete.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtvlFrete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlFrete.HelpContextID = 16
        Me.txtvlFrete.KeyPreview = True
        Me.txtvlFrete.Location = New System.Drawing.Point(398, 46)
        Me.txtvlFrete.Mask = "#############0,00"
        Me.txtvlFrete.Name = "txtvlFrete"
        Me.txtvlFrete.Size = New System.Drawing.Size(177, 20)
        Me.txtvlFrete.TabIndex = 3
        Me.txtvlFrete.Tag = ""
        Me.txtvlFrete.ThousandDelimiter = True
        '
        'txtvlDespesa
        '
        Me.txtvlDespesa.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtvlDespesa.Caption = "Despesas:"
        Me.txtvlDespesa.ConsiderNullAsZero = False
        Me.txtvlDespesa.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtvlDespesa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlDespesa.HelpContextID = 17
        Me.txtvlDespesa.KeyPreview = True
        Me.txtvlDespesa.Location = New System.Drawing.Point(98, 80)
        Me.txtvlDespesa.Mask = "#############0,00"
        Me.txtvlDespesa.Name = "txtvlDespesa"
        Me.txtvlDespesa.Size = New System.Drawing.Size(201, 20)
        Me.txtvlDespesa.TabIndex = 4
        Me.txtvlDespesa.Tag = ""
        Me.txtvlDespesa.ThousandDelimiter = True
        '
        'txtvlTotalNota
        '
        Me.txtvlTotalNota.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtvlTotalNota.Caption = "Total da Nota:"
        Me.txtvlTotalNota.ConsiderNullAsZero = False
        Me.txtvlTotalNota.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtvlTotalNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlTotalNota.HelpContextID = 18
        Me.txtvlTotalNota.KeyPreview = True
        Me.txtvlTotalNota.Location = New System.Drawing.Point(357, 80)
        Me.txtvlTotalNota.Mask = "#############0,00"
        Me.txtvlTotalNota.Name = "txtvlTotalNota"
        Me.txtvlTotalNota.Size = New System.Drawing.Size(217, 20)
        Me.txtvlTotalNota.TabIndex = 5
        Me.txtvlTotalNota.Tag = ""
        Me.txtvlTotalNota.ThousandDelimiter = True
        '
        'txtvlBaseDesconto
        '
        Me.txtvlBaseDesconto.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtvlBaseDesconto.Caption = "Base de Calculo do Desconto:"
        Me.txtvlBaseDesconto.ConsiderNullAsZero = False
        Me.txtvlBaseDesconto.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtvlBaseDesconto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlBaseDesconto.HelpContextID = 19
        Me.txtvlBaseDesconto.KeyPreview = True
        Me.txtvlBaseDesconto.Location = New System.Drawing.Point(6, 114)
        Me.txtvlBaseDesconto.Mask = "#############0,00"
        Me.txtvlBaseDesconto.Name = "txtvlBaseDesconto"
        Me.txtvlBaseDesconto.Size = New System.Drawing.Size(293, 20)
        Me.txtvlBaseDesconto.TabIndex = 6
        Me.txtvlBaseDesconto.Tag = ""
        Me.txtvlBaseDesconto.ThousandDelimiter = True
        '
        'txtvlBaseIPI
        '
        Me.txtvlBaseIPI.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.txtvlBaseIPI.Caption = "Base de Calculo do IPI:"
        Me.txtvlBaseIPI.ConsiderNullAsZero = False
        Me.txtvlBaseIPI.DataType = CType(1, SUControls.SUMaskDataType)
        Me.txtvlBaseIPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtvlBaseIPI.HelpContextID = 20
        Me.txtvlBaseIPI.KeyPreview = True
        Me.txtvlBaseIPI.Location = New System.Drawing.Point(313, 114)
        Me.txtvlBaseIPI.Mask = "#############0,00"
        Me.txtvlBaseIPI.Name = "txtvlBaseIPI"
        Me.txtvlBaseIPI.Size = New System.Drawing.Size(261, 20)
        Me.txtvlBaseIPI.TabIndex = 7
        Me.txtvlBaseIPI.Tag = ""
        Me.txtvlBaseIPI.ThousandDelimiter = True
        '
        'txtnrSerie
        '
        Me.txtnrSerie.Caption = "Série da Nota:"
        Me.txtnrSerie.ConsiderNullAsZero = False
        Me.txtnrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrSerie.HelpContextID = 4
        Me.txtnrSerie.KeyPreview = True
        Me.txtnrSerie.Location = New System.Drawing.Point(276, 90)
        Me.txtnrSerie.MaxLength = 5
        Me.txtnrSerie.Name = "txtnrSerie"
        Me.txtnrSerie.Size = New System.Drawing.Size(147, 20)
        Me.txtnrSerie.TabIndex = 5
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.HelpContextID = 5
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(565, 90)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 7
        '
        'mskcdFornecedor
        '
        Me.mskcdFornecedor.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.mskcdFornecedor.Caption = "Fornecedor:"
        Me.mskcdFornecedor.ConsiderNullAsZero = False
        Me.mskcdFornecedor.DataType = CType(1, SUControls.SUMaskDataType)
        Me.mskcdFornecedor.DescriptionLength = 34
        Me.mskcdFornecedor.DescriptionSpace = 270
        Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedor.HelpButton = True
        Me.mskcdFornecedor.HelpContextID = 1
        Me.mskcdFornecedor.KeyPreview = True
        Me.mskcdFornecedor.Location = New System.Drawing.Point(34, 43)
        Me.mskcdFornecedor.Mask = "#####"
        Me.mskcdFornecedor.Name = "mskcdFornecedor"
        Me.mskcdFornecedor.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskcdFornecedor.Size = New System.Drawing.Size(531, 20)
        Me.mskcdFornecedor.TabIndex = 1
        '
        'msknrNota
        '
        Me.msknrNota.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.msknrNota.Caption = "Número da Nota:"
        Me.msknrNota.ConsiderNullAsZero = False
        Me.msknrNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrNota.HelpButton = True
        Me.msknrNota.HelpContextID = 3
        Me.msknrNota.KeyPreview = True
        Me.msknrNota.Location = New System.Drawing.Point(10, 90)
        Me.msknrNota.MaxLength = 15
        Me.msknrNota.Name = "msknrNota"
        Me.msknrNota.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.msknrNota.Size = New System.Drawing.Size(254, 20)
        Me.msknrNota.TabIndex = 4
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 2
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(562, 44)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtMovimento.Size = New System.Drawing.Size(171, 20)
        Me.mskdtMovimento.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, VBLibrary.VBRUN.AlignConstants)
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "G"
        sbbButtonBar_B01.[Default] = True
        sbbButtonBar_B01.Enabled = False
        sbbButtonBar_B01.Text = "Grava"
        sbbButtonBar_B02.AccessKey = "E"
        sbbButtonBar_B02.[Default] = True
        sbbButtonBar_B02.Enabled = False
        sbbButtonBar_B02.Text = "Exclui"
        SuButtonBarButton5.AccessKey = "X"
        SuButtonBarButton5.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton5.Text = "Anexos"
        sbbButtonBar_B03.AccessKey = "I"
        sbbButtonBar_B03.Text = "Imprime"
        SuButtonBarButton6.AccessKey = "L"
        SuButtonBarButton6.CausesValidation = False
        SuButtonBarButton6.[Default] = True
        SuButtonBarButton6.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B03)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(749, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskcdCFOP
        '
        Me.mskcdCFOP.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.mskcdCFOP.Caption = "C.F.O.P:"
        Me.mskcdCFOP.ConsiderNullAsZero = False
        Me.mskcdCFOP.DataType = CType(1, SUControls.SUMaskDataType)
        Me.mskcdCFOP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdCFOP.HelpButton = True
        Me.mskcdCFOP.HelpContextID = 203010001
        Me.mskcdCFOP.KeyPreview = True
        Me.mskcdCFOP.Location = New System.Drawing.Point(437, 91)
        Me.mskcdCFOP.Mask = "####"
        Me.mskcdCFOP.Name = "mskcdCFOP"
        Me.mskcdCFOP.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskcdCFOP.Size = New System.Drawing.Size(102, 20)
        Me.mskcdCFOP.TabIndex = 6
        '
        'mskNrNFSe
        '
        Me.mskNrNFSe.Alignment = CType(1, SUControls.SUMaskAlignment)
        Me.mskNrNFSe.Caption = "Número da NFS-e:"
        Me.mskNrNFSe.ConsiderNullAsZero = False
        Me.mskNrNFSe.DataType = CType(1, SUControls.SUMaskDataType)
        Me.mskNrNFSe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrNFSe.HelpButton = True
        Me.mskNrNFSe.HelpContextID = 1
        Me.mskNrNFSe.KeyPreview = True
        Me.mskNrNFSe.Location = New System.Drawing.Point(6, 66)
        Me.mskNrNFSe.Mask = "###############"
        Me.mskNrNFSe.Name = "mskNrNFSe"
        Me.mskNrNFSe.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskNrNFSe.Size = New System.Drawing.Size(229, 20)
        Me.mskNrNFSe.TabIndex = 3
        '
        'cmdCadFornecedor
        '
        Me.cmdCadFornecedor.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdCadFornecedor.FlatAppearance.BorderSize = 0
        Me.cmdCadFornecedor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdCadFornecedor.Image = CType(resources.GetObject("cmdCadFornecedor.Image"), System.Drawing.Image)
        Me.cmdCadFornecedor.Location = New System.Drawing.Point(163, 43)
        Me.cmdCadFornecedor.Name = "cmdCadFornecedor"
        Me.cmdCadFornecedor.Picture = CType(resources.GetObject("cmdCadFornecedor.Picture"), System.Drawing.Image)
        Me.cmdCadFornecedor.Size = New System.Drawing.Size(22, 19)
        Me.cmdCadFornecedor.Style = CType(1, VBLibrary.VBRUN.ButtonConstants)
        Me.cmdCadFornecedor.TabIndex = 48
        Me.cmdCadFornecedor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.cmdCadFornecedor, "Cadastro de Fornecedor")
        Me.cmdCadFornecedor.UseVisualStyleBackColor = False
        '
        'frmNotaObras
        '
        Me.BorderStyle = CType(1, VBLibrary.VBRUN.FormBorderStyleConstants)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(749, 598)
        Me.Controls.Add(Me.cmdCadFornecedor)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.txtnrSerie)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.tabAbas)
        Me.Controls.Add(Me.mskcdFornecedor)
        Me.Controls.Add(Me.msknrNota)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdCFOP)
        Me.Controls.Add(Me.mskNrNFSe)
        Me.HelpContextID = 203010300
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(309, 325)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmNotaObras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Nota de Compra - Obras e Serviços"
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
        CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina3.ResumeLayout(False)
        CType(Me.txtVlArredondamentoNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlTotalProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlDesconto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlIPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlFrete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlDespesa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlTotalNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlBaseDesconto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtvlBaseIPI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrNFSe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region


#Region " VB6 Upgrade: SU Named Control Array Properties "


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

    Public WithEvents picPagina3 As SUControls.SUPictureBox

    Public WithEvents txtVlArredondamentoNota As SUControls.SUMask

    Public WithEvents txtvlTotalProduto As SUControls.SUMask

    Public WithEvents txtvlDesconto As SUControls.SUMask

    Public WithEvents txtvlIPI As SUControls.SUMask

    Public WithEvents txtvlFrete As SUControls.SUMask

    Public WithEvents txtvlDespesa As SUControls.SUMask

    Public WithEvents txtvlTotalNota As SUControls.SUMask

    Public WithEvents txtvlBaseDesconto As SUControls.SUMask

    Public WithEvents txtvlBaseIPI As SUControls.SUMask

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

    Public trgEmpenhosMaterial_L01 As SUControls.SUGridLayout
    Public trgEmpenhosMaterial_L01C01 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C02 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C03 As SUControls.SUGridColumn
    Public trgEmpenhosMaterial_L01C04 As SUControls.SUGridColumn

    Public WithEvents mskcdCFOP As SUControls.SUMask

    Public WithEvents mskNrNFSe As SUControls.SUMask
    Friend WithEvents cmdCadFornecedor As SUControls.SUFocuslessButton

#End Region

    Public WithEvents chkCarregaItens As SUControls.SUCheckBox
    Public WithEvents mskAnoAutorizacao As SUControls.SUMask
End Class
