Partial Class frmConsultaFasesProcesso
    Inherits SUControls.SUForm

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem3 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem4 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem5 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem6 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem7 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem8 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaFasesProcesso))
        Me.datFaseProcesso = New SUControls.SUData()
        Me.txtnrPedido = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.picPaginaPrincipal = New SUControls.SUTab()
        Me.picPaginaPrincipal_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picPagina0 = New SUControls.SUPictureBox()
        Me.trgPedido = New SUControls.SUGrid()
        Me.picPaginaPrincipal_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picPagina4 = New SUControls.SUPictureBox()
        Me.mskdtLicitatorio22 = New SUControls.SUMask()
        Me.chkLicitatorio50 = New SUControls.SUCheckBox()
        Me.chkLicitatorio22 = New SUControls.SUCheckBox()
        Me.mskdtLicitatorio50 = New SUControls.SUMask()
        Me.mskdtLicitatorio46 = New SUControls.SUMask()
        Me.mskdtLicitatorio21 = New SUControls.SUMask()
        Me.chkLicitatorio42 = New SUControls.SUCheckBox()
        Me.chkLicitatorio43 = New SUControls.SUCheckBox()
        Me.chkLicitatorio44 = New SUControls.SUCheckBox()
        Me.chkLicitatorio17 = New SUControls.SUCheckBox()
        Me.chkLicitatorio45 = New SUControls.SUCheckBox()
        Me.chkLicitatorio46 = New SUControls.SUCheckBox()
        Me.chkLicitatorio30 = New SUControls.SUCheckBox()
        Me.mskdtLicitatorio42 = New SUControls.SUMask()
        Me.mskdtLicitatorio30 = New SUControls.SUMask()
        Me.mskdtLicitatorio43 = New SUControls.SUMask()
        Me.mskdtLicitatorio17 = New SUControls.SUMask()
        Me.mskdtLicitatorio44 = New SUControls.SUMask()
        Me.mskdtLicitatorio45 = New SUControls.SUMask()
        Me.mskdtLicitatorio16 = New SUControls.SUMask()
        Me.mskdtLicitatorio15 = New SUControls.SUMask()
        Me.mskdtLicitatorio41 = New SUControls.SUMask()
        Me.chkLicitatorio41 = New SUControls.SUCheckBox()
        Me.chkLicitatorio21 = New SUControls.SUCheckBox()
        Me.chkLicitatorio16 = New SUControls.SUCheckBox()
        Me.chkLicitatorio15 = New SUControls.SUCheckBox()
        Me.mskdtLicitatorio24 = New SUControls.SUMask()
        Me.chkLicitatorio24 = New SUControls.SUCheckBox()
        Me.mskdtLicitatorio23 = New SUControls.SUMask()
        Me.chkLicitatorio23 = New SUControls.SUCheckBox()
        Me.lblnrModalidade4 = New SUControls.SULabel()
        Me.Label20 = New SUControls.SULabel()
        Me.lblnrProcesso4 = New SUControls.SULabel()
        Me.Label18 = New SUControls.SULabel()
        Me.lbldsTipoProcesso4 = New SUControls.SULabel()
        Me.Label16 = New SUControls.SULabel()
        Me.lblnrPesquisa4 = New SUControls.SULabel()
        Me.Label14 = New SUControls.SULabel()
        Me.lbldtPedido4 = New SUControls.SULabel()
        Me.Label12 = New SUControls.SULabel()
        Me.lblnrPedido4 = New SUControls.SULabel()
        Me.Label10 = New SUControls.SULabel()
        Me.picPagina3 = New SUControls.SUPictureBox()
        Me.chkInexigibilidade52 = New SUControls.SUCheckBox()
        Me.chkInexigibilidade51 = New SUControls.SUCheckBox()
        Me.chkInexigibilidade22 = New SUControls.SUCheckBox()
        Me.chkInexigibilidade12 = New SUControls.SUCheckBox()
        Me.chkInexigibilidade13 = New SUControls.SUCheckBox()
        Me.chkInexigibilidade14 = New SUControls.SUCheckBox()
        Me.chkInexigibilidade16 = New SUControls.SUCheckBox()
        Me.chkInexigibilidade50 = New SUControls.SUCheckBox()
        Me.mskdtInexigibilidade50 = New SUControls.SUMask()
        Me.mskdtInexigibilidade16 = New SUControls.SUMask()
        Me.mskdtInexigibilidade13 = New SUControls.SUMask()
        Me.mskdtInexigibilidade14 = New SUControls.SUMask()
        Me.mskdtInexigibilidade12 = New SUControls.SUMask()
        Me.mskdtInexigibilidade22 = New SUControls.SUMask()
        Me.mskdtInexigibilidade51 = New SUControls.SUMask()
        Me.mskdtInexigibilidade52 = New SUControls.SUMask()
        Me.lblanoprocesso3 = New SUControls.SULabel()
        Me.lblnrPedido3 = New SUControls.SULabel()
        Me.Label2 = New SUControls.SULabel()
        Me.lbldtPedido3 = New SUControls.SULabel()
        Me.Label4 = New SUControls.SULabel()
        Me.lblnrPesquisa3 = New SUControls.SULabel()
        Me.Label6 = New SUControls.SULabel()
        Me.lbldsTipoProcesso3 = New SUControls.SULabel()
        Me.Label8 = New SUControls.SULabel()
        Me.lblnrProcesso3 = New SUControls.SULabel()
        Me.picPagina2 = New SUControls.SUPictureBox()
        Me.chkDispensa51 = New SUControls.SUCheckBox()
        Me.chkDispensa52 = New SUControls.SUCheckBox()
        Me.chkDispensa50 = New SUControls.SUCheckBox()
        Me.chkDispensa16 = New SUControls.SUCheckBox()
        Me.chkDispensa14 = New SUControls.SUCheckBox()
        Me.chkDispensa13 = New SUControls.SUCheckBox()
        Me.chkDispensa12 = New SUControls.SUCheckBox()
        Me.mskdtDispensa12 = New SUControls.SUMask()
        Me.mskdtDispensa14 = New SUControls.SUMask()
        Me.mskdtDispensa13 = New SUControls.SUMask()
        Me.mskdtDispensa16 = New SUControls.SUMask()
        Me.mskdtDispensa50 = New SUControls.SUMask()
        Me.mskdtDispensa52 = New SUControls.SUMask()
        Me.mskdtDispensa51 = New SUControls.SUMask()
        Me.Label22 = New SUControls.SULabel()
        Me.lblnrPedido2 = New SUControls.SULabel()
        Me.Label24 = New SUControls.SULabel()
        Me.lbldtPedido2 = New SUControls.SULabel()
        Me.Label26 = New SUControls.SULabel()
        Me.lblnrPesquisa2 = New SUControls.SULabel()
        Me.Label28 = New SUControls.SULabel()
        Me.lbldsTipoProcesso2 = New SUControls.SULabel()
        Me.Label30 = New SUControls.SULabel()
        Me.lblnrProcesso2 = New SUControls.SULabel()
        Me.picPagina1 = New SUControls.SUPictureBox()
        Me.chkDispensavel24 = New SUControls.SUCheckBox()
        Me.chkDispensavel23 = New SUControls.SUCheckBox()
        Me.chkDispensavel12 = New SUControls.SUCheckBox()
        Me.chkDispensavel13 = New SUControls.SUCheckBox()
        Me.chkDispensavel14 = New SUControls.SUCheckBox()
        Me.chkDispensavel16 = New SUControls.SUCheckBox()
        Me.chkDispensavel22 = New SUControls.SUCheckBox()
        Me.chkDispensavel50 = New SUControls.SUCheckBox()
        Me.mskdtDispensavel50 = New SUControls.SUMask()
        Me.mskdtDispensavel16 = New SUControls.SUMask()
        Me.mskdtDispensavel22 = New SUControls.SUMask()
        Me.mskdtDispensavel13 = New SUControls.SUMask()
        Me.mskdtDispensavel14 = New SUControls.SUMask()
        Me.mskdtDispensavel12 = New SUControls.SUMask()
        Me.mskdtDispensavel23 = New SUControls.SUMask()
        Me.mskdtDispensavel24 = New SUControls.SUMask()
        Me.Label32 = New SUControls.SULabel()
        Me.lblnrPedido1 = New SUControls.SULabel()
        Me.Label34 = New SUControls.SULabel()
        Me.lbldtPedido1 = New SUControls.SULabel()
        Me.Label36 = New SUControls.SULabel()
        Me.lblnrPesquisa1 = New SUControls.SULabel()
        Me.Label38 = New SUControls.SULabel()
        Me.lbldsTipoProcesso1 = New SUControls.SULabel()
        Me.Label40 = New SUControls.SULabel()
        Me.lblnrProcesso1 = New SUControls.SULabel()
        Me.lbldsPedido = New SUControls.SULabel()
        CType(Me.datFaseProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPaginaPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPaginaPrincipal.SuspendLayout()
        Me.picPaginaPrincipal_TabPage0.SuspendLayout()
        CType(Me.picPagina0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina0.SuspendLayout()
        CType(Me.trgPedido, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPaginaPrincipal_TabPage1.SuspendLayout()
        CType(Me.picPagina4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina4.SuspendLayout()
        CType(Me.mskdtLicitatorio22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtLicitatorio23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina3.SuspendLayout()
        CType(Me.mskdtInexigibilidade50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInexigibilidade16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInexigibilidade13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInexigibilidade14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInexigibilidade12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInexigibilidade22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInexigibilidade51, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInexigibilidade52, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPagina2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina2.SuspendLayout()
        CType(Me.mskdtDispensa12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensa14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensa13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensa16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensa50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensa52, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensa51, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPagina1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina1.SuspendLayout()
        CType(Me.mskdtDispensavel50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensavel16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensavel22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensavel13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensavel14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensavel12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensavel23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtDispensavel24, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'datFaseProcesso
        '
        Me.datFaseProcesso.Align = CType(0, VBLibrary.VBRUN.AlignConstants)
        Me.datFaseProcesso.Caption = "Adodc"
        Me.datFaseProcesso.Connect = "Access 2000;"
        Me.datFaseProcesso.Location = New System.Drawing.Point(153, 418)
        Me.datFaseProcesso.MinimumSize = New System.Drawing.Size(100, 24)
        Me.datFaseProcesso.Name = "datFaseProcesso"
        Me.datFaseProcesso.RecordPointer = 0
        Me.datFaseProcesso.RefreshPending = True
        Me.datFaseProcesso.Size = New System.Drawing.Size(137, 24)
        Me.datFaseProcesso.TabIndex = 0
        Me.datFaseProcesso.ToolTipText = ""
        '
        'txtnrPedido
        '
        Me.txtnrPedido.Caption = "Pedido:"
        Me.txtnrPedido.ConsiderNullAsZero = False
        Me.txtnrPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrPedido.HelpButton = True
        Me.txtnrPedido.HelpContextID = 1
        Me.txtnrPedido.KeyPreview = True
        Me.txtnrPedido.Location = New System.Drawing.Point(10, 42)
        Me.txtnrPedido.MaxLength = 32767
        Me.txtnrPedido.Name = "txtnrPedido"
        Me.txtnrPedido.Size = New System.Drawing.Size(167, 20)
        Me.txtnrPedido.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, VBLibrary.VBRUN.AlignConstants)
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "C"
        SUButtonBarButton1.[Default] = True
        SUButtonBarButton1.Text = "Consulta"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.[Default] = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(602, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'picPaginaPrincipal
        '
        Me.picPaginaPrincipal.Controls.Add(Me.picPaginaPrincipal_TabPage0)
        Me.picPaginaPrincipal.Controls.Add(Me.picPaginaPrincipal_TabPage1)
        Me.picPaginaPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPaginaPrincipal.ItemSize = New System.Drawing.Size(62, 20)
        Me.picPaginaPrincipal.Location = New System.Drawing.Point(10, 64)
        Me.picPaginaPrincipal.Multiline = True
        Me.picPaginaPrincipal.Name = "picPaginaPrincipal"
        Me.picPaginaPrincipal.SelectedIndex = 0
        Me.picPaginaPrincipal.ShowToolTips = True
        Me.picPaginaPrincipal.Size = New System.Drawing.Size(583, 279)
        Me.picPaginaPrincipal.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picPaginaPrincipal.Tab = CType(0, Short)
        Me.picPaginaPrincipal.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picPaginaPrincipal.TabIndex = 3
        Me.picPaginaPrincipal.TabMaxWidth = 0!
        Me.picPaginaPrincipal.TabStop = False
        '
        'picPaginaPrincipal_TabPage0
        '
        Me.picPaginaPrincipal_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picPaginaPrincipal_TabPage0.Controls.Add(Me.picPagina0)
        Me.picPaginaPrincipal_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPaginaPrincipal_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picPaginaPrincipal_TabPage0.Name = "picPaginaPrincipal_TabPage0"
        Me.picPaginaPrincipal_TabPage0.Size = New System.Drawing.Size(575, 251)
        Me.picPaginaPrincipal_TabPage0.TabIndex = 0
        Me.picPaginaPrincipal_TabPage0.Text = "Pedido/Processo"
        '
        'picPagina0
        '
        Me.picPagina0.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina0.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picPagina0.Controls.Add(Me.trgPedido)
        Me.picPagina0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina0.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina0.Location = New System.Drawing.Point(4, 4)
        Me.picPagina0.Name = "picPagina0"
        Me.picPagina0.Size = New System.Drawing.Size(567, 248)
        Me.picPagina0.TabIndex = 47
        Me.picPagina0.TabStop = False
        '
        'trgPedido
        '
        Me.trgPedido.AutoRedraw = True
        Me.trgPedido.FillStyle = CType(0, VBLibrary.VBRUN.FillStyleConstants)
        Me.trgPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgPedido.KeyPreview = True
        SUGridColumn1.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn1.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn1.Field = "inAplicacao"
        SUGridColumn1.Header = "Tipo do Pedido"
        SUGridColumn1.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn1.Length = 0
        SUGridColumn1.Required = True
        SUGridColumn1.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridVListItem1.Data = "B"
        SUGridVListItem1.Text = "Bens Patrimoniais"
        SUGridVListItem2.Data = "O"
        SUGridVListItem2.Text = "Obras e Serviços"
        SUGridVListItem3.Data = "C"
        SUGridVListItem3.Text = "Material de Consumo"
        SUGridColumn1.VList.Add(SUGridVListItem1)
        SUGridColumn1.VList.Add(SUGridVListItem2)
        SUGridColumn1.VList.Add(SUGridVListItem3)
        SUGridColumn1.VListDefault = 1
        SUGridColumn1.VListStyle = 17
        SUGridColumn1.VListTranslate = True
        SUGridColumn1.VListType = CType(1, SUControls.SUGridVListType)
        SUGridColumn1.Width = 19
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn2.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn2.Field = "nrPedido"
        SUGridColumn2.Header = "Pedido"
        SUGridColumn2.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn2.Length = 0
        SUGridColumn2.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 10
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn3.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn3.Field = "dtPedido"
        SUGridColumn3.Header = "Data Pedido"
        SUGridColumn3.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn3.Length = 0
        SUGridColumn3.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 10
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn4.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn4.Field = "nrPesquisa"
        SUGridColumn4.Header = "Pesquisa"
        SUGridColumn4.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn4.Visible = False
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 0
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn5.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn5.Field = "dtAnoPesquisa"
        SUGridColumn5.Header = "AnoPesquisa"
        SUGridColumn5.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn5.Visible = False
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 0
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn6.FetchAttributes = True
        SUGridColumn6.Header = "Pesquisa"
        SUGridColumn6.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn6.Length = 15
        SUGridColumn6.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 12
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn7.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn7.Field = "nrProcesso"
        SUGridColumn7.Header = "Processo"
        SUGridColumn7.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn7.Length = 0
        SUGridColumn7.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn7.Visible = False
        SUGridColumn7.VListStyle = 0
        SUGridColumn7.Width = 33
        SUGridColumn7.ZeroIsValid = False
        SUGridColumn8.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn8.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn8.Field = "dtAnoProcesso"
        SUGridColumn8.Header = "Ano Processo"
        SUGridColumn8.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn8.Length = 0
        SUGridColumn8.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn8.Visible = False
        SUGridColumn8.VListStyle = 0
        SUGridColumn8.Width = 13
        SUGridColumn8.ZeroIsValid = False
        SUGridColumn11.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn11.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn11.Field = "cdTipoProcesso"
        SUGridColumn11.Header = "Tipo Processo"
        SUGridColumn11.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn11.Length = 0
        SUGridColumn11.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridVListItem4.Data = "1"
        SUGridVListItem4.Text = "Dispensa Limite"
        SUGridVListItem5.Data = "2"
        SUGridVListItem5.Text = "Dispensa Necessidade"
        SUGridVListItem6.Data = "3"
        SUGridVListItem6.Text = "Inexigibilidade"
        SUGridVListItem7.Data = "4"
        SUGridVListItem7.Text = "Licitatório"
        SUGridVListItem8.Data = "0"
        SUGridVListItem8.Text = " "
        SUGridColumn11.VList.Add(SUGridVListItem4)
        SUGridColumn11.VList.Add(SUGridVListItem5)
        SUGridColumn11.VList.Add(SUGridVListItem6)
        SUGridColumn11.VList.Add(SUGridVListItem7)
        SUGridColumn11.VList.Add(SUGridVListItem8)
        SUGridColumn11.VListDefault = 1
        SUGridColumn11.VListStyle = 17
        SUGridColumn11.VListTranslate = True
        SUGridColumn11.VListType = CType(1, SUControls.SUGridVListType)
        SUGridColumn11.Width = 20
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn12.FetchAttributes = True
        SUGridColumn12.Header = "Processo"
        SUGridColumn12.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn12.Length = 0
        SUGridColumn12.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn12.VListStyle = 0
        SUGridColumn12.Width = 17
        SUGridColumn12.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        SUGridLayout1.Columns.Add(SUGridColumn6)
        SUGridLayout1.Columns.Add(SUGridColumn7)
        SUGridLayout1.Columns.Add(SUGridColumn8)
        SUGridLayout1.Columns.Add(SUGridColumn11)
        SUGridLayout1.Columns.Add(SUGridColumn12)
        Me.trgPedido.Layouts.Add(SUGridLayout1)
        Me.trgPedido.LineInsertType = CType(0, SUControls.SUGridLineInsertType)
        Me.trgPedido.Location = New System.Drawing.Point(4, 4)
        Me.trgPedido.Name = "trgPedido"
        Me.trgPedido.RemoveEmptyRowOnExit = True
        Me.trgPedido.Size = New System.Drawing.Size(557, 232)
        Me.trgPedido.TabIndex = 48
        '
        'picPaginaPrincipal_TabPage1
        '
        Me.picPaginaPrincipal_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picPaginaPrincipal_TabPage1.Controls.Add(Me.picPagina4)
        Me.picPaginaPrincipal_TabPage1.Controls.Add(Me.picPagina3)
        Me.picPaginaPrincipal_TabPage1.Controls.Add(Me.picPagina2)
        Me.picPaginaPrincipal_TabPage1.Controls.Add(Me.picPagina1)
        Me.picPaginaPrincipal_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPaginaPrincipal_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picPaginaPrincipal_TabPage1.Name = "picPaginaPrincipal_TabPage1"
        Me.picPaginaPrincipal_TabPage1.Size = New System.Drawing.Size(575, 251)
        Me.picPaginaPrincipal_TabPage1.TabIndex = 1
        Me.picPaginaPrincipal_TabPage1.Text = "Fase do Processo"
        '
        'picPagina4
        '
        Me.picPagina4.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina4.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio22)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio50)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio22)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio50)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio46)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio21)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio42)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio43)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio44)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio17)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio45)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio46)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio30)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio42)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio30)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio43)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio17)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio44)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio45)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio16)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio15)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio41)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio41)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio21)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio16)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio15)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio24)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio24)
        Me.picPagina4.Controls.Add(Me.mskdtLicitatorio23)
        Me.picPagina4.Controls.Add(Me.chkLicitatorio23)
        Me.picPagina4.Controls.Add(Me.lblnrModalidade4)
        Me.picPagina4.Controls.Add(Me.Label20)
        Me.picPagina4.Controls.Add(Me.lblnrProcesso4)
        Me.picPagina4.Controls.Add(Me.Label18)
        Me.picPagina4.Controls.Add(Me.lbldsTipoProcesso4)
        Me.picPagina4.Controls.Add(Me.Label16)
        Me.picPagina4.Controls.Add(Me.lblnrPesquisa4)
        Me.picPagina4.Controls.Add(Me.Label14)
        Me.picPagina4.Controls.Add(Me.lbldtPedido4)
        Me.picPagina4.Controls.Add(Me.Label12)
        Me.picPagina4.Controls.Add(Me.lblnrPedido4)
        Me.picPagina4.Controls.Add(Me.Label10)
        Me.picPagina4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina4.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina4.Location = New System.Drawing.Point(3, 3)
        Me.picPagina4.Name = "picPagina4"
        Me.picPagina4.Size = New System.Drawing.Size(566, 239)
        Me.picPagina4.TabIndex = 4
        Me.picPagina4.TabStop = False
        '
        'mskdtLicitatorio22
        '
        Me.mskdtLicitatorio22.ConsiderNullAsZero = False
        Me.mskdtLicitatorio22.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio22.Enabled = False
        Me.mskdtLicitatorio22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio22.HelpContextID = 710
        Me.mskdtLicitatorio22.KeyPreview = True
        Me.mskdtLicitatorio22.Location = New System.Drawing.Point(466, 190)
        Me.mskdtLicitatorio22.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio22.Name = "mskdtLicitatorio22"
        Me.mskdtLicitatorio22.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio22.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio22.TabIndex = 34
        '
        'chkLicitatorio50
        '
        Me.chkLicitatorio50.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio50.Enabled = False
        Me.chkLicitatorio50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio50.HelpContextID = 630
        Me.chkLicitatorio50.Location = New System.Drawing.Point(283, 168)
        Me.chkLicitatorio50.Name = "chkLicitatorio50"
        Me.chkLicitatorio50.Size = New System.Drawing.Size(175, 20)
        Me.chkLicitatorio50.TabIndex = 33
        Me.chkLicitatorio50.Text = "Instrumento Contratual"
        Me.chkLicitatorio50.UseVisualStyleBackColor = False
        '
        'chkLicitatorio22
        '
        Me.chkLicitatorio22.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio22.Enabled = False
        Me.chkLicitatorio22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio22.HelpContextID = 640
        Me.chkLicitatorio22.Location = New System.Drawing.Point(283, 190)
        Me.chkLicitatorio22.Name = "chkLicitatorio22"
        Me.chkLicitatorio22.Size = New System.Drawing.Size(174, 20)
        Me.chkLicitatorio22.TabIndex = 32
        Me.chkLicitatorio22.Text = "Divulg. Extrato Contratual"
        Me.chkLicitatorio22.UseVisualStyleBackColor = False
        '
        'mskdtLicitatorio50
        '
        Me.mskdtLicitatorio50.ConsiderNullAsZero = False
        Me.mskdtLicitatorio50.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio50.Enabled = False
        Me.mskdtLicitatorio50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio50.HelpContextID = 700
        Me.mskdtLicitatorio50.KeyPreview = True
        Me.mskdtLicitatorio50.Location = New System.Drawing.Point(466, 168)
        Me.mskdtLicitatorio50.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio50.Name = "mskdtLicitatorio50"
        Me.mskdtLicitatorio50.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio50.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio50.TabIndex = 31
        '
        'mskdtLicitatorio46
        '
        Me.mskdtLicitatorio46.ConsiderNullAsZero = False
        Me.mskdtLicitatorio46.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio46.Enabled = False
        Me.mskdtLicitatorio46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio46.HelpContextID = 690
        Me.mskdtLicitatorio46.KeyPreview = True
        Me.mskdtLicitatorio46.Location = New System.Drawing.Point(466, 145)
        Me.mskdtLicitatorio46.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio46.Name = "mskdtLicitatorio46"
        Me.mskdtLicitatorio46.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio46.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio46.TabIndex = 30
        '
        'mskdtLicitatorio21
        '
        Me.mskdtLicitatorio21.ConsiderNullAsZero = False
        Me.mskdtLicitatorio21.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio21.Enabled = False
        Me.mskdtLicitatorio21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio21.HelpContextID = 540
        Me.mskdtLicitatorio21.KeyPreview = True
        Me.mskdtLicitatorio21.Location = New System.Drawing.Point(188, 145)
        Me.mskdtLicitatorio21.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio21.Name = "mskdtLicitatorio21"
        Me.mskdtLicitatorio21.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio21.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio21.TabIndex = 29
        '
        'chkLicitatorio42
        '
        Me.chkLicitatorio42.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio42.Enabled = False
        Me.chkLicitatorio42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio42.HelpContextID = 500
        Me.chkLicitatorio42.Location = New System.Drawing.Point(5, 214)
        Me.chkLicitatorio42.Name = "chkLicitatorio42"
        Me.chkLicitatorio42.Size = New System.Drawing.Size(176, 20)
        Me.chkLicitatorio42.TabIndex = 28
        Me.chkLicitatorio42.Text = "Habilitação"
        Me.chkLicitatorio42.UseVisualStyleBackColor = False
        '
        'chkLicitatorio43
        '
        Me.chkLicitatorio43.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio43.Enabled = False
        Me.chkLicitatorio43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio43.HelpContextID = 580
        Me.chkLicitatorio43.Location = New System.Drawing.Point(283, 76)
        Me.chkLicitatorio43.Name = "chkLicitatorio43"
        Me.chkLicitatorio43.Size = New System.Drawing.Size(173, 20)
        Me.chkLicitatorio43.TabIndex = 27
        Me.chkLicitatorio43.Text = "Análise/Parecer Técnico"
        Me.chkLicitatorio43.UseVisualStyleBackColor = False
        '
        'chkLicitatorio44
        '
        Me.chkLicitatorio44.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio44.Enabled = False
        Me.chkLicitatorio44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio44.HelpContextID = 590
        Me.chkLicitatorio44.Location = New System.Drawing.Point(283, 98)
        Me.chkLicitatorio44.Name = "chkLicitatorio44"
        Me.chkLicitatorio44.Size = New System.Drawing.Size(173, 20)
        Me.chkLicitatorio44.TabIndex = 26
        Me.chkLicitatorio44.Text = "Análise/Parecer Jurídico"
        Me.chkLicitatorio44.UseVisualStyleBackColor = False
        '
        'chkLicitatorio17
        '
        Me.chkLicitatorio17.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio17.Enabled = False
        Me.chkLicitatorio17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio17.HelpContextID = 600
        Me.chkLicitatorio17.Location = New System.Drawing.Point(5, 122)
        Me.chkLicitatorio17.Name = "chkLicitatorio17"
        Me.chkLicitatorio17.Size = New System.Drawing.Size(171, 20)
        Me.chkLicitatorio17.TabIndex = 25
        Me.chkLicitatorio17.Text = "Laudo de Análise Jurídica"
        Me.chkLicitatorio17.UseVisualStyleBackColor = False
        '
        'chkLicitatorio45
        '
        Me.chkLicitatorio45.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio45.Enabled = False
        Me.chkLicitatorio45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio45.HelpContextID = 610
        Me.chkLicitatorio45.Location = New System.Drawing.Point(283, 122)
        Me.chkLicitatorio45.Name = "chkLicitatorio45"
        Me.chkLicitatorio45.Size = New System.Drawing.Size(174, 20)
        Me.chkLicitatorio45.TabIndex = 24
        Me.chkLicitatorio45.Text = "Adjudicação"
        Me.chkLicitatorio45.UseVisualStyleBackColor = False
        '
        'chkLicitatorio46
        '
        Me.chkLicitatorio46.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio46.Enabled = False
        Me.chkLicitatorio46.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio46.HelpContextID = 620
        Me.chkLicitatorio46.Location = New System.Drawing.Point(283, 145)
        Me.chkLicitatorio46.Name = "chkLicitatorio46"
        Me.chkLicitatorio46.Size = New System.Drawing.Size(174, 20)
        Me.chkLicitatorio46.TabIndex = 23
        Me.chkLicitatorio46.Text = "Homologação"
        Me.chkLicitatorio46.UseVisualStyleBackColor = False
        '
        'chkLicitatorio30
        '
        Me.chkLicitatorio30.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio30.Enabled = False
        Me.chkLicitatorio30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio30.HelpContextID = 480
        Me.chkLicitatorio30.Location = New System.Drawing.Point(5, 168)
        Me.chkLicitatorio30.Name = "chkLicitatorio30"
        Me.chkLicitatorio30.Size = New System.Drawing.Size(171, 20)
        Me.chkLicitatorio30.TabIndex = 22
        Me.chkLicitatorio30.Text = "Entrega do Edital"
        Me.chkLicitatorio30.UseVisualStyleBackColor = False
        '
        'mskdtLicitatorio42
        '
        Me.mskdtLicitatorio42.ConsiderNullAsZero = False
        Me.mskdtLicitatorio42.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio42.Enabled = False
        Me.mskdtLicitatorio42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio42.HelpContextID = 570
        Me.mskdtLicitatorio42.KeyPreview = True
        Me.mskdtLicitatorio42.Location = New System.Drawing.Point(188, 214)
        Me.mskdtLicitatorio42.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio42.Name = "mskdtLicitatorio42"
        Me.mskdtLicitatorio42.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio42.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio42.TabIndex = 21
        '
        'mskdtLicitatorio30
        '
        Me.mskdtLicitatorio30.ConsiderNullAsZero = False
        Me.mskdtLicitatorio30.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio30.Enabled = False
        Me.mskdtLicitatorio30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio30.HelpContextID = 550
        Me.mskdtLicitatorio30.KeyPreview = True
        Me.mskdtLicitatorio30.Location = New System.Drawing.Point(188, 168)
        Me.mskdtLicitatorio30.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio30.Name = "mskdtLicitatorio30"
        Me.mskdtLicitatorio30.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio30.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio30.TabIndex = 20
        '
        'mskdtLicitatorio43
        '
        Me.mskdtLicitatorio43.ConsiderNullAsZero = False
        Me.mskdtLicitatorio43.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio43.Enabled = False
        Me.mskdtLicitatorio43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio43.HelpContextID = 650
        Me.mskdtLicitatorio43.KeyPreview = True
        Me.mskdtLicitatorio43.Location = New System.Drawing.Point(466, 76)
        Me.mskdtLicitatorio43.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio43.Name = "mskdtLicitatorio43"
        Me.mskdtLicitatorio43.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio43.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio43.TabIndex = 19
        '
        'mskdtLicitatorio17
        '
        Me.mskdtLicitatorio17.ConsiderNullAsZero = False
        Me.mskdtLicitatorio17.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio17.Enabled = False
        Me.mskdtLicitatorio17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio17.HelpContextID = 670
        Me.mskdtLicitatorio17.KeyPreview = True
        Me.mskdtLicitatorio17.Location = New System.Drawing.Point(188, 122)
        Me.mskdtLicitatorio17.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio17.Name = "mskdtLicitatorio17"
        Me.mskdtLicitatorio17.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio17.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio17.TabIndex = 18
        '
        'mskdtLicitatorio44
        '
        Me.mskdtLicitatorio44.ConsiderNullAsZero = False
        Me.mskdtLicitatorio44.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio44.Enabled = False
        Me.mskdtLicitatorio44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio44.HelpContextID = 660
        Me.mskdtLicitatorio44.KeyPreview = True
        Me.mskdtLicitatorio44.Location = New System.Drawing.Point(466, 98)
        Me.mskdtLicitatorio44.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio44.Name = "mskdtLicitatorio44"
        Me.mskdtLicitatorio44.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio44.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio44.TabIndex = 17
        '
        'mskdtLicitatorio45
        '
        Me.mskdtLicitatorio45.ConsiderNullAsZero = False
        Me.mskdtLicitatorio45.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio45.Enabled = False
        Me.mskdtLicitatorio45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio45.HelpContextID = 680
        Me.mskdtLicitatorio45.KeyPreview = True
        Me.mskdtLicitatorio45.Location = New System.Drawing.Point(466, 122)
        Me.mskdtLicitatorio45.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio45.Name = "mskdtLicitatorio45"
        Me.mskdtLicitatorio45.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio45.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio45.TabIndex = 16
        '
        'mskdtLicitatorio16
        '
        Me.mskdtLicitatorio16.ConsiderNullAsZero = False
        Me.mskdtLicitatorio16.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio16.Enabled = False
        Me.mskdtLicitatorio16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio16.HelpContextID = 530
        Me.mskdtLicitatorio16.KeyPreview = True
        Me.mskdtLicitatorio16.Location = New System.Drawing.Point(188, 98)
        Me.mskdtLicitatorio16.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio16.Name = "mskdtLicitatorio16"
        Me.mskdtLicitatorio16.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio16.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio16.TabIndex = 15
        '
        'mskdtLicitatorio15
        '
        Me.mskdtLicitatorio15.ConsiderNullAsZero = False
        Me.mskdtLicitatorio15.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio15.Enabled = False
        Me.mskdtLicitatorio15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio15.HelpContextID = 510
        Me.mskdtLicitatorio15.KeyPreview = True
        Me.mskdtLicitatorio15.Location = New System.Drawing.Point(188, 76)
        Me.mskdtLicitatorio15.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio15.Name = "mskdtLicitatorio15"
        Me.mskdtLicitatorio15.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio15.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio15.TabIndex = 14
        '
        'mskdtLicitatorio41
        '
        Me.mskdtLicitatorio41.ConsiderNullAsZero = False
        Me.mskdtLicitatorio41.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio41.Enabled = False
        Me.mskdtLicitatorio41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio41.HelpContextID = 560
        Me.mskdtLicitatorio41.KeyPreview = True
        Me.mskdtLicitatorio41.Location = New System.Drawing.Point(188, 190)
        Me.mskdtLicitatorio41.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio41.Name = "mskdtLicitatorio41"
        Me.mskdtLicitatorio41.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio41.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio41.TabIndex = 13
        '
        'chkLicitatorio41
        '
        Me.chkLicitatorio41.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio41.Enabled = False
        Me.chkLicitatorio41.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio41.HelpContextID = 490
        Me.chkLicitatorio41.Location = New System.Drawing.Point(5, 190)
        Me.chkLicitatorio41.Name = "chkLicitatorio41"
        Me.chkLicitatorio41.Size = New System.Drawing.Size(176, 20)
        Me.chkLicitatorio41.TabIndex = 12
        Me.chkLicitatorio41.Text = "Designação de Comissão"
        Me.chkLicitatorio41.UseVisualStyleBackColor = False
        '
        'chkLicitatorio21
        '
        Me.chkLicitatorio21.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio21.Enabled = False
        Me.chkLicitatorio21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio21.HelpContextID = 470
        Me.chkLicitatorio21.Location = New System.Drawing.Point(5, 145)
        Me.chkLicitatorio21.Name = "chkLicitatorio21"
        Me.chkLicitatorio21.Size = New System.Drawing.Size(175, 19)
        Me.chkLicitatorio21.TabIndex = 11
        Me.chkLicitatorio21.Text = "Divulgação do Edital"
        Me.chkLicitatorio21.UseVisualStyleBackColor = False
        '
        'chkLicitatorio16
        '
        Me.chkLicitatorio16.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio16.Enabled = False
        Me.chkLicitatorio16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio16.HelpContextID = 460
        Me.chkLicitatorio16.Location = New System.Drawing.Point(5, 98)
        Me.chkLicitatorio16.Name = "chkLicitatorio16"
        Me.chkLicitatorio16.Size = New System.Drawing.Size(174, 20)
        Me.chkLicitatorio16.TabIndex = 10
        Me.chkLicitatorio16.Text = "Solicitação de Recursos"
        Me.chkLicitatorio16.UseVisualStyleBackColor = False
        '
        'chkLicitatorio15
        '
        Me.chkLicitatorio15.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio15.Enabled = False
        Me.chkLicitatorio15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio15.HelpContextID = 440
        Me.chkLicitatorio15.Location = New System.Drawing.Point(5, 76)
        Me.chkLicitatorio15.Name = "chkLicitatorio15"
        Me.chkLicitatorio15.Size = New System.Drawing.Size(174, 20)
        Me.chkLicitatorio15.TabIndex = 9
        Me.chkLicitatorio15.Text = "Edital"
        Me.chkLicitatorio15.UseVisualStyleBackColor = False
        '
        'mskdtLicitatorio24
        '
        Me.mskdtLicitatorio24.ConsiderNullAsZero = False
        Me.mskdtLicitatorio24.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio24.Enabled = False
        Me.mskdtLicitatorio24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio24.HelpContextID = 400
        Me.mskdtLicitatorio24.KeyPreview = True
        Me.mskdtLicitatorio24.Location = New System.Drawing.Point(466, 238)
        Me.mskdtLicitatorio24.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio24.Name = "mskdtLicitatorio24"
        Me.mskdtLicitatorio24.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio24.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio24.TabIndex = 8
        '
        'chkLicitatorio24
        '
        Me.chkLicitatorio24.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio24.Enabled = False
        Me.chkLicitatorio24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio24.HelpContextID = 390
        Me.chkLicitatorio24.Location = New System.Drawing.Point(285, 238)
        Me.chkLicitatorio24.Name = "chkLicitatorio24"
        Me.chkLicitatorio24.Size = New System.Drawing.Size(186, 20)
        Me.chkLicitatorio24.TabIndex = 7
        Me.chkLicitatorio24.Text = "Anulação"
        Me.chkLicitatorio24.UseVisualStyleBackColor = False
        '
        'mskdtLicitatorio23
        '
        Me.mskdtLicitatorio23.ConsiderNullAsZero = False
        Me.mskdtLicitatorio23.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtLicitatorio23.Enabled = False
        Me.mskdtLicitatorio23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtLicitatorio23.HelpContextID = 380
        Me.mskdtLicitatorio23.KeyPreview = True
        Me.mskdtLicitatorio23.Location = New System.Drawing.Point(465, 214)
        Me.mskdtLicitatorio23.Mask = "DD/MM/YYYY"
        Me.mskdtLicitatorio23.Name = "mskdtLicitatorio23"
        Me.mskdtLicitatorio23.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtLicitatorio23.Size = New System.Drawing.Size(86, 20)
        Me.mskdtLicitatorio23.TabIndex = 6
        '
        'chkLicitatorio23
        '
        Me.chkLicitatorio23.BackColor = System.Drawing.SystemColors.Control
        Me.chkLicitatorio23.Enabled = False
        Me.chkLicitatorio23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLicitatorio23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLicitatorio23.HelpContextID = 370
        Me.chkLicitatorio23.Location = New System.Drawing.Point(284, 214)
        Me.chkLicitatorio23.Name = "chkLicitatorio23"
        Me.chkLicitatorio23.Size = New System.Drawing.Size(172, 20)
        Me.chkLicitatorio23.TabIndex = 5
        Me.chkLicitatorio23.Text = "Revogação"
        Me.chkLicitatorio23.UseVisualStyleBackColor = False
        '
        'lblnrModalidade4
        '
        Me.lblnrModalidade4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrModalidade4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrModalidade4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrModalidade4.Location = New System.Drawing.Point(412, 50)
        Me.lblnrModalidade4.Name = "lblnrModalidade4"
        Me.lblnrModalidade4.Size = New System.Drawing.Size(140, 13)
        Me.lblnrModalidade4.TabIndex = 46
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(341, 50)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(67, 13)
        Me.Label20.TabIndex = 45
        Me.Label20.Text = "Modalidade:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrProcesso4
        '
        Me.lblnrProcesso4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrProcesso4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrProcesso4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrProcesso4.Location = New System.Drawing.Point(62, 50)
        Me.lblnrProcesso4.Name = "lblnrProcesso4"
        Me.lblnrProcesso4.Size = New System.Drawing.Size(142, 13)
        Me.lblnrProcesso4.TabIndex = 44
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(6, 50)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(54, 13)
        Me.Label18.TabIndex = 43
        Me.Label18.Text = "Processo:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsTipoProcesso4
        '
        Me.lbldsTipoProcesso4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsTipoProcesso4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsTipoProcesso4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsTipoProcesso4.Location = New System.Drawing.Point(62, 5)
        Me.lbldsTipoProcesso4.Name = "lbldsTipoProcesso4"
        Me.lbldsTipoProcesso4.Size = New System.Drawing.Size(488, 13)
        Me.lbldsTipoProcesso4.TabIndex = 42
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(6, 6)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(52, 13)
        Me.Label16.TabIndex = 41
        Me.Label16.Text = "Tipo:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrPesquisa4
        '
        Me.lblnrPesquisa4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrPesquisa4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrPesquisa4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrPesquisa4.Location = New System.Drawing.Point(412, 28)
        Me.lblnrPesquisa4.Name = "lblnrPesquisa4"
        Me.lblnrPesquisa4.Size = New System.Drawing.Size(139, 13)
        Me.lblnrPesquisa4.TabIndex = 40
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(357, 28)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 13)
        Me.Label14.TabIndex = 39
        Me.Label14.Text = "Pesquisa:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldtPedido4
        '
        Me.lbldtPedido4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldtPedido4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtPedido4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtPedido4.Location = New System.Drawing.Point(249, 28)
        Me.lbldtPedido4.Name = "lbldtPedido4"
        Me.lbldtPedido4.Size = New System.Drawing.Size(76, 13)
        Me.lbldtPedido4.TabIndex = 38
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(213, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(33, 13)
        Me.Label12.TabIndex = 37
        Me.Label12.Text = "Data:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrPedido4
        '
        Me.lblnrPedido4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrPedido4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrPedido4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrPedido4.Location = New System.Drawing.Point(62, 28)
        Me.lblnrPedido4.Name = "lblnrPedido4"
        Me.lblnrPedido4.Size = New System.Drawing.Size(110, 13)
        Me.lblnrPedido4.TabIndex = 36
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(6, 28)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "Pedido:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picPagina3
        '
        Me.picPagina3.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina3.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picPagina3.Controls.Add(Me.chkInexigibilidade52)
        Me.picPagina3.Controls.Add(Me.chkInexigibilidade51)
        Me.picPagina3.Controls.Add(Me.chkInexigibilidade22)
        Me.picPagina3.Controls.Add(Me.chkInexigibilidade12)
        Me.picPagina3.Controls.Add(Me.chkInexigibilidade13)
        Me.picPagina3.Controls.Add(Me.chkInexigibilidade14)
        Me.picPagina3.Controls.Add(Me.chkInexigibilidade16)
        Me.picPagina3.Controls.Add(Me.chkInexigibilidade50)
        Me.picPagina3.Controls.Add(Me.mskdtInexigibilidade50)
        Me.picPagina3.Controls.Add(Me.mskdtInexigibilidade16)
        Me.picPagina3.Controls.Add(Me.mskdtInexigibilidade13)
        Me.picPagina3.Controls.Add(Me.mskdtInexigibilidade14)
        Me.picPagina3.Controls.Add(Me.mskdtInexigibilidade12)
        Me.picPagina3.Controls.Add(Me.mskdtInexigibilidade22)
        Me.picPagina3.Controls.Add(Me.mskdtInexigibilidade51)
        Me.picPagina3.Controls.Add(Me.mskdtInexigibilidade52)
        Me.picPagina3.Controls.Add(Me.lblanoprocesso3)
        Me.picPagina3.Controls.Add(Me.lblnrPedido3)
        Me.picPagina3.Controls.Add(Me.Label2)
        Me.picPagina3.Controls.Add(Me.lbldtPedido3)
        Me.picPagina3.Controls.Add(Me.Label4)
        Me.picPagina3.Controls.Add(Me.lblnrPesquisa3)
        Me.picPagina3.Controls.Add(Me.Label6)
        Me.picPagina3.Controls.Add(Me.lbldsTipoProcesso3)
        Me.picPagina3.Controls.Add(Me.Label8)
        Me.picPagina3.Controls.Add(Me.lblnrProcesso3)
        Me.picPagina3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina3.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina3.Location = New System.Drawing.Point(3, 3)
        Me.picPagina3.Name = "picPagina3"
        Me.picPagina3.Size = New System.Drawing.Size(558, 239)
        Me.picPagina3.TabIndex = 49
        Me.picPagina3.TabStop = False
        '
        'chkInexigibilidade52
        '
        Me.chkInexigibilidade52.BackColor = System.Drawing.SystemColors.Control
        Me.chkInexigibilidade52.Enabled = False
        Me.chkInexigibilidade52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInexigibilidade52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInexigibilidade52.HelpContextID = 390
        Me.chkInexigibilidade52.Location = New System.Drawing.Point(285, 169)
        Me.chkInexigibilidade52.Name = "chkInexigibilidade52"
        Me.chkInexigibilidade52.Size = New System.Drawing.Size(173, 20)
        Me.chkInexigibilidade52.TabIndex = 64
        Me.chkInexigibilidade52.Text = "Anulação"
        Me.chkInexigibilidade52.UseVisualStyleBackColor = False
        '
        'chkInexigibilidade51
        '
        Me.chkInexigibilidade51.BackColor = System.Drawing.SystemColors.Control
        Me.chkInexigibilidade51.Enabled = False
        Me.chkInexigibilidade51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInexigibilidade51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInexigibilidade51.HelpContextID = 370
        Me.chkInexigibilidade51.Location = New System.Drawing.Point(285, 145)
        Me.chkInexigibilidade51.Name = "chkInexigibilidade51"
        Me.chkInexigibilidade51.Size = New System.Drawing.Size(176, 20)
        Me.chkInexigibilidade51.TabIndex = 62
        Me.chkInexigibilidade51.Text = "Revogação"
        Me.chkInexigibilidade51.UseVisualStyleBackColor = False
        '
        'chkInexigibilidade22
        '
        Me.chkInexigibilidade22.BackColor = System.Drawing.SystemColors.Control
        Me.chkInexigibilidade22.Enabled = False
        Me.chkInexigibilidade22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInexigibilidade22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInexigibilidade22.HelpContextID = 370
        Me.chkInexigibilidade22.Location = New System.Drawing.Point(285, 97)
        Me.chkInexigibilidade22.Name = "chkInexigibilidade22"
        Me.chkInexigibilidade22.Size = New System.Drawing.Size(175, 20)
        Me.chkInexigibilidade22.TabIndex = 61
        Me.chkInexigibilidade22.Text = "Divulg. Extrato Contratual"
        Me.chkInexigibilidade22.UseVisualStyleBackColor = False
        '
        'chkInexigibilidade12
        '
        Me.chkInexigibilidade12.BackColor = System.Drawing.SystemColors.Control
        Me.chkInexigibilidade12.Enabled = False
        Me.chkInexigibilidade12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInexigibilidade12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInexigibilidade12.HelpContextID = 280
        Me.chkInexigibilidade12.Location = New System.Drawing.Point(6, 97)
        Me.chkInexigibilidade12.Name = "chkInexigibilidade12"
        Me.chkInexigibilidade12.Size = New System.Drawing.Size(176, 20)
        Me.chkInexigibilidade12.TabIndex = 59
        Me.chkInexigibilidade12.Text = "Justificativa"
        Me.chkInexigibilidade12.UseVisualStyleBackColor = False
        '
        'chkInexigibilidade13
        '
        Me.chkInexigibilidade13.BackColor = System.Drawing.SystemColors.Control
        Me.chkInexigibilidade13.Enabled = False
        Me.chkInexigibilidade13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInexigibilidade13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInexigibilidade13.HelpContextID = 300
        Me.chkInexigibilidade13.Location = New System.Drawing.Point(6, 121)
        Me.chkInexigibilidade13.Name = "chkInexigibilidade13"
        Me.chkInexigibilidade13.Size = New System.Drawing.Size(175, 20)
        Me.chkInexigibilidade13.TabIndex = 58
        Me.chkInexigibilidade13.Text = "Parecer Jurídico"
        Me.chkInexigibilidade13.UseVisualStyleBackColor = False
        '
        'chkInexigibilidade14
        '
        Me.chkInexigibilidade14.BackColor = System.Drawing.SystemColors.Control
        Me.chkInexigibilidade14.Enabled = False
        Me.chkInexigibilidade14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInexigibilidade14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInexigibilidade14.HelpContextID = 350
        Me.chkInexigibilidade14.Location = New System.Drawing.Point(6, 169)
        Me.chkInexigibilidade14.Name = "chkInexigibilidade14"
        Me.chkInexigibilidade14.Size = New System.Drawing.Size(174, 20)
        Me.chkInexigibilidade14.TabIndex = 57
        Me.chkInexigibilidade14.Text = "Deliberação Superior"
        Me.chkInexigibilidade14.UseVisualStyleBackColor = False
        '
        'chkInexigibilidade16
        '
        Me.chkInexigibilidade16.BackColor = System.Drawing.SystemColors.Control
        Me.chkInexigibilidade16.Enabled = False
        Me.chkInexigibilidade16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInexigibilidade16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInexigibilidade16.HelpContextID = 320
        Me.chkInexigibilidade16.Location = New System.Drawing.Point(6, 145)
        Me.chkInexigibilidade16.Name = "chkInexigibilidade16"
        Me.chkInexigibilidade16.Size = New System.Drawing.Size(175, 20)
        Me.chkInexigibilidade16.TabIndex = 56
        Me.chkInexigibilidade16.Text = "Solicitação de Recursos"
        Me.chkInexigibilidade16.UseVisualStyleBackColor = False
        '
        'chkInexigibilidade50
        '
        Me.chkInexigibilidade50.BackColor = System.Drawing.SystemColors.Control
        Me.chkInexigibilidade50.Enabled = False
        Me.chkInexigibilidade50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInexigibilidade50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInexigibilidade50.HelpContextID = 390
        Me.chkInexigibilidade50.Location = New System.Drawing.Point(285, 121)
        Me.chkInexigibilidade50.Name = "chkInexigibilidade50"
        Me.chkInexigibilidade50.Size = New System.Drawing.Size(176, 20)
        Me.chkInexigibilidade50.TabIndex = 51
        Me.chkInexigibilidade50.Text = "Instrumento Contratual "
        Me.chkInexigibilidade50.UseVisualStyleBackColor = False
        '
        'mskdtInexigibilidade50
        '
        Me.mskdtInexigibilidade50.ConsiderNullAsZero = False
        Me.mskdtInexigibilidade50.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtInexigibilidade50.Enabled = False
        Me.mskdtInexigibilidade50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInexigibilidade50.HelpContextID = 400
        Me.mskdtInexigibilidade50.KeyPreview = True
        Me.mskdtInexigibilidade50.Location = New System.Drawing.Point(468, 121)
        Me.mskdtInexigibilidade50.Mask = "DD/MM/YYYY"
        Me.mskdtInexigibilidade50.Name = "mskdtInexigibilidade50"
        Me.mskdtInexigibilidade50.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtInexigibilidade50.Size = New System.Drawing.Size(86, 20)
        Me.mskdtInexigibilidade50.TabIndex = 50
        '
        'mskdtInexigibilidade16
        '
        Me.mskdtInexigibilidade16.ConsiderNullAsZero = False
        Me.mskdtInexigibilidade16.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtInexigibilidade16.Enabled = False
        Me.mskdtInexigibilidade16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInexigibilidade16.HelpContextID = 340
        Me.mskdtInexigibilidade16.KeyPreview = True
        Me.mskdtInexigibilidade16.Location = New System.Drawing.Point(188, 145)
        Me.mskdtInexigibilidade16.Mask = "DD/MM/YYYY"
        Me.mskdtInexigibilidade16.Name = "mskdtInexigibilidade16"
        Me.mskdtInexigibilidade16.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtInexigibilidade16.Size = New System.Drawing.Size(86, 20)
        Me.mskdtInexigibilidade16.TabIndex = 52
        '
        'mskdtInexigibilidade13
        '
        Me.mskdtInexigibilidade13.ConsiderNullAsZero = False
        Me.mskdtInexigibilidade13.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtInexigibilidade13.Enabled = False
        Me.mskdtInexigibilidade13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInexigibilidade13.HelpContextID = 310
        Me.mskdtInexigibilidade13.KeyPreview = True
        Me.mskdtInexigibilidade13.Location = New System.Drawing.Point(188, 121)
        Me.mskdtInexigibilidade13.Mask = "DD/MM/YYYY"
        Me.mskdtInexigibilidade13.Name = "mskdtInexigibilidade13"
        Me.mskdtInexigibilidade13.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtInexigibilidade13.Size = New System.Drawing.Size(86, 20)
        Me.mskdtInexigibilidade13.TabIndex = 53
        '
        'mskdtInexigibilidade14
        '
        Me.mskdtInexigibilidade14.ConsiderNullAsZero = False
        Me.mskdtInexigibilidade14.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtInexigibilidade14.Enabled = False
        Me.mskdtInexigibilidade14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInexigibilidade14.HelpContextID = 360
        Me.mskdtInexigibilidade14.KeyPreview = True
        Me.mskdtInexigibilidade14.Location = New System.Drawing.Point(188, 169)
        Me.mskdtInexigibilidade14.Mask = "DD/MM/YYYY"
        Me.mskdtInexigibilidade14.Name = "mskdtInexigibilidade14"
        Me.mskdtInexigibilidade14.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtInexigibilidade14.Size = New System.Drawing.Size(86, 20)
        Me.mskdtInexigibilidade14.TabIndex = 54
        '
        'mskdtInexigibilidade12
        '
        Me.mskdtInexigibilidade12.ConsiderNullAsZero = False
        Me.mskdtInexigibilidade12.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtInexigibilidade12.Enabled = False
        Me.mskdtInexigibilidade12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInexigibilidade12.HelpContextID = 290
        Me.mskdtInexigibilidade12.KeyPreview = True
        Me.mskdtInexigibilidade12.Location = New System.Drawing.Point(188, 97)
        Me.mskdtInexigibilidade12.Mask = "DD/MM/YYYY"
        Me.mskdtInexigibilidade12.Name = "mskdtInexigibilidade12"
        Me.mskdtInexigibilidade12.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtInexigibilidade12.Size = New System.Drawing.Size(86, 20)
        Me.mskdtInexigibilidade12.TabIndex = 55
        '
        'mskdtInexigibilidade22
        '
        Me.mskdtInexigibilidade22.ConsiderNullAsZero = False
        Me.mskdtInexigibilidade22.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtInexigibilidade22.Enabled = False
        Me.mskdtInexigibilidade22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInexigibilidade22.HelpContextID = 380
        Me.mskdtInexigibilidade22.KeyPreview = True
        Me.mskdtInexigibilidade22.Location = New System.Drawing.Point(468, 97)
        Me.mskdtInexigibilidade22.Mask = "DD/MM/YYYY"
        Me.mskdtInexigibilidade22.Name = "mskdtInexigibilidade22"
        Me.mskdtInexigibilidade22.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtInexigibilidade22.Size = New System.Drawing.Size(86, 20)
        Me.mskdtInexigibilidade22.TabIndex = 60
        '
        'mskdtInexigibilidade51
        '
        Me.mskdtInexigibilidade51.ConsiderNullAsZero = False
        Me.mskdtInexigibilidade51.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtInexigibilidade51.Enabled = False
        Me.mskdtInexigibilidade51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInexigibilidade51.HelpContextID = 380
        Me.mskdtInexigibilidade51.KeyPreview = True
        Me.mskdtInexigibilidade51.Location = New System.Drawing.Point(468, 145)
        Me.mskdtInexigibilidade51.Mask = "DD/MM/YYYY"
        Me.mskdtInexigibilidade51.Name = "mskdtInexigibilidade51"
        Me.mskdtInexigibilidade51.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtInexigibilidade51.Size = New System.Drawing.Size(86, 20)
        Me.mskdtInexigibilidade51.TabIndex = 63
        '
        'mskdtInexigibilidade52
        '
        Me.mskdtInexigibilidade52.ConsiderNullAsZero = False
        Me.mskdtInexigibilidade52.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtInexigibilidade52.Enabled = False
        Me.mskdtInexigibilidade52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInexigibilidade52.HelpContextID = 400
        Me.mskdtInexigibilidade52.KeyPreview = True
        Me.mskdtInexigibilidade52.Location = New System.Drawing.Point(468, 169)
        Me.mskdtInexigibilidade52.Mask = "DD/MM/YYYY"
        Me.mskdtInexigibilidade52.Name = "mskdtInexigibilidade52"
        Me.mskdtInexigibilidade52.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtInexigibilidade52.Size = New System.Drawing.Size(86, 20)
        Me.mskdtInexigibilidade52.TabIndex = 65
        '
        'lblanoprocesso3
        '
        Me.lblanoprocesso3.BackColor = System.Drawing.SystemColors.Control
        Me.lblanoprocesso3.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.lblanoprocesso3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblanoprocesso3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblanoprocesso3.Location = New System.Drawing.Point(8, 36)
        Me.lblanoprocesso3.Name = "lblanoprocesso3"
        Me.lblanoprocesso3.Size = New System.Drawing.Size(52, 13)
        Me.lblanoprocesso3.TabIndex = 75
        Me.lblanoprocesso3.Text = "Pedido:"
        Me.lblanoprocesso3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrPedido3
        '
        Me.lblnrPedido3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrPedido3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrPedido3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrPedido3.Location = New System.Drawing.Point(64, 36)
        Me.lblnrPedido3.Name = "lblnrPedido3"
        Me.lblnrPedido3.Size = New System.Drawing.Size(110, 13)
        Me.lblnrPedido3.TabIndex = 74
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(214, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Data:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldtPedido3
        '
        Me.lbldtPedido3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldtPedido3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtPedido3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtPedido3.Location = New System.Drawing.Point(250, 36)
        Me.lbldtPedido3.Name = "lbldtPedido3"
        Me.lbldtPedido3.Size = New System.Drawing.Size(76, 13)
        Me.lbldtPedido3.TabIndex = 72
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(358, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "Pesquisa:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrPesquisa3
        '
        Me.lblnrPesquisa3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrPesquisa3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrPesquisa3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrPesquisa3.Location = New System.Drawing.Point(414, 36)
        Me.lblnrPesquisa3.Name = "lblnrPesquisa3"
        Me.lblnrPesquisa3.Size = New System.Drawing.Size(139, 13)
        Me.lblnrPesquisa3.TabIndex = 70
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 13)
        Me.Label6.TabIndex = 69
        Me.Label6.Text = "Tipo:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsTipoProcesso3
        '
        Me.lbldsTipoProcesso3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsTipoProcesso3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsTipoProcesso3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsTipoProcesso3.Location = New System.Drawing.Point(64, 11)
        Me.lbldsTipoProcesso3.Name = "lbldsTipoProcesso3"
        Me.lbldsTipoProcesso3.Size = New System.Drawing.Size(488, 13)
        Me.lbldsTipoProcesso3.TabIndex = 68
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(54, 13)
        Me.Label8.TabIndex = 67
        Me.Label8.Text = "Processo:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrProcesso3
        '
        Me.lblnrProcesso3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrProcesso3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrProcesso3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrProcesso3.Location = New System.Drawing.Point(64, 61)
        Me.lblnrProcesso3.Name = "lblnrProcesso3"
        Me.lblnrProcesso3.Size = New System.Drawing.Size(142, 13)
        Me.lblnrProcesso3.TabIndex = 66
        '
        'picPagina2
        '
        Me.picPagina2.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina2.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picPagina2.Controls.Add(Me.chkDispensa51)
        Me.picPagina2.Controls.Add(Me.chkDispensa52)
        Me.picPagina2.Controls.Add(Me.chkDispensa50)
        Me.picPagina2.Controls.Add(Me.chkDispensa16)
        Me.picPagina2.Controls.Add(Me.chkDispensa14)
        Me.picPagina2.Controls.Add(Me.chkDispensa13)
        Me.picPagina2.Controls.Add(Me.chkDispensa12)
        Me.picPagina2.Controls.Add(Me.mskdtDispensa12)
        Me.picPagina2.Controls.Add(Me.mskdtDispensa14)
        Me.picPagina2.Controls.Add(Me.mskdtDispensa13)
        Me.picPagina2.Controls.Add(Me.mskdtDispensa16)
        Me.picPagina2.Controls.Add(Me.mskdtDispensa50)
        Me.picPagina2.Controls.Add(Me.mskdtDispensa52)
        Me.picPagina2.Controls.Add(Me.mskdtDispensa51)
        Me.picPagina2.Controls.Add(Me.Label22)
        Me.picPagina2.Controls.Add(Me.lblnrPedido2)
        Me.picPagina2.Controls.Add(Me.Label24)
        Me.picPagina2.Controls.Add(Me.lbldtPedido2)
        Me.picPagina2.Controls.Add(Me.Label26)
        Me.picPagina2.Controls.Add(Me.lblnrPesquisa2)
        Me.picPagina2.Controls.Add(Me.Label28)
        Me.picPagina2.Controls.Add(Me.lbldsTipoProcesso2)
        Me.picPagina2.Controls.Add(Me.Label30)
        Me.picPagina2.Controls.Add(Me.lblnrProcesso2)
        Me.picPagina2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina2.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina2.Location = New System.Drawing.Point(3, 4)
        Me.picPagina2.Name = "picPagina2"
        Me.picPagina2.Size = New System.Drawing.Size(558, 239)
        Me.picPagina2.TabIndex = 76
        Me.picPagina2.TabStop = False
        '
        'chkDispensa51
        '
        Me.chkDispensa51.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensa51.Enabled = False
        Me.chkDispensa51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensa51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensa51.HelpContextID = 370
        Me.chkDispensa51.Location = New System.Drawing.Point(285, 144)
        Me.chkDispensa51.Name = "chkDispensa51"
        Me.chkDispensa51.Size = New System.Drawing.Size(175, 20)
        Me.chkDispensa51.TabIndex = 90
        Me.chkDispensa51.Text = "Revogação"
        Me.chkDispensa51.UseVisualStyleBackColor = False
        '
        'chkDispensa52
        '
        Me.chkDispensa52.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensa52.Enabled = False
        Me.chkDispensa52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensa52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensa52.HelpContextID = 390
        Me.chkDispensa52.Location = New System.Drawing.Point(285, 168)
        Me.chkDispensa52.Name = "chkDispensa52"
        Me.chkDispensa52.Size = New System.Drawing.Size(173, 20)
        Me.chkDispensa52.TabIndex = 88
        Me.chkDispensa52.Text = "Anulação"
        Me.chkDispensa52.UseVisualStyleBackColor = False
        '
        'chkDispensa50
        '
        Me.chkDispensa50.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensa50.Enabled = False
        Me.chkDispensa50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensa50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensa50.HelpContextID = 240
        Me.chkDispensa50.Location = New System.Drawing.Point(285, 121)
        Me.chkDispensa50.Name = "chkDispensa50"
        Me.chkDispensa50.Size = New System.Drawing.Size(172, 20)
        Me.chkDispensa50.TabIndex = 85
        Me.chkDispensa50.Text = "Instrumento Contratual "
        Me.chkDispensa50.UseVisualStyleBackColor = False
        '
        'chkDispensa16
        '
        Me.chkDispensa16.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensa16.Enabled = False
        Me.chkDispensa16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensa16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensa16.HelpContextID = 200
        Me.chkDispensa16.Location = New System.Drawing.Point(5, 145)
        Me.chkDispensa16.Name = "chkDispensa16"
        Me.chkDispensa16.Size = New System.Drawing.Size(172, 20)
        Me.chkDispensa16.TabIndex = 81
        Me.chkDispensa16.Text = "Solicitação de Recursos"
        Me.chkDispensa16.UseVisualStyleBackColor = False
        '
        'chkDispensa14
        '
        Me.chkDispensa14.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensa14.Enabled = False
        Me.chkDispensa14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensa14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensa14.HelpContextID = 220
        Me.chkDispensa14.Location = New System.Drawing.Point(285, 97)
        Me.chkDispensa14.Name = "chkDispensa14"
        Me.chkDispensa14.Size = New System.Drawing.Size(173, 20)
        Me.chkDispensa14.TabIndex = 80
        Me.chkDispensa14.Text = "Deliberação Superior"
        Me.chkDispensa14.UseVisualStyleBackColor = False
        '
        'chkDispensa13
        '
        Me.chkDispensa13.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensa13.Enabled = False
        Me.chkDispensa13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensa13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensa13.HelpContextID = 180
        Me.chkDispensa13.Location = New System.Drawing.Point(5, 121)
        Me.chkDispensa13.Name = "chkDispensa13"
        Me.chkDispensa13.Size = New System.Drawing.Size(174, 20)
        Me.chkDispensa13.TabIndex = 79
        Me.chkDispensa13.Text = "Parecer Jurídico"
        Me.chkDispensa13.UseVisualStyleBackColor = False
        '
        'chkDispensa12
        '
        Me.chkDispensa12.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensa12.Enabled = False
        Me.chkDispensa12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensa12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensa12.HelpContextID = 160
        Me.chkDispensa12.Location = New System.Drawing.Point(5, 97)
        Me.chkDispensa12.Name = "chkDispensa12"
        Me.chkDispensa12.Size = New System.Drawing.Size(175, 20)
        Me.chkDispensa12.TabIndex = 78
        Me.chkDispensa12.Text = "Justificativa"
        Me.chkDispensa12.UseVisualStyleBackColor = False
        '
        'mskdtDispensa12
        '
        Me.mskdtDispensa12.ConsiderNullAsZero = False
        Me.mskdtDispensa12.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensa12.Enabled = False
        Me.mskdtDispensa12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensa12.HelpContextID = 170
        Me.mskdtDispensa12.KeyPreview = True
        Me.mskdtDispensa12.Location = New System.Drawing.Point(188, 97)
        Me.mskdtDispensa12.Mask = "DD/MM/YYYY"
        Me.mskdtDispensa12.Name = "mskdtDispensa12"
        Me.mskdtDispensa12.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensa12.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensa12.TabIndex = 77
        '
        'mskdtDispensa14
        '
        Me.mskdtDispensa14.ConsiderNullAsZero = False
        Me.mskdtDispensa14.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensa14.Enabled = False
        Me.mskdtDispensa14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensa14.HelpContextID = 230
        Me.mskdtDispensa14.KeyPreview = True
        Me.mskdtDispensa14.Location = New System.Drawing.Point(467, 97)
        Me.mskdtDispensa14.Mask = "DD/MM/YYYY"
        Me.mskdtDispensa14.Name = "mskdtDispensa14"
        Me.mskdtDispensa14.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensa14.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensa14.TabIndex = 82
        '
        'mskdtDispensa13
        '
        Me.mskdtDispensa13.ConsiderNullAsZero = False
        Me.mskdtDispensa13.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensa13.Enabled = False
        Me.mskdtDispensa13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensa13.HelpContextID = 190
        Me.mskdtDispensa13.KeyPreview = True
        Me.mskdtDispensa13.Location = New System.Drawing.Point(188, 121)
        Me.mskdtDispensa13.Mask = "DD/MM/YYYY"
        Me.mskdtDispensa13.Name = "mskdtDispensa13"
        Me.mskdtDispensa13.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensa13.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensa13.TabIndex = 83
        '
        'mskdtDispensa16
        '
        Me.mskdtDispensa16.ConsiderNullAsZero = False
        Me.mskdtDispensa16.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensa16.Enabled = False
        Me.mskdtDispensa16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensa16.HelpContextID = 210
        Me.mskdtDispensa16.KeyPreview = True
        Me.mskdtDispensa16.Location = New System.Drawing.Point(188, 145)
        Me.mskdtDispensa16.Mask = "DD/MM/YYYY"
        Me.mskdtDispensa16.Name = "mskdtDispensa16"
        Me.mskdtDispensa16.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensa16.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensa16.TabIndex = 84
        '
        'mskdtDispensa50
        '
        Me.mskdtDispensa50.ConsiderNullAsZero = False
        Me.mskdtDispensa50.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensa50.Enabled = False
        Me.mskdtDispensa50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensa50.HelpContextID = 250
        Me.mskdtDispensa50.KeyPreview = True
        Me.mskdtDispensa50.Location = New System.Drawing.Point(467, 121)
        Me.mskdtDispensa50.Mask = "DD/MM/YYYY"
        Me.mskdtDispensa50.Name = "mskdtDispensa50"
        Me.mskdtDispensa50.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensa50.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensa50.TabIndex = 86
        '
        'mskdtDispensa52
        '
        Me.mskdtDispensa52.ConsiderNullAsZero = False
        Me.mskdtDispensa52.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensa52.Enabled = False
        Me.mskdtDispensa52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensa52.HelpContextID = 400
        Me.mskdtDispensa52.KeyPreview = True
        Me.mskdtDispensa52.Location = New System.Drawing.Point(467, 168)
        Me.mskdtDispensa52.Mask = "DD/MM/YYYY"
        Me.mskdtDispensa52.Name = "mskdtDispensa52"
        Me.mskdtDispensa52.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensa52.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensa52.TabIndex = 87
        '
        'mskdtDispensa51
        '
        Me.mskdtDispensa51.ConsiderNullAsZero = False
        Me.mskdtDispensa51.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensa51.Enabled = False
        Me.mskdtDispensa51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensa51.HelpContextID = 380
        Me.mskdtDispensa51.KeyPreview = True
        Me.mskdtDispensa51.Location = New System.Drawing.Point(467, 144)
        Me.mskdtDispensa51.Mask = "DD/MM/YYYY"
        Me.mskdtDispensa51.Name = "mskdtDispensa51"
        Me.mskdtDispensa51.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensa51.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensa51.TabIndex = 89
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(4, 36)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(52, 13)
        Me.Label22.TabIndex = 100
        Me.Label22.Text = "Pedido:"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrPedido2
        '
        Me.lblnrPedido2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrPedido2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrPedido2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrPedido2.Location = New System.Drawing.Point(60, 36)
        Me.lblnrPedido2.Name = "lblnrPedido2"
        Me.lblnrPedido2.Size = New System.Drawing.Size(110, 13)
        Me.lblnrPedido2.TabIndex = 99
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(210, 36)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(33, 13)
        Me.Label24.TabIndex = 98
        Me.Label24.Text = "Data:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldtPedido2
        '
        Me.lbldtPedido2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldtPedido2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtPedido2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtPedido2.Location = New System.Drawing.Point(246, 36)
        Me.lbldtPedido2.Name = "lbldtPedido2"
        Me.lbldtPedido2.Size = New System.Drawing.Size(76, 13)
        Me.lbldtPedido2.TabIndex = 97
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.SystemColors.Control
        Me.Label26.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(354, 36)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(53, 13)
        Me.Label26.TabIndex = 96
        Me.Label26.Text = "Pesquisa:"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrPesquisa2
        '
        Me.lblnrPesquisa2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrPesquisa2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrPesquisa2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrPesquisa2.Location = New System.Drawing.Point(410, 36)
        Me.lblnrPesquisa2.Name = "lblnrPesquisa2"
        Me.lblnrPesquisa2.Size = New System.Drawing.Size(139, 13)
        Me.lblnrPesquisa2.TabIndex = 95
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(4, 9)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(52, 13)
        Me.Label28.TabIndex = 94
        Me.Label28.Text = "Tipo:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsTipoProcesso2
        '
        Me.lbldsTipoProcesso2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsTipoProcesso2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsTipoProcesso2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsTipoProcesso2.Location = New System.Drawing.Point(60, 9)
        Me.lbldsTipoProcesso2.Name = "lbldsTipoProcesso2"
        Me.lbldsTipoProcesso2.Size = New System.Drawing.Size(488, 13)
        Me.lbldsTipoProcesso2.TabIndex = 93
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.SystemColors.Control
        Me.Label30.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(4, 62)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(54, 13)
        Me.Label30.TabIndex = 92
        Me.Label30.Text = "Processo:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrProcesso2
        '
        Me.lblnrProcesso2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrProcesso2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrProcesso2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrProcesso2.Location = New System.Drawing.Point(60, 62)
        Me.lblnrProcesso2.Name = "lblnrProcesso2"
        Me.lblnrProcesso2.Size = New System.Drawing.Size(142, 13)
        Me.lblnrProcesso2.TabIndex = 91
        '
        'picPagina1
        '
        Me.picPagina1.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina1.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.picPagina1.Controls.Add(Me.chkDispensavel24)
        Me.picPagina1.Controls.Add(Me.chkDispensavel23)
        Me.picPagina1.Controls.Add(Me.chkDispensavel12)
        Me.picPagina1.Controls.Add(Me.chkDispensavel13)
        Me.picPagina1.Controls.Add(Me.chkDispensavel14)
        Me.picPagina1.Controls.Add(Me.chkDispensavel16)
        Me.picPagina1.Controls.Add(Me.chkDispensavel22)
        Me.picPagina1.Controls.Add(Me.chkDispensavel50)
        Me.picPagina1.Controls.Add(Me.mskdtDispensavel50)
        Me.picPagina1.Controls.Add(Me.mskdtDispensavel16)
        Me.picPagina1.Controls.Add(Me.mskdtDispensavel22)
        Me.picPagina1.Controls.Add(Me.mskdtDispensavel13)
        Me.picPagina1.Controls.Add(Me.mskdtDispensavel14)
        Me.picPagina1.Controls.Add(Me.mskdtDispensavel12)
        Me.picPagina1.Controls.Add(Me.mskdtDispensavel23)
        Me.picPagina1.Controls.Add(Me.mskdtDispensavel24)
        Me.picPagina1.Controls.Add(Me.Label32)
        Me.picPagina1.Controls.Add(Me.lblnrPedido1)
        Me.picPagina1.Controls.Add(Me.Label34)
        Me.picPagina1.Controls.Add(Me.lbldtPedido1)
        Me.picPagina1.Controls.Add(Me.Label36)
        Me.picPagina1.Controls.Add(Me.lblnrPesquisa1)
        Me.picPagina1.Controls.Add(Me.Label38)
        Me.picPagina1.Controls.Add(Me.lbldsTipoProcesso1)
        Me.picPagina1.Controls.Add(Me.Label40)
        Me.picPagina1.Controls.Add(Me.lblnrProcesso1)
        Me.picPagina1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina1.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina1.Location = New System.Drawing.Point(4, 4)
        Me.picPagina1.Name = "picPagina1"
        Me.picPagina1.Size = New System.Drawing.Size(558, 239)
        Me.picPagina1.TabIndex = 101
        Me.picPagina1.TabStop = False
        '
        'chkDispensavel24
        '
        Me.chkDispensavel24.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensavel24.Enabled = False
        Me.chkDispensavel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensavel24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensavel24.HelpContextID = 390
        Me.chkDispensavel24.Location = New System.Drawing.Point(282, 168)
        Me.chkDispensavel24.Name = "chkDispensavel24"
        Me.chkDispensavel24.Size = New System.Drawing.Size(172, 20)
        Me.chkDispensavel24.TabIndex = 116
        Me.chkDispensavel24.Text = "Anulação"
        Me.chkDispensavel24.UseVisualStyleBackColor = False
        '
        'chkDispensavel23
        '
        Me.chkDispensavel23.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensavel23.Enabled = False
        Me.chkDispensavel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensavel23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensavel23.HelpContextID = 370
        Me.chkDispensavel23.Location = New System.Drawing.Point(282, 144)
        Me.chkDispensavel23.Name = "chkDispensavel23"
        Me.chkDispensavel23.Size = New System.Drawing.Size(174, 20)
        Me.chkDispensavel23.TabIndex = 114
        Me.chkDispensavel23.Text = "Revogação"
        Me.chkDispensavel23.UseVisualStyleBackColor = False
        '
        'chkDispensavel12
        '
        Me.chkDispensavel12.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensavel12.Enabled = False
        Me.chkDispensavel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensavel12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensavel12.HelpContextID = 30
        Me.chkDispensavel12.Location = New System.Drawing.Point(5, 97)
        Me.chkDispensavel12.Name = "chkDispensavel12"
        Me.chkDispensavel12.Size = New System.Drawing.Size(177, 20)
        Me.chkDispensavel12.TabIndex = 113
        Me.chkDispensavel12.Text = "Justificativa"
        Me.chkDispensavel12.UseVisualStyleBackColor = False
        '
        'chkDispensavel13
        '
        Me.chkDispensavel13.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensavel13.Enabled = False
        Me.chkDispensavel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensavel13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensavel13.HelpContextID = 50
        Me.chkDispensavel13.Location = New System.Drawing.Point(5, 121)
        Me.chkDispensavel13.Name = "chkDispensavel13"
        Me.chkDispensavel13.Size = New System.Drawing.Size(176, 20)
        Me.chkDispensavel13.TabIndex = 112
        Me.chkDispensavel13.Text = "Parecer Jurídico"
        Me.chkDispensavel13.UseVisualStyleBackColor = False
        '
        'chkDispensavel14
        '
        Me.chkDispensavel14.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensavel14.Enabled = False
        Me.chkDispensavel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensavel14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensavel14.HelpContextID = 60
        Me.chkDispensavel14.Location = New System.Drawing.Point(5, 145)
        Me.chkDispensavel14.Name = "chkDispensavel14"
        Me.chkDispensavel14.Size = New System.Drawing.Size(176, 20)
        Me.chkDispensavel14.TabIndex = 111
        Me.chkDispensavel14.Text = "Deliberação Superior"
        Me.chkDispensavel14.UseVisualStyleBackColor = False
        '
        'chkDispensavel16
        '
        Me.chkDispensavel16.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensavel16.Enabled = False
        Me.chkDispensavel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensavel16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensavel16.HelpContextID = 80
        Me.chkDispensavel16.Location = New System.Drawing.Point(4, 169)
        Me.chkDispensavel16.Name = "chkDispensavel16"
        Me.chkDispensavel16.Size = New System.Drawing.Size(175, 20)
        Me.chkDispensavel16.TabIndex = 110
        Me.chkDispensavel16.Text = "Solicitação de Recursos"
        Me.chkDispensavel16.UseVisualStyleBackColor = False
        '
        'chkDispensavel22
        '
        Me.chkDispensavel22.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensavel22.Enabled = False
        Me.chkDispensavel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensavel22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensavel22.HelpContextID = 120
        Me.chkDispensavel22.Location = New System.Drawing.Point(282, 121)
        Me.chkDispensavel22.Name = "chkDispensavel22"
        Me.chkDispensavel22.Size = New System.Drawing.Size(173, 20)
        Me.chkDispensavel22.TabIndex = 105
        Me.chkDispensavel22.Text = "Divulg. Extrato Contratual"
        Me.chkDispensavel22.UseVisualStyleBackColor = False
        '
        'chkDispensavel50
        '
        Me.chkDispensavel50.BackColor = System.Drawing.SystemColors.Control
        Me.chkDispensavel50.Enabled = False
        Me.chkDispensavel50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDispensavel50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDispensavel50.HelpContextID = 100
        Me.chkDispensavel50.Location = New System.Drawing.Point(282, 97)
        Me.chkDispensavel50.Name = "chkDispensavel50"
        Me.chkDispensavel50.Size = New System.Drawing.Size(177, 20)
        Me.chkDispensavel50.TabIndex = 103
        Me.chkDispensavel50.Text = "Instrumento Contratual "
        Me.chkDispensavel50.UseVisualStyleBackColor = False
        '
        'mskdtDispensavel50
        '
        Me.mskdtDispensavel50.ConsiderNullAsZero = False
        Me.mskdtDispensavel50.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensavel50.Enabled = False
        Me.mskdtDispensavel50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensavel50.HelpContextID = 110
        Me.mskdtDispensavel50.KeyPreview = True
        Me.mskdtDispensavel50.Location = New System.Drawing.Point(465, 97)
        Me.mskdtDispensavel50.Mask = "DD/MM/YYYY"
        Me.mskdtDispensavel50.Name = "mskdtDispensavel50"
        Me.mskdtDispensavel50.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensavel50.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensavel50.TabIndex = 102
        '
        'mskdtDispensavel16
        '
        Me.mskdtDispensavel16.ConsiderNullAsZero = False
        Me.mskdtDispensavel16.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensavel16.Enabled = False
        Me.mskdtDispensavel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensavel16.HelpContextID = 90
        Me.mskdtDispensavel16.KeyPreview = True
        Me.mskdtDispensavel16.Location = New System.Drawing.Point(188, 169)
        Me.mskdtDispensavel16.Mask = "DD/MM/YYYY"
        Me.mskdtDispensavel16.Name = "mskdtDispensavel16"
        Me.mskdtDispensavel16.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensavel16.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensavel16.TabIndex = 104
        '
        'mskdtDispensavel22
        '
        Me.mskdtDispensavel22.ConsiderNullAsZero = False
        Me.mskdtDispensavel22.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensavel22.Enabled = False
        Me.mskdtDispensavel22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensavel22.HelpContextID = 130
        Me.mskdtDispensavel22.KeyPreview = True
        Me.mskdtDispensavel22.Location = New System.Drawing.Point(465, 121)
        Me.mskdtDispensavel22.Mask = "DD/MM/YYYY"
        Me.mskdtDispensavel22.Name = "mskdtDispensavel22"
        Me.mskdtDispensavel22.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensavel22.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensavel22.TabIndex = 106
        '
        'mskdtDispensavel13
        '
        Me.mskdtDispensavel13.ConsiderNullAsZero = False
        Me.mskdtDispensavel13.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensavel13.Enabled = False
        Me.mskdtDispensavel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensavel13.HelpContextID = 40
        Me.mskdtDispensavel13.KeyPreview = True
        Me.mskdtDispensavel13.Location = New System.Drawing.Point(188, 121)
        Me.mskdtDispensavel13.Mask = "DD/MM/YYYY"
        Me.mskdtDispensavel13.Name = "mskdtDispensavel13"
        Me.mskdtDispensavel13.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensavel13.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensavel13.TabIndex = 107
        '
        'mskdtDispensavel14
        '
        Me.mskdtDispensavel14.ConsiderNullAsZero = False
        Me.mskdtDispensavel14.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensavel14.Enabled = False
        Me.mskdtDispensavel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensavel14.HelpContextID = 70
        Me.mskdtDispensavel14.KeyPreview = True
        Me.mskdtDispensavel14.Location = New System.Drawing.Point(188, 145)
        Me.mskdtDispensavel14.Mask = "DD/MM/YYYY"
        Me.mskdtDispensavel14.Name = "mskdtDispensavel14"
        Me.mskdtDispensavel14.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensavel14.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensavel14.TabIndex = 108
        '
        'mskdtDispensavel12
        '
        Me.mskdtDispensavel12.ConsiderNullAsZero = False
        Me.mskdtDispensavel12.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensavel12.Enabled = False
        Me.mskdtDispensavel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensavel12.HelpContextID = 40
        Me.mskdtDispensavel12.KeyPreview = True
        Me.mskdtDispensavel12.Location = New System.Drawing.Point(188, 97)
        Me.mskdtDispensavel12.Mask = "DD/MM/YYYY"
        Me.mskdtDispensavel12.Name = "mskdtDispensavel12"
        Me.mskdtDispensavel12.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensavel12.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensavel12.TabIndex = 109
        '
        'mskdtDispensavel23
        '
        Me.mskdtDispensavel23.ConsiderNullAsZero = False
        Me.mskdtDispensavel23.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensavel23.Enabled = False
        Me.mskdtDispensavel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensavel23.HelpContextID = 380
        Me.mskdtDispensavel23.KeyPreview = True
        Me.mskdtDispensavel23.Location = New System.Drawing.Point(465, 144)
        Me.mskdtDispensavel23.Mask = "DD/MM/YYYY"
        Me.mskdtDispensavel23.Name = "mskdtDispensavel23"
        Me.mskdtDispensavel23.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensavel23.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensavel23.TabIndex = 115
        '
        'mskdtDispensavel24
        '
        Me.mskdtDispensavel24.ConsiderNullAsZero = False
        Me.mskdtDispensavel24.DataType = CType(2, SUControls.SUMaskDataType)
        Me.mskdtDispensavel24.Enabled = False
        Me.mskdtDispensavel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtDispensavel24.HelpContextID = 400
        Me.mskdtDispensavel24.KeyPreview = True
        Me.mskdtDispensavel24.Location = New System.Drawing.Point(465, 168)
        Me.mskdtDispensavel24.Mask = "DD/MM/YYYY"
        Me.mskdtDispensavel24.Name = "mskdtDispensavel24"
        Me.mskdtDispensavel24.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskdtDispensavel24.Size = New System.Drawing.Size(86, 20)
        Me.mskdtDispensavel24.TabIndex = 117
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.SystemColors.Control
        Me.Label32.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(6, 34)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(52, 13)
        Me.Label32.TabIndex = 127
        Me.Label32.Text = "Pedido:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrPedido1
        '
        Me.lblnrPedido1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrPedido1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrPedido1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrPedido1.Location = New System.Drawing.Point(62, 34)
        Me.lblnrPedido1.Name = "lblnrPedido1"
        Me.lblnrPedido1.Size = New System.Drawing.Size(110, 13)
        Me.lblnrPedido1.TabIndex = 126
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.SystemColors.Control
        Me.Label34.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(213, 34)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(33, 13)
        Me.Label34.TabIndex = 125
        Me.Label34.Text = "Data:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldtPedido1
        '
        Me.lbldtPedido1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldtPedido1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtPedido1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtPedido1.Location = New System.Drawing.Point(249, 34)
        Me.lbldtPedido1.Name = "lbldtPedido1"
        Me.lbldtPedido1.Size = New System.Drawing.Size(76, 13)
        Me.lbldtPedido1.TabIndex = 124
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.SystemColors.Control
        Me.Label36.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(357, 34)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(53, 13)
        Me.Label36.TabIndex = 123
        Me.Label36.Text = "Pesquisa:"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrPesquisa1
        '
        Me.lblnrPesquisa1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrPesquisa1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrPesquisa1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrPesquisa1.Location = New System.Drawing.Point(412, 34)
        Me.lblnrPesquisa1.Name = "lblnrPesquisa1"
        Me.lblnrPesquisa1.Size = New System.Drawing.Size(139, 13)
        Me.lblnrPesquisa1.TabIndex = 122
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.SystemColors.Control
        Me.Label38.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label38.Location = New System.Drawing.Point(6, 6)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(52, 13)
        Me.Label38.TabIndex = 121
        Me.Label38.Text = "Tipo:"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsTipoProcesso1
        '
        Me.lbldsTipoProcesso1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsTipoProcesso1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsTipoProcesso1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsTipoProcesso1.Location = New System.Drawing.Point(62, 6)
        Me.lbldsTipoProcesso1.Name = "lbldsTipoProcesso1"
        Me.lbldsTipoProcesso1.Size = New System.Drawing.Size(488, 13)
        Me.lbldsTipoProcesso1.TabIndex = 120
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.SystemColors.Control
        Me.Label40.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label40.Location = New System.Drawing.Point(6, 62)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(54, 13)
        Me.Label40.TabIndex = 119
        Me.Label40.Text = "Processo:"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrProcesso1
        '
        Me.lblnrProcesso1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnrProcesso1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrProcesso1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrProcesso1.Location = New System.Drawing.Point(62, 62)
        Me.lblnrProcesso1.Name = "lblnrProcesso1"
        Me.lblnrProcesso1.Size = New System.Drawing.Size(142, 13)
        Me.lblnrProcesso1.TabIndex = 118
        '
        'lbldsPedido
        '
        Me.lbldsPedido.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsPedido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsPedido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsPedido.Location = New System.Drawing.Point(182, 46)
        Me.lbldsPedido.Name = "lbldsPedido"
        Me.lbldsPedido.Size = New System.Drawing.Size(216, 13)
        Me.lbldsPedido.TabIndex = 2
        '
        'frmConsultaFasesProcesso
        '
        Me.BorderStyle = CType(1, VBLibrary.VBRUN.FormBorderStyleConstants)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(602, 352)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.datFaseProcesso)
        Me.Controls.Add(Me.txtnrPedido)
        Me.Controls.Add(Me.picPaginaPrincipal)
        Me.Controls.Add(Me.lbldsPedido)
        Me.HelpContextID = 309000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(16, 120)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaFasesProcesso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consulta Fases dos Processos de compra"
        CType(Me.datFaseProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrPedido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPaginaPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPaginaPrincipal.ResumeLayout(False)
        Me.picPaginaPrincipal_TabPage0.ResumeLayout(False)
        CType(Me.picPagina0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina0.ResumeLayout(False)
        CType(Me.trgPedido, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPaginaPrincipal_TabPage1.ResumeLayout(False)
        CType(Me.picPagina4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina4.ResumeLayout(False)
        CType(Me.mskdtLicitatorio22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtLicitatorio23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina3.ResumeLayout(False)
        CType(Me.mskdtInexigibilidade50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInexigibilidade16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInexigibilidade13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInexigibilidade14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInexigibilidade12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInexigibilidade22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInexigibilidade51, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInexigibilidade52, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPagina2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina2.ResumeLayout(False)
        CType(Me.mskdtDispensa12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensa14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensa13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensa16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensa50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensa52, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensa51, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPagina1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina1.ResumeLayout(False)
        CType(Me.mskdtDispensavel50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensavel16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensavel22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensavel13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensavel14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensavel12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensavel23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtDispensavel24, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
