<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaPedido
    Inherits SUControls.SUForm

    'Descartar substituições do formulário para limpar a lista de componentes.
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

    'OBSERVAÇÃO: o procedimento a seguir é necessário ao Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container
      Dim ColumnsRow2 = New SUControls.SUGridLayout
      Dim cdUnidadeGestora = New SUControls.SUGridColumn
      Dim cdAlmoxarifado = New SUControls.SUGridColumn
      Dim inAplicacao = New SUControls.SUGridColumn
      Dim dsAlmoxarifado = New SUControls.SUGridColumn
      Dim nrPedido = New SUControls.SUGridColumn
      Dim cdLocalReduzido = New SUControls.SUGridColumn
      Dim dtPedido = New SUControls.SUGridColumn
      Dim nrProcesso = New SUControls.SUGridColumn
      Dim dtAnoProcesso = New SUControls.SUGridColumn
      Dim cdTipoProcesso = New SUControls.SUGridColumn
      Dim SUGridVListItem1 = New SUControls.SUGridVListItem
      Dim SUGridVListItem2 = New SUControls.SUGridVListItem
      Dim SUGridVListItem3 = New SUControls.SUGridVListItem
      Dim SUGridVListItem4 = New SUControls.SUGridVListItem
      Dim SUGridVListItem5 = New SUControls.SUGridVListItem
      Dim ColumnsRow1 = New SUControls.SUGridLayout
      Dim nrRequisicao = New SUControls.SUGridColumn
      Dim inAplicacao1 = New SUControls.SUGridColumn
      Dim cdMaterial = New SUControls.SUGridColumn
      Dim dsMaterial = New SUControls.SUGridColumn
      Dim cdUnidadeMedida = New SUControls.SUGridColumn
      Dim qtdePedida = New SUControls.SUGridColumn
      Dim SUGridVListItem6 = New SUControls.SUGridVListItem
      Dim qtdeRecebida = New SUControls.SUGridColumn
      Dim SUGridVListItem7 = New SUControls.SUGridVListItem
      Dim SUButtonBarButton1 = New SUControls.SUButtonBarButton
      Dim SUButtonBarButton2 = New SUControls.SUButtonBarButton
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaPedido))
      Me.Frame3D6 = New SUControls.SUFrame
      Me.chkTipoPedido0 = New SUControls.SUCheckBox
      Me.chkTipoPedido1 = New SUControls.SUCheckBox
      Me.Frame3D5 = New SUControls.SUFrame
      Me.chkTipoProduto2 = New SUControls.SUCheckBox
      Me.chkTipoProduto0 = New SUControls.SUCheckBox
      Me.chkTipoProduto1 = New SUControls.SUCheckBox
      Me.picConsulta = New SUControls.SUTab
      Me.picConsulta_TabPage0 = New System.Windows.Forms.TabPage
      Me.picPedido = New SUControls.SUPictureBox
      Me.trgPedido = New SUControls.SUGrid
      Me.picConsulta_TabPage1 = New System.Windows.Forms.TabPage
      Me.picItemPedido = New SUControls.SUPictureBox
      Me.Frame3D2 = New SUControls.SUFrame
      Me.lblnrPedido = New SUControls.SULabel
      Me.trgItemPedido = New SUControls.SUGrid
      Me.Frame3D1 = New SUControls.SUFrame
      Me.txtnrPedido = New SUControls.SUMask
      Me.Frame3D3 = New SUControls.SUFrame
      Me.mskdtFim = New SUControls.SUMask
      Me.mskdtInicio = New SUControls.SUMask
      Me.Frame3D4 = New SUControls.SUFrame
      Me.mskcdAlmoxarifado = New SUControls.SUMask
      Me.mskUnidadeGestora = New SUControls.SUMask
      Me.lbldsAlmoxarifado = New SUControls.SULabel
      Me.datItemPedido = New SUControls.SUData
      Me.datPedido = New SUControls.SUData
      Me.sbbButtonBar = New SUControls.SUButtonBar
      Me.Frame3D6.SuspendLayout
      Me.Frame3D5.SuspendLayout
      CType(Me.picConsulta,System.ComponentModel.ISupportInitialize).BeginInit
      Me.picConsulta.SuspendLayout
      Me.picConsulta_TabPage0.SuspendLayout
      CType(Me.picPedido,System.ComponentModel.ISupportInitialize).BeginInit
      Me.picPedido.SuspendLayout
      CType(Me.trgPedido,System.ComponentModel.ISupportInitialize).BeginInit
      Me.picConsulta_TabPage1.SuspendLayout
      CType(Me.picItemPedido,System.ComponentModel.ISupportInitialize).BeginInit
      Me.picItemPedido.SuspendLayout
      Me.Frame3D2.SuspendLayout
      CType(Me.trgItemPedido,System.ComponentModel.ISupportInitialize).BeginInit
      Me.Frame3D1.SuspendLayout
      CType(Me.txtnrPedido,System.ComponentModel.ISupportInitialize).BeginInit
      Me.Frame3D3.SuspendLayout
      CType(Me.mskdtFim,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.mskdtInicio,System.ComponentModel.ISupportInitialize).BeginInit
      Me.Frame3D4.SuspendLayout
      CType(Me.mskcdAlmoxarifado,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.mskUnidadeGestora,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.datItemPedido,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.datPedido,System.ComponentModel.ISupportInitialize).BeginInit
      CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
      Me.SuspendLayout
      '
      'Frame3D6
      '
      Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
      Me.Frame3D6.Controls.Add(Me.chkTipoPedido0)
      Me.Frame3D6.Controls.Add(Me.chkTipoPedido1)
      Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Frame3D6.Location = New System.Drawing.Point(224, 108)
      Me.Frame3D6.Name = "Frame3D6"
      Me.Frame3D6.Size = New System.Drawing.Size(88, 50)
      Me.Frame3D6.TabIndex = 2
      Me.Frame3D6.TabStop = false
      Me.Frame3D6.Text = "Situação"
      '
      'chkTipoPedido0
      '
      Me.chkTipoPedido0.BackColor = System.Drawing.SystemColors.Control
      Me.chkTipoPedido0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.chkTipoPedido0.ForeColor = System.Drawing.SystemColors.ControlText
      Me.chkTipoPedido0.HelpContextID = 304010004
      Me.chkTipoPedido0.Location = New System.Drawing.Point(6, 15)
      Me.chkTipoPedido0.Name = "chkTipoPedido0"
      Me.chkTipoPedido0.Size = New System.Drawing.Size(89, 18)
      Me.chkTipoPedido0.TabIndex = 0
      Me.chkTipoPedido0.Text = "A&tendidos"
      Me.chkTipoPedido0.UseVisualStyleBackColor = false
      '
      'chkTipoPedido1
      '
      Me.chkTipoPedido1.BackColor = System.Drawing.SystemColors.Control
      Me.chkTipoPedido1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.chkTipoPedido1.ForeColor = System.Drawing.SystemColors.ControlText
      Me.chkTipoPedido1.HelpContextID = 304010005
      Me.chkTipoPedido1.Location = New System.Drawing.Point(6, 31)
      Me.chkTipoPedido1.Name = "chkTipoPedido1"
      Me.chkTipoPedido1.Size = New System.Drawing.Size(89, 18)
      Me.chkTipoPedido1.TabIndex = 1
      Me.chkTipoPedido1.Text = "Pen&dentes"
      Me.chkTipoPedido1.UseVisualStyleBackColor = false
      '
      'Frame3D5
      '
      Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
      Me.Frame3D5.Controls.Add(Me.chkTipoProduto2)
      Me.Frame3D5.Controls.Add(Me.chkTipoProduto0)
      Me.Frame3D5.Controls.Add(Me.chkTipoProduto1)
      Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Frame3D5.Location = New System.Drawing.Point(458, 37)
      Me.Frame3D5.Name = "Frame3D5"
      Me.Frame3D5.Size = New System.Drawing.Size(149, 121)
      Me.Frame3D5.TabIndex = 4
      Me.Frame3D5.TabStop = false
      Me.Frame3D5.Text = "Tipo de Produto"
      '
      'chkTipoProduto2
      '
      Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
      Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
      Me.chkTipoProduto2.HelpContextID = 304010009
      Me.chkTipoProduto2.Location = New System.Drawing.Point(4, 74)
      Me.chkTipoProduto2.Name = "chkTipoProduto2"
      Me.chkTipoProduto2.Size = New System.Drawing.Size(126, 18)
      Me.chkTipoProduto2.TabIndex = 2
      Me.chkTipoProduto2.Text = "Obras e &Serviços"
      Me.chkTipoProduto2.UseVisualStyleBackColor = false
      '
      'chkTipoProduto0
      '
      Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
      Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
      Me.chkTipoProduto0.HelpContextID = 304010007
      Me.chkTipoProduto0.Location = New System.Drawing.Point(3, 18)
      Me.chkTipoProduto0.Name = "chkTipoProduto0"
      Me.chkTipoProduto0.Size = New System.Drawing.Size(140, 18)
      Me.chkTipoProduto0.TabIndex = 0
      Me.chkTipoProduto0.Text = "&Materiais de Consumo"
      Me.chkTipoProduto0.UseVisualStyleBackColor = false
      '
      'chkTipoProduto1
      '
      Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
      Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
      Me.chkTipoProduto1.HelpContextID = 304010008
      Me.chkTipoProduto1.Location = New System.Drawing.Point(4, 46)
      Me.chkTipoProduto1.Name = "chkTipoProduto1"
      Me.chkTipoProduto1.Size = New System.Drawing.Size(126, 18)
      Me.chkTipoProduto1.TabIndex = 1
      Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
      Me.chkTipoProduto1.UseVisualStyleBackColor = false
      '
      'picConsulta
      '
      Me.picConsulta.Controls.Add(Me.picConsulta_TabPage0)
      Me.picConsulta.Controls.Add(Me.picConsulta_TabPage1)
      Me.picConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.picConsulta.ItemSize = New System.Drawing.Size(62, 20)
      Me.picConsulta.Location = New System.Drawing.Point(4, 160)
      Me.picConsulta.Multiline = true
      Me.picConsulta.Name = "picConsulta"
      Me.picConsulta.SelectedIndex = 0
      Me.picConsulta.ShowToolTips = true
      Me.picConsulta.Size = New System.Drawing.Size(801, 188)
      Me.picConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
      Me.picConsulta.Tab = 0s
      Me.picConsulta.TabCaptionAlignment = System.Drawing.StringAlignment.Center
      Me.picConsulta.TabIndex = 5
      Me.picConsulta.TabMaxWidth = 0!
      '
      'picConsulta_TabPage0
      '
      Me.picConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
      Me.picConsulta_TabPage0.Controls.Add(Me.picPedido)
      Me.picConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.picConsulta_TabPage0.Location = New System.Drawing.Point(4, 24)
      Me.picConsulta_TabPage0.Name = "picConsulta_TabPage0"
      Me.picConsulta_TabPage0.Size = New System.Drawing.Size(793, 160)
      Me.picConsulta_TabPage0.TabIndex = 0
      Me.picConsulta_TabPage0.Text = "Pedidos"
      '
      'picPedido
      '
      Me.picPedido.AutoRedraw = true
      Me.picPedido.BackColor = System.Drawing.SystemColors.Control
      Me.picPedido.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
      Me.picPedido.Controls.Add(Me.trgPedido)
      Me.picPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.picPedido.ForeColor = System.Drawing.SystemColors.Control
      Me.picPedido.Location = New System.Drawing.Point(4, 4)
      Me.picPedido.Name = "picPedido"
      Me.picPedido.Size = New System.Drawing.Size(787, 156)
      Me.picPedido.TabIndex = 0
      '
      'trgPedido
      '
      Me.trgPedido.AutoRedraw = true
      Me.trgPedido.DataMode = SUControls.SUGridDataMode.Bound
      Me.trgPedido.FillStyle = VBLibrary.VBRUN.FillStyleConstants.Solid
      Me.trgPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.trgPedido.KeyPreview = true
      cdUnidadeGestora.Alignment = SUControls.SUGridAlignment.Center
      cdUnidadeGestora.ColumnType = SUControls.SUGridColumnType.Standard
      cdUnidadeGestora.Field = "cdUnidadeGestora"
      cdUnidadeGestora.Header = "Unidade Gestora"
      cdUnidadeGestora.HeaderAlign = SUControls.SUGridAlignment.Left
      cdUnidadeGestora.Mask = "&&&&&"
      cdUnidadeGestora.Scrollbar = SUControls.SUGridScrollBar.None
      cdUnidadeGestora.VListStyle = CType(0,Byte)
      cdUnidadeGestora.ZeroIsValid = false
      cdAlmoxarifado.Alignment = SUControls.SUGridAlignment.Left
      cdAlmoxarifado.ColumnType = SUControls.SUGridColumnType.Standard
      cdAlmoxarifado.Field = "cdAlmoxarifado"
      cdAlmoxarifado.HeaderAlign = SUControls.SUGridAlignment.Left
      cdAlmoxarifado.Length = 0s
      cdAlmoxarifado.Scrollbar = SUControls.SUGridScrollBar.None
      cdAlmoxarifado.Visible = false
      cdAlmoxarifado.VListStyle = CType(0,Byte)
      cdAlmoxarifado.Width = 0
      cdAlmoxarifado.ZeroIsValid = false
      inAplicacao.Alignment = SUControls.SUGridAlignment.Left
      inAplicacao.ColumnType = SUControls.SUGridColumnType.Standard
      inAplicacao.Field = "inAplicacao"
      inAplicacao.HeaderAlign = SUControls.SUGridAlignment.Left
      inAplicacao.Length = 0s
      inAplicacao.Scrollbar = SUControls.SUGridScrollBar.None
      inAplicacao.Visible = false
      inAplicacao.VListStyle = CType(0,Byte)
      inAplicacao.Width = 0
      inAplicacao.ZeroIsValid = false
      dsAlmoxarifado.Alignment = SUControls.SUGridAlignment.Left
      dsAlmoxarifado.ColumnType = SUControls.SUGridColumnType.Standard
      dsAlmoxarifado.Field = "dsAlmoxarifado"
      dsAlmoxarifado.Header = "Almoxarifado"
      dsAlmoxarifado.HeaderAlign = SUControls.SUGridAlignment.Left
      dsAlmoxarifado.Length = 0s
      dsAlmoxarifado.Scrollbar = SUControls.SUGridScrollBar.None
      dsAlmoxarifado.VListStyle = CType(0,Byte)
      dsAlmoxarifado.Width = 23
      dsAlmoxarifado.ZeroIsValid = false
      nrPedido.Alignment = SUControls.SUGridAlignment.Left
      nrPedido.ColumnType = SUControls.SUGridColumnType.Standard
      nrPedido.DataType = SUControls.SUGridColumnDataType.Number
      nrPedido.Field = "nrPedido"
      nrPedido.Header = "Pedido"
      nrPedido.HeaderAlign = SUControls.SUGridAlignment.Left
      nrPedido.Length = 0s
      nrPedido.Scrollbar = SUControls.SUGridScrollBar.None
      nrPedido.VListStyle = CType(0,Byte)
      nrPedido.Width = 13
      nrPedido.ZeroIsValid = false
      cdLocalReduzido.ColumnType = SUControls.SUGridColumnType.Standard
      cdLocalReduzido.Field = "cdLocalReduzido"
      cdLocalReduzido.Header = "Órgão"
      cdLocalReduzido.Scrollbar = SUControls.SUGridScrollBar.None
      cdLocalReduzido.ToolTipType = SUControls.SUGridToolTipType.Hierarchical
      cdLocalReduzido.VListStyle = CType(0,Byte)
      cdLocalReduzido.Width = 7
      cdLocalReduzido.ZeroIsValid = false
      dtPedido.Alignment = SUControls.SUGridAlignment.Left
      dtPedido.ColumnType = SUControls.SUGridColumnType.Standard
      dtPedido.Field = "dtPedido"
      dtPedido.Header = "Data Pedido"
      dtPedido.HeaderAlign = SUControls.SUGridAlignment.Left
      dtPedido.Length = 0s
      dtPedido.Scrollbar = SUControls.SUGridScrollBar.None
      dtPedido.VListStyle = CType(0,Byte)
      dtPedido.Width = 12
      dtPedido.ZeroIsValid = false
      nrProcesso.Alignment = SUControls.SUGridAlignment.Left
      nrProcesso.ColumnType = SUControls.SUGridColumnType.Standard
      nrProcesso.Field = "nrProcesso"
      nrProcesso.Header = "Processo"
      nrProcesso.HeaderAlign = SUControls.SUGridAlignment.Left
      nrProcesso.Length = 0s
      nrProcesso.Scrollbar = SUControls.SUGridScrollBar.None
      nrProcesso.VListStyle = CType(0,Byte)
      nrProcesso.Width = 10
      nrProcesso.ZeroIsValid = false
      dtAnoProcesso.Alignment = SUControls.SUGridAlignment.Left
      dtAnoProcesso.ColumnType = SUControls.SUGridColumnType.Standard
      dtAnoProcesso.Field = "dtAnoProcesso"
      dtAnoProcesso.Header = "Ano Processo"
      dtAnoProcesso.HeaderAlign = SUControls.SUGridAlignment.Left
      dtAnoProcesso.Length = 0s
      dtAnoProcesso.Scrollbar = SUControls.SUGridScrollBar.None
      dtAnoProcesso.VListStyle = CType(0,Byte)
      dtAnoProcesso.Width = 12
      dtAnoProcesso.ZeroIsValid = false
      cdTipoProcesso.Alignment = SUControls.SUGridAlignment.Left
      cdTipoProcesso.ColumnType = SUControls.SUGridColumnType.Standard
      cdTipoProcesso.Field = "cdTipoProcesso"
      cdTipoProcesso.Header = "Tipo Processo"
      cdTipoProcesso.HeaderAlign = SUControls.SUGridAlignment.Left
      cdTipoProcesso.Length = 0s
      cdTipoProcesso.Scrollbar = SUControls.SUGridScrollBar.None
      SUGridVListItem1.Data = "1"
      SUGridVListItem1.Text = "Dispensa Limite"
      SUGridVListItem2.Data = "2"
      SUGridVListItem2.Text = "Dispensa Necessidade"
      SUGridVListItem3.Data = "3"
      SUGridVListItem3.Text = "Inexigibilidade"
      SUGridVListItem4.Data = "4"
      SUGridVListItem4.Text = "Licitatório"
      SUGridVListItem5.Data = "0"
      SUGridVListItem5.Text = ""
      cdTipoProcesso.VList.Add(SUGridVListItem1)
      cdTipoProcesso.VList.Add(SUGridVListItem2)
      cdTipoProcesso.VList.Add(SUGridVListItem3)
      cdTipoProcesso.VList.Add(SUGridVListItem4)
      cdTipoProcesso.VList.Add(SUGridVListItem5)
      cdTipoProcesso.VListDefault = CType(1,Byte)
      cdTipoProcesso.VListStyle = CType(16,Byte)
      cdTipoProcesso.VListTranslate = true
      cdTipoProcesso.Width = 18
      cdTipoProcesso.ZeroIsValid = false
      ColumnsRow2.Columns.Add(cdUnidadeGestora)
      ColumnsRow2.Columns.Add(cdAlmoxarifado)
      ColumnsRow2.Columns.Add(inAplicacao)
      ColumnsRow2.Columns.Add(dsAlmoxarifado)
      ColumnsRow2.Columns.Add(nrPedido)
      ColumnsRow2.Columns.Add(cdLocalReduzido)
      ColumnsRow2.Columns.Add(dtPedido)
      ColumnsRow2.Columns.Add(nrProcesso)
      ColumnsRow2.Columns.Add(dtAnoProcesso)
      ColumnsRow2.Columns.Add(cdTipoProcesso)
      Me.trgPedido.Layouts.Add(ColumnsRow2)
      Me.trgPedido.LineInsertType = SUControls.SUGridLineInsertType.End
      Me.trgPedido.Location = New System.Drawing.Point(10, 4)
      Me.trgPedido.Name = "trgPedido"
      Me.trgPedido.RemoveEmptyRowOnExit = true
      Me.trgPedido.Size = New System.Drawing.Size(773, 142)
      Me.trgPedido.TabIndex = 0
      '
      'picConsulta_TabPage1
      '
      Me.picConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
      Me.picConsulta_TabPage1.Controls.Add(Me.picItemPedido)
      Me.picConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.picConsulta_TabPage1.Location = New System.Drawing.Point(4, 24)
      Me.picConsulta_TabPage1.Name = "picConsulta_TabPage1"
      Me.picConsulta_TabPage1.Size = New System.Drawing.Size(793, 160)
      Me.picConsulta_TabPage1.TabIndex = 1
      Me.picConsulta_TabPage1.Text = "Itens do pedido"
      '
      'picItemPedido
      '
      Me.picItemPedido.AutoRedraw = true
      Me.picItemPedido.BackColor = System.Drawing.SystemColors.Control
      Me.picItemPedido.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
      Me.picItemPedido.Controls.Add(Me.Frame3D2)
      Me.picItemPedido.Controls.Add(Me.trgItemPedido)
      Me.picItemPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.picItemPedido.ForeColor = System.Drawing.SystemColors.Control
      Me.picItemPedido.Location = New System.Drawing.Point(4, 4)
      Me.picItemPedido.Name = "picItemPedido"
      Me.picItemPedido.Size = New System.Drawing.Size(792, 158)
      Me.picItemPedido.TabIndex = 3
      '
      'Frame3D2
      '
      Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
      Me.Frame3D2.Controls.Add(Me.lblnrPedido)
      Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Frame3D2.Location = New System.Drawing.Point(8, 0)
      Me.Frame3D2.Name = "Frame3D2"
      Me.Frame3D2.Size = New System.Drawing.Size(773, 29)
      Me.Frame3D2.TabIndex = 4
      Me.Frame3D2.TabStop = false
      '
      'lblnrPedido
      '
      Me.lblnrPedido.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(128,Byte),Integer))
      Me.lblnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.lblnrPedido.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lblnrPedido.Location = New System.Drawing.Point(8, 10)
      Me.lblnrPedido.Name = "lblnrPedido"
      Me.lblnrPedido.Size = New System.Drawing.Size(758, 13)
      Me.lblnrPedido.TabIndex = 5
      '
      'trgItemPedido
      '
      Me.trgItemPedido.AutoRedraw = true
      Me.trgItemPedido.DataMode = SUControls.SUGridDataMode.Bound
      Me.trgItemPedido.FillStyle = VBLibrary.VBRUN.FillStyleConstants.Solid
      Me.trgItemPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.trgItemPedido.KeyPreview = true
      nrRequisicao.Alignment = SUControls.SUGridAlignment.Left
      nrRequisicao.ColumnType = SUControls.SUGridColumnType.Standard
      nrRequisicao.Field = "nrRequisicao"
      nrRequisicao.Header = "Requisição"
      nrRequisicao.HeaderAlign = SUControls.SUGridAlignment.Left
      nrRequisicao.Length = 0s
      nrRequisicao.Scrollbar = SUControls.SUGridScrollBar.None
      nrRequisicao.VListStyle = CType(0,Byte)
      nrRequisicao.Width = 11
      nrRequisicao.ZeroIsValid = false
      inAplicacao1.Alignment = SUControls.SUGridAlignment.Left
      inAplicacao1.ColumnType = SUControls.SUGridColumnType.Standard
      inAplicacao1.Field = "inAplicacao"
      inAplicacao1.HeaderAlign = SUControls.SUGridAlignment.Left
      inAplicacao1.Length = 0s
      inAplicacao1.Scrollbar = SUControls.SUGridScrollBar.None
      inAplicacao1.Visible = false
      inAplicacao1.VListStyle = CType(0,Byte)
      inAplicacao1.Width = 0
      inAplicacao1.ZeroIsValid = false
      cdMaterial.Alignment = SUControls.SUGridAlignment.Left
      cdMaterial.ColumnType = SUControls.SUGridColumnType.Standard
      cdMaterial.Field = "cdMaterial"
      cdMaterial.HeaderAlign = SUControls.SUGridAlignment.Left
      cdMaterial.Length = 0s
      cdMaterial.Scrollbar = SUControls.SUGridScrollBar.None
      cdMaterial.Visible = false
      cdMaterial.VListStyle = CType(0,Byte)
      cdMaterial.Width = 0
      cdMaterial.ZeroIsValid = false
      dsMaterial.Alignment = SUControls.SUGridAlignment.Left
      dsMaterial.FetchAttributes = true
      dsMaterial.Header = "Produto"
      dsMaterial.HeaderAlign = SUControls.SUGridAlignment.Left
      dsMaterial.Length = 0s
      dsMaterial.Scrollbar = SUControls.SUGridScrollBar.None
      dsMaterial.VListStyle = CType(0,Byte)
      dsMaterial.Width = 77
      dsMaterial.ZeroIsValid = false
      cdUnidadeMedida.Alignment = SUControls.SUGridAlignment.Left
      cdUnidadeMedida.FetchAttributes = true
      cdUnidadeMedida.Header = "Unid."
      cdUnidadeMedida.HeaderAlign = SUControls.SUGridAlignment.Left
      cdUnidadeMedida.Length = 0s
      cdUnidadeMedida.Scrollbar = SUControls.SUGridScrollBar.None
      cdUnidadeMedida.VListStyle = CType(0,Byte)
      cdUnidadeMedida.Width = 5
      cdUnidadeMedida.ZeroIsValid = false
      qtdePedida.Alignment = SUControls.SUGridAlignment.Center
      qtdePedida.ColumnType = SUControls.SUGridColumnType.Standard
      qtdePedida.DataType = SUControls.SUGridColumnDataType.Number
      qtdePedida.Field = "qtdePedida"
      qtdePedida.Header = "Qtde. Pedida"
      qtdePedida.HeaderAlign = SUControls.SUGridAlignment.Center
      qtdePedida.Length = 0s
      qtdePedida.Mask = "#,##0.00"
      qtdePedida.Scrollbar = SUControls.SUGridScrollBar.None
      SUGridVListItem6.Data = "N 9,2"
      SUGridVListItem6.Text = "N 5,2"
      qtdePedida.VList.Add(SUGridVListItem6)
      qtdePedida.VListDefault = CType(1,Byte)
      qtdePedida.VListStyle = CType(0,Byte)
      qtdePedida.ZeroIsValid = false
      qtdeRecebida.Alignment = SUControls.SUGridAlignment.Center
      qtdeRecebida.ColumnType = SUControls.SUGridColumnType.Standard
      qtdeRecebida.DataType = SUControls.SUGridColumnDataType.Number
      qtdeRecebida.Field = "qtdeRecebida"
      qtdeRecebida.Header = "Qtde. Recebida"
      qtdeRecebida.HeaderAlign = SUControls.SUGridAlignment.Center
      qtdeRecebida.Length = 0s
      qtdeRecebida.Mask = "#,##0.00"
      qtdeRecebida.Scrollbar = SUControls.SUGridScrollBar.None
      SUGridVListItem7.Data = "N 9,2"
      SUGridVListItem7.Text = "N 9,2"
      qtdeRecebida.VList.Add(SUGridVListItem7)
      qtdeRecebida.VListDefault = CType(1,Byte)
      qtdeRecebida.VListStyle = CType(0,Byte)
      qtdeRecebida.Width = 14
      qtdeRecebida.ZeroIsValid = false
      ColumnsRow1.Columns.Add(nrRequisicao)
      ColumnsRow1.Columns.Add(inAplicacao1)
      ColumnsRow1.Columns.Add(cdMaterial)
      ColumnsRow1.Columns.Add(dsMaterial)
      ColumnsRow1.Columns.Add(cdUnidadeMedida)
      ColumnsRow1.Columns.Add(qtdePedida)
      ColumnsRow1.Columns.Add(qtdeRecebida)
      Me.trgItemPedido.Layouts.Add(ColumnsRow1)
      Me.trgItemPedido.LineInsertType = SUControls.SUGridLineInsertType.End
      Me.trgItemPedido.Location = New System.Drawing.Point(8, 30)
      Me.trgItemPedido.Name = "trgItemPedido"
      Me.trgItemPedido.RemoveEmptyRowOnExit = true
      Me.trgItemPedido.Size = New System.Drawing.Size(773, 124)
      Me.trgItemPedido.TabIndex = 6
      '
      'Frame3D1
      '
      Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
      Me.Frame3D1.Controls.Add(Me.txtnrPedido)
      Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Frame3D1.Location = New System.Drawing.Point(314, 108)
      Me.Frame3D1.Name = "Frame3D1"
      Me.Frame3D1.Size = New System.Drawing.Size(135, 50)
      Me.Frame3D1.TabIndex = 3
      Me.Frame3D1.TabStop = false
      Me.Frame3D1.Text = "Pedido"
      '
      'txtnrPedido
      '
      Me.txtnrPedido.ConsiderNullAsZero = false
      Me.txtnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.txtnrPedido.HelpButton = true
      Me.txtnrPedido.HelpContextID = 304010002
      Me.txtnrPedido.KeyPreview = true
      Me.txtnrPedido.Location = New System.Drawing.Point(8, 22)
      Me.txtnrPedido.MaxLength = 32767
      Me.txtnrPedido.Name = "txtnrPedido"
      Me.txtnrPedido.Size = New System.Drawing.Size(123, 20)
      Me.txtnrPedido.TabIndex = 0
      '
      'Frame3D3
      '
      Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
      Me.Frame3D3.Controls.Add(Me.mskdtFim)
      Me.Frame3D3.Controls.Add(Me.mskdtInicio)
      Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Frame3D3.Location = New System.Drawing.Point(4, 108)
      Me.Frame3D3.Name = "Frame3D3"
      Me.Frame3D3.Size = New System.Drawing.Size(218, 50)
      Me.Frame3D3.TabIndex = 1
      Me.Frame3D3.TabStop = false
      Me.Frame3D3.Text = "Período"
      '
      'mskdtFim
      '
      Me.mskdtFim.Caption = "Até:"
      Me.mskdtFim.ConsiderNullAsZero = false
      Me.mskdtFim.DataType = SUControls.SUMaskDataType.[Date]
      Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskdtFim.HelpContextID = 304010006
      Me.mskdtFim.KeyPreview = true
      Me.mskdtFim.Location = New System.Drawing.Point(108, 21)
      Me.mskdtFim.Mask = "DD/MM/YYYY"
      Me.mskdtFim.Name = "mskdtFim"
      Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.None
      Me.mskdtFim.Size = New System.Drawing.Size(105, 20)
      Me.mskdtFim.TabIndex = 1
      '
      'mskdtInicio
      '
      Me.mskdtInicio.Caption = "De:"
      Me.mskdtInicio.ConsiderNullAsZero = false
      Me.mskdtInicio.DataType = SUControls.SUMaskDataType.[Date]
      Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskdtInicio.HelpContextID = 304010003
      Me.mskdtInicio.KeyPreview = true
      Me.mskdtInicio.Location = New System.Drawing.Point(2, 20)
      Me.mskdtInicio.Mask = "DD/MM/YYYY"
      Me.mskdtInicio.Name = "mskdtInicio"
      Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.None
      Me.mskdtInicio.Size = New System.Drawing.Size(105, 20)
      Me.mskdtInicio.TabIndex = 0
      '
      'Frame3D4
      '
      Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
      Me.Frame3D4.Controls.Add(Me.mskcdAlmoxarifado)
      Me.Frame3D4.Controls.Add(Me.mskUnidadeGestora)
      Me.Frame3D4.Controls.Add(Me.lbldsAlmoxarifado)
      Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
      Me.Frame3D4.Location = New System.Drawing.Point(4, 39)
      Me.Frame3D4.Name = "Frame3D4"
      Me.Frame3D4.Size = New System.Drawing.Size(446, 67)
      Me.Frame3D4.TabIndex = 0
      Me.Frame3D4.TabStop = false
      Me.Frame3D4.Text = "Material de Consumo"
      '
      'mskcdAlmoxarifado
      '
      Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
      Me.mskcdAlmoxarifado.ConsiderNullAsZero = false
      Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Alphanumeric
      Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskcdAlmoxarifado.HelpButton = true
      Me.mskcdAlmoxarifado.HelpContextID = 304010001
      Me.mskcdAlmoxarifado.KeyPreview = true
      Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(15, 42)
      Me.mskcdAlmoxarifado.Mask = "####"
      Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
      Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.None
      Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(140, 20)
      Me.mskcdAlmoxarifado.TabIndex = 1
      '
      'mskUnidadeGestora
      '
      Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left
      Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
      Me.mskUnidadeGestora.ConsiderNullAsZero = false
      Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Alphanumeric
      Me.mskUnidadeGestora.DescriptionLength = 25
      Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.mskUnidadeGestora.HelpButton = true
      Me.mskUnidadeGestora.KeyPreview = true
      Me.mskUnidadeGestora.Location = New System.Drawing.Point(2, 20)
      Me.mskUnidadeGestora.Mask = "0000"
      Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
      Me.mskUnidadeGestora.Size = New System.Drawing.Size(437, 20)
      Me.mskUnidadeGestora.TabIndex = 0
      '
      'lbldsAlmoxarifado
      '
      Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(192,Byte),Integer), CType(CType(128,Byte),Integer))
      Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
      Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(158, 46)
      Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
      Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(280, 13)
      Me.lbldsAlmoxarifado.TabIndex = 11
      '
      'datItemPedido
      '
      Me.datItemPedido.Align = VBLibrary.VBRUN.AlignConstants.None
      Me.datItemPedido.Caption = "Adodc"
      Me.datItemPedido.Connect = "Access 2000;"
      Me.datItemPedido.Location = New System.Drawing.Point(152, 427)
      Me.datItemPedido.MinimumSize = New System.Drawing.Size(100, 24)
      Me.datItemPedido.Name = "datItemPedido"
      Me.datItemPedido.ReadOnly = true
      Me.datItemPedido.RecordPointer = 0
      Me.datItemPedido.RefreshPending = true
      Me.datItemPedido.Size = New System.Drawing.Size(137, 24)
      Me.datItemPedido.TabIndex = 24
      Me.datItemPedido.ToolTipText = ""
      '
      'datPedido
      '
      Me.datPedido.Align = VBLibrary.VBRUN.AlignConstants.None
      Me.datPedido.Caption = "Adodc"
      Me.datPedido.Connect = "Access 2000;"
      Me.datPedido.Location = New System.Drawing.Point(8, 427)
      Me.datPedido.MinimumSize = New System.Drawing.Size(100, 24)
      Me.datPedido.Name = "datPedido"
      Me.datPedido.ReadOnly = true
      Me.datPedido.RecordPointer = 0
      Me.datPedido.RefreshPending = true
      Me.datPedido.Size = New System.Drawing.Size(137, 24)
      Me.datPedido.TabIndex = 25
      Me.datPedido.ToolTipText = ""
      '
      'sbbButtonBar
      '
      Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
      Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
      SUButtonBarButton1.AccessKey = "O"
      SUButtonBarButton1.[Default] = true
      SUButtonBarButton1.Text = "Consulta"
      SUButtonBarButton2.AccessKey = "L"
      SUButtonBarButton2.CausesValidation = false
      SUButtonBarButton2.[Default] = true
      SUButtonBarButton2.Text = "Limpa"
      Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
      Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
      Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
      Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
      Me.sbbButtonBar.KeyPreview = true
      Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
      Me.sbbButtonBar.Name = "sbbButtonBar"
      Me.sbbButtonBar.Size = New System.Drawing.Size(808, 39)
      Me.sbbButtonBar.TabIndex = 6
      '
      'frmConsultaPedido
      '
      Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
      Me.CancelButton = Me.sbbButtonBar
      Me.ClientSize = New System.Drawing.Size(808, 351)
      Me.Controls.Add(Me.sbbButtonBar)
      Me.Controls.Add(Me.Frame3D6)
      Me.Controls.Add(Me.Frame3D5)
      Me.Controls.Add(Me.picConsulta)
      Me.Controls.Add(Me.Frame3D1)
      Me.Controls.Add(Me.Frame3D3)
      Me.Controls.Add(Me.Frame3D4)
      Me.Controls.Add(Me.datItemPedido)
      Me.Controls.Add(Me.datPedido)
      Me.HelpContextID = 304010000
      Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
      Me.KeyPreview = true
      Me.Location = New System.Drawing.Point(148, 312)
      Me.MaxButton = false
      Me.MDIChild = true
      Me.Name = "frmConsultaPedido"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
      Me.Text = "Pedido"
      Me.Frame3D6.ResumeLayout(false)
      Me.Frame3D5.ResumeLayout(false)
      CType(Me.picConsulta,System.ComponentModel.ISupportInitialize).EndInit
      Me.picConsulta.ResumeLayout(false)
      Me.picConsulta_TabPage0.ResumeLayout(false)
      CType(Me.picPedido,System.ComponentModel.ISupportInitialize).EndInit
      Me.picPedido.ResumeLayout(false)
      CType(Me.trgPedido,System.ComponentModel.ISupportInitialize).EndInit
      Me.picConsulta_TabPage1.ResumeLayout(false)
      CType(Me.picItemPedido,System.ComponentModel.ISupportInitialize).EndInit
      Me.picItemPedido.ResumeLayout(false)
      Me.Frame3D2.ResumeLayout(false)
      CType(Me.trgItemPedido,System.ComponentModel.ISupportInitialize).EndInit
      Me.Frame3D1.ResumeLayout(false)
      CType(Me.txtnrPedido,System.ComponentModel.ISupportInitialize).EndInit
      Me.Frame3D3.ResumeLayout(false)
      CType(Me.mskdtFim,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.mskdtInicio,System.ComponentModel.ISupportInitialize).EndInit
      Me.Frame3D4.ResumeLayout(false)
      CType(Me.mskcdAlmoxarifado,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.mskUnidadeGestora,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.datItemPedido,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.datPedido,System.ComponentModel.ISupportInitialize).EndInit
      CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
      Me.ResumeLayout(false)

End Sub
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents chkTipoPedido0 As SUControls.SUCheckBox
    Public WithEvents chkTipoPedido1 As SUControls.SUCheckBox
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents picConsulta As SUControls.SUTab
    Public WithEvents picConsulta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picPedido As SUControls.SUPictureBox
    Public WithEvents trgPedido As SUControls.SUGrid
    Public WithEvents picConsulta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picItemPedido As SUControls.SUPictureBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents lblnrPedido As SUControls.SULabel
    Public WithEvents trgItemPedido As SUControls.SUGrid
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents txtnrPedido As SUControls.SUMask
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Public WithEvents datItemPedido As SUControls.SUData
    Public WithEvents datPedido As SUControls.SUData
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
End Class
