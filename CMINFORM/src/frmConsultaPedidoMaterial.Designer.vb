<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaPedidoMaterial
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
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        Me.InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ColumnLayout10 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim Column11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column15 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column16 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim ColumnLayout9 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim Column1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim Column7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaPedidoMaterial))
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.picConsulta = New SUControls.SUTab()
        Me.picConsulta_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picPedido = New SUControls.SUPictureBox()
        Me.trgPedido = New SUControls.SUGrid()
        Me.picConsulta_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picItemPedido = New SUControls.SUPictureBox()
        Me.trgItemPedido = New SUControls.SUGrid()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.lblnrPedido = New SUControls.SULabel()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdProduto = New SUControls.SUMask()
        Me.lbldsClassificacao = New SUControls.SULabel()
        Me.lbldaProduto = New SUControls.SULabel()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.mskdtFim = New SUControls.SUMask()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.chkTipoPedido1 = New SUControls.SUCheckBox()
        Me.chkTipoPedido0 = New SUControls.SUCheckBox()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Frame3D6.SuspendLayout()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta.SuspendLayout()
        Me.picConsulta_TabPage0.SuspendLayout()
        CType(Me.picPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPedido.SuspendLayout()
        CType(Me.trgPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage1.SuspendLayout()
        CType(Me.picItemPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picItemPedido.SuspendLayout()
        CType(Me.trgItemPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D4.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(4, 38)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(153, 101)
        Me.Frame3D6.TabIndex = 0
        Me.Frame3D6.TabStop = False
        Me.Frame3D6.Text = "Tipo de Produto"
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 304020009
        Me.chkTipoProduto2.Location = New System.Drawing.Point(8, 74)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(132, 18)
        Me.chkTipoProduto2.TabIndex = 3
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 304020007
        Me.chkTipoProduto0.Location = New System.Drawing.Point(7, 18)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(136, 18)
        Me.chkTipoProduto0.TabIndex = 1
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 304020008
        Me.chkTipoProduto1.Location = New System.Drawing.Point(8, 46)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(135, 18)
        Me.chkTipoProduto1.TabIndex = 2
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'picConsulta
        '
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage0)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage1)
        Me.picConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta.ItemSize = New System.Drawing.Size(62, 20)
        Me.picConsulta.Location = New System.Drawing.Point(4, 143)
        Me.picConsulta.Multiline = True
        Me.picConsulta.Name = "picConsulta"
        Me.picConsulta.SelectedIndex = 0
        Me.picConsulta.ShowToolTips = True
        Me.picConsulta.Size = New System.Drawing.Size(617, 198)
        Me.picConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picConsulta.Tab = 0
        Me.picConsulta.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picConsulta.TabIndex = 16
        Me.picConsulta.TabMaxWidth = 0!
        '
        'picConsulta_TabPage0
        '
        Me.picConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage0.Controls.Add(Me.picPedido)
        Me.picConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage0.Name = "picConsulta_TabPage0"
        Me.picConsulta_TabPage0.Size = New System.Drawing.Size(609, 170)
        Me.picConsulta_TabPage0.TabIndex = 0
        Me.picConsulta_TabPage0.Text = "Pedidos"
        '
        'picPedido
        '
        Me.picPedido.AutoRedraw = True
        Me.picPedido.BackColor = System.Drawing.SystemColors.Control
        Me.picPedido.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picPedido.Controls.Add(Me.trgPedido)
        Me.picPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPedido.ForeColor = System.Drawing.SystemColors.Control
        Me.picPedido.Location = New System.Drawing.Point(4, 4)
        Me.picPedido.Name = "picPedido"
        Me.picPedido.Size = New System.Drawing.Size(609, 162)
        Me.picPedido.TabIndex = 21
        '
        'trgPedido
        '
        Me.trgPedido.AutoRedraw = True
        Me.trgPedido.DataMode = SUControls.SUGridDataMode.DBLess
        Me.trgPedido.FillStyle = VBLibrary.VBRUN.FillStyleConstants.Solid
        Me.trgPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPedido.KeyPreview = True
        Column11.Alignment = SUControls.SUGridAlignment.RightAlign
        Column11.ColumnType = SUControls.SUGridColumnType.dbBound
        Column11.Field = "cdUnidadeGestora"
        Column11.Header = "Unidade Gestora"
        Column11.Mask = "&&&&&"
        Column11.Scrollbar = SUControls.SUGridScrollBar.None
        Column11.VListStyle = 0
        Column11.Width = 14
        Column11.ZeroIsValid = False
        Column12.Alignment = SUControls.SUGridAlignment.LeftAlign
        Column12.ColumnType = SUControls.SUGridColumnType.dbBound
        Column12.Field = "cdAlmoxarifado"
        Column12.HeaderAlign = SUControls.SUGridAlignment.LeftAlign
        Column12.Length = 0
        Column12.Scrollbar = SUControls.SUGridScrollBar.None
        Column12.Visible = False
        Column12.VListStyle = 0
        Column12.Width = 44
        Column12.ZeroIsValid = False
        Column13.Alignment = SUControls.SUGridAlignment.LeftAlign
        Column13.ColumnType = SUControls.SUGridColumnType.dbBound
        Column13.Field = "inAplicacao"
        Column13.Header = "Aplicacao"
        Column13.HeaderAlign = SUControls.SUGridAlignment.LeftAlign
        Column13.Length = 0
        Column13.Scrollbar = SUControls.SUGridScrollBar.None
        Column13.Visible = False
        Column13.VListStyle = 0
        Column13.Width = 0
        Column13.ZeroIsValid = False
        Column14.Alignment = SUControls.SUGridAlignment.LeftAlign
        Column14.FetchAttributes = True
        Column14.Header = "Almoxarifado"
        Column14.HeaderAlign = SUControls.SUGridAlignment.LeftAlign
        Column14.Length = 0
        Column14.Scrollbar = SUControls.SUGridScrollBar.None
        Column14.VListStyle = 0
        Column14.Width = 37
        Column14.ZeroIsValid = False
        Column15.Alignment = SUControls.SUGridAlignment.LeftAlign
        Column15.ColumnType = SUControls.SUGridColumnType.dbBound
        Column15.Field = "nrPedido"
        Column15.Header = "Pedido"
        Column15.HeaderAlign = SUControls.SUGridAlignment.LeftAlign
        Column15.Length = 0
        Column15.Scrollbar = SUControls.SUGridScrollBar.None
        Column15.VListStyle = 0
        Column15.Width = 29
        Column15.ZeroIsValid = False
        Column16.Alignment = SUControls.SUGridAlignment.LeftAlign
        Column16.ColumnType = SUControls.SUGridColumnType.dbBound
        Column16.Field = "dtPedido"
        Column16.Header = "Data do Pedido"
        Column16.HeaderAlign = SUControls.SUGridAlignment.LeftAlign
        Column16.Length = 0
        Column16.Scrollbar = SUControls.SUGridScrollBar.None
        Column16.VListStyle = 0
        Column16.Width = 12
        Column16.ZeroIsValid = False
        ColumnLayout10.Columns.Add(Column11)
        ColumnLayout10.Columns.Add(Column12)
        ColumnLayout10.Columns.Add(Column13)
        ColumnLayout10.Columns.Add(Column14)
        ColumnLayout10.Columns.Add(Column15)
        ColumnLayout10.Columns.Add(Column16)
        Me.trgPedido.Layouts.Add(ColumnLayout10)
        Me.trgPedido.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgPedido.Location = New System.Drawing.Point(0, 4)
        Me.trgPedido.Name = "trgPedido"
        Me.trgPedido.RemoveEmptyRowOnExit = True
        Me.trgPedido.Size = New System.Drawing.Size(597, 142)
        Me.trgPedido.TabIndex = 22
        Me.trgPedido.TabStop = False
        '
        'picConsulta_TabPage1
        '
        Me.picConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage1.Controls.Add(Me.picItemPedido)
        Me.picConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage1.Name = "picConsulta_TabPage1"
        Me.picConsulta_TabPage1.Size = New System.Drawing.Size(609, 170)
        Me.picConsulta_TabPage1.TabIndex = 1
        Me.picConsulta_TabPage1.Text = "Itens do pedido"
        '
        'picItemPedido
        '
        Me.picItemPedido.AutoRedraw = True
        Me.picItemPedido.BackColor = System.Drawing.SystemColors.Control
        Me.picItemPedido.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picItemPedido.Controls.Add(Me.trgItemPedido)
        Me.picItemPedido.Controls.Add(Me.Frame3D2)
        Me.picItemPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picItemPedido.ForeColor = System.Drawing.SystemColors.Control
        Me.picItemPedido.Location = New System.Drawing.Point(4, 8)
        Me.picItemPedido.Name = "picItemPedido"
        Me.picItemPedido.Size = New System.Drawing.Size(609, 162)
        Me.picItemPedido.TabIndex = 17
        '
        'trgItemPedido
        '
        Me.trgItemPedido.AutoRedraw = True
        Me.trgItemPedido.DataMode = SUControls.SUGridDataMode.DBLess
        Me.trgItemPedido.FillStyle = VBLibrary.VBRUN.FillStyleConstants.Solid
        Me.trgItemPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItemPedido.KeyPreview = True
        Column1.Alignment = SUControls.SUGridAlignment.LeftAlign
        Column1.ColumnType = SUControls.SUGridColumnType.dbBound
        Column1.Field = "nrRequisicao"
        Column1.Header = "Requisição"
        Column1.HeaderAlign = SUControls.SUGridAlignment.LeftAlign
        Column1.Length = 0
        Column1.Scrollbar = SUControls.SUGridScrollBar.None
        Column1.VListStyle = 0
        Column1.Width = 12
        Column1.ZeroIsValid = False
        Column2.Alignment = SUControls.SUGridAlignment.LeftAlign
        Column2.ColumnType = SUControls.SUGridColumnType.dbBound
        Column2.Field = "cdMaterial"
        Column2.HeaderAlign = SUControls.SUGridAlignment.LeftAlign
        Column2.Length = 0
        Column2.Scrollbar = SUControls.SUGridScrollBar.None
        Column2.Visible = False
        Column2.VListStyle = 0
        Column2.Width = 0
        Column2.ZeroIsValid = False
        Column3.Alignment = SUControls.SUGridAlignment.LeftAlign
        Column3.FetchAttributes = True
        Column3.Header = "Produto"
        Column3.HeaderAlign = SUControls.SUGridAlignment.LeftAlign
        Column3.Length = 0
        Column3.Scrollbar = SUControls.SUGridScrollBar.None
        Column3.VListStyle = 0
        Column3.Width = 48
        Column3.ZeroIsValid = False
        Column4.Alignment = SUControls.SUGridAlignment.LeftAlign
        Column4.FetchAttributes = True
        Column4.Header = "Unid."
        Column4.HeaderAlign = SUControls.SUGridAlignment.LeftAlign
        Column4.Length = 0
        Column4.Scrollbar = SUControls.SUGridScrollBar.None
        Column4.VListStyle = 0
        Column4.Width = 5
        Column4.ZeroIsValid = False
        Column5.Alignment = SUControls.SUGridAlignment.RightAlign
        Column5.ColumnType = SUControls.SUGridColumnType.dbBound
        Column5.DataType = SUControls.SUGridColumnDataType.dbDouble
        Column5.Field = "qtdePedida"
        Column5.Header = "Qtde. Pedida"
        Column5.HeaderAlign = SUControls.SUGridAlignment.RightAlign
        Column5.Length = 0
        Column5.Mask = "#,##0.00"
        Column5.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem1.Data = "N 9,2"
        SUGridVListItem1.Text = "N 5,2"
        Column5.VList.Add(SUGridVListItem1)
        Column5.VListDefault = 1
        Column5.VListStyle = 0
        Column5.ZeroIsValid = False
        Column7.Alignment = SUControls.SUGridAlignment.RightAlign
        Column7.ColumnType = SUControls.SUGridColumnType.dbBound
        Column7.DataType = SUControls.SUGridColumnDataType.dbDouble
        Column7.Field = "qtdeRecebida"
        Column7.Header = "Qtde. Recebida"
        Column7.HeaderAlign = SUControls.SUGridAlignment.RightAlign
        Column7.Length = 0
        Column7.Mask = "#,##0.00"
        Column7.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem2.Data = "N 9,2"
        SUGridVListItem2.Text = "N 9,2"
        Column7.VList.Add(SUGridVListItem2)
        Column7.VListDefault = 1
        Column7.VListStyle = 0
        Column7.ZeroIsValid = False
        ColumnLayout9.Columns.Add(Column1)
        ColumnLayout9.Columns.Add(Column2)
        ColumnLayout9.Columns.Add(Column3)
        ColumnLayout9.Columns.Add(Column4)
        ColumnLayout9.Columns.Add(Column5)
        ColumnLayout9.Columns.Add(Column7)
        Me.trgItemPedido.Layouts.Add(ColumnLayout9)
        Me.trgItemPedido.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgItemPedido.Location = New System.Drawing.Point(4, 28)
        Me.trgItemPedido.Name = "trgItemPedido"
        Me.trgItemPedido.RemoveEmptyRowOnExit = True
        Me.trgItemPedido.Size = New System.Drawing.Size(597, 124)
        Me.trgItemPedido.TabIndex = 18
        Me.trgItemPedido.TabStop = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.lblnrPedido)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, -4)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(597, 29)
        Me.Frame3D2.TabIndex = 19
        Me.Frame3D2.TabStop = False
        '
        'lblnrPedido
        '
        Me.lblnrPedido.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrPedido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrPedido.Location = New System.Drawing.Point(4, 12)
        Me.lblnrPedido.Name = "lblnrPedido"
        Me.lblnrPedido.Size = New System.Drawing.Size(589, 13)
        Me.lblnrPedido.TabIndex = 20
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskcdClasseReduzido)
        Me.Frame3D1.Controls.Add(Me.mskcdProduto)
        Me.Frame3D1.Controls.Add(Me.lbldsClassificacao)
        Me.Frame3D1.Controls.Add(Me.lbldaProduto)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(160, 38)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(461, 61)
        Me.Frame3D1.TabIndex = 11
        Me.Frame3D1.TabStop = False
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.SUNumber
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 304020001
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(4, 12)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.suAlways
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(152, 20)
        Me.mskcdClasseReduzido.TabIndex = 4
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Caption = "Produto:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.SUNumber
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 304020002
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(32, 36)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.suAlways
        Me.mskcdProduto.Size = New System.Drawing.Size(124, 20)
        Me.mskcdProduto.TabIndex = 5
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(162, 16)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(295, 13)
        Me.lbldsClassificacao.TabIndex = 12
        '
        'lbldaProduto
        '
        Me.lbldaProduto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbldaProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaProduto.Location = New System.Drawing.Point(162, 40)
        Me.lbldaProduto.Name = "lbldaProduto"
        Me.lbldaProduto.Size = New System.Drawing.Size(295, 13)
        Me.lbldaProduto.TabIndex = 6
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.mskdtFim)
        Me.Frame3D3.Controls.Add(Me.mskdtInicio)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(160, 98)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(225, 41)
        Me.Frame3D3.TabIndex = 13
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Período"
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.SUDate
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 304020006
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(112, 16)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.suAlways
        Me.mskdtFim.Size = New System.Drawing.Size(105, 20)
        Me.mskdtFim.TabIndex = 8
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.SUDate
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 304020003
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(4, 16)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.suAlways
        Me.mskdtInicio.Size = New System.Drawing.Size(105, 20)
        Me.mskdtInicio.TabIndex = 7
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.chkTipoPedido1)
        Me.Frame3D4.Controls.Add(Me.chkTipoPedido0)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(388, 98)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(233, 41)
        Me.Frame3D4.TabIndex = 15
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Situação"
        '
        'chkTipoPedido1
        '
        Me.chkTipoPedido1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoPedido1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoPedido1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoPedido1.HelpContextID = 304020005
        Me.chkTipoPedido1.Location = New System.Drawing.Point(124, 16)
        Me.chkTipoPedido1.Name = "chkTipoPedido1"
        Me.chkTipoPedido1.Size = New System.Drawing.Size(103, 18)
        Me.chkTipoPedido1.TabIndex = 10
        Me.chkTipoPedido1.Text = "Pen&dentes"
        Me.chkTipoPedido1.UseVisualStyleBackColor = False
        '
        'chkTipoPedido0
        '
        Me.chkTipoPedido0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoPedido0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoPedido0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoPedido0.HelpContextID = 304020004
        Me.chkTipoPedido0.Location = New System.Drawing.Point(16, 16)
        Me.chkTipoPedido0.Name = "chkTipoPedido0"
        Me.chkTipoPedido0.Size = New System.Drawing.Size(103, 18)
        Me.chkTipoPedido0.TabIndex = 9
        Me.chkTipoPedido0.Text = "A&tendidos"
        Me.chkTipoPedido0.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "O"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Consulta"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(622, 39)
        Me.sbbButtonBar.TabIndex = 14
        '
        'frmConsultaPedidoMaterial
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(622, 343)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.picConsulta)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.Frame3D4)
        Me.HelpContextID = 304020000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(290, 156)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaPedidoMaterial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pedido por Produto"
        Me.Frame3D6.ResumeLayout(False)
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta.ResumeLayout(False)
        Me.picConsulta_TabPage0.ResumeLayout(False)
        CType(Me.picPedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPedido.ResumeLayout(False)
        CType(Me.trgPedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage1.ResumeLayout(False)
        CType(Me.picItemPedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picItemPedido.ResumeLayout(False)
        CType(Me.trgItemPedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents picConsulta As SUControls.SUTab
    Public WithEvents picConsulta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picPedido As SUControls.SUPictureBox
    Public WithEvents trgPedido As SUControls.SUGrid
    Public WithEvents picConsulta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picItemPedido As SUControls.SUPictureBox
    Public WithEvents trgItemPedido As SUControls.SUGrid
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents lblnrPedido As SUControls.SULabel
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldaProduto As SUControls.SULabel
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents chkTipoPedido0 As SUControls.SUCheckBox
    Public WithEvents chkTipoPedido1 As SUControls.SUCheckBox
End Class
