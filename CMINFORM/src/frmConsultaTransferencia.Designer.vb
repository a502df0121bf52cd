<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmConsultaTransferencia
    Inherits SUControls.SUForm

    Private components As System.ComponentModel.IContainer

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

    'Required by the SU Form Designer, modifying it with the SU Form Designer 
    'is the only way to change this Form.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridLayout3 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn15 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn16 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem3 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaTransferencia))
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.mskdtFim = New SUControls.SUMask()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.Label3 = New SUControls.SULabel()
        Me.Label2 = New SUControls.SULabel()
        Me.picConsulta = New SUControls.SUTab()
        Me.picConsulta_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picTransferencia = New SUControls.SUPictureBox()
        Me.trgTransferencia = New SUControls.SUGrid()
        Me.picConsulta_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picItemTransferencia = New SUControls.SUPictureBox()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.lblTransferencia = New SUControls.SULabel()
        Me.trgItemTransferencia = New SUControls.SUGrid()
        Me.picConsulta_TabPage2 = New System.Windows.Forms.TabPage()
        Me.picVencimento = New SUControls.SUPictureBox()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.lbldsMaterial = New SUControls.SULabel()
        Me.Label5 = New SUControls.SULabel()
        Me.trgDetalhesMaterial = New SUControls.SUGrid()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskcdAlmoxarifadoDestino = New SUControls.SUMask()
        Me.mskcdAlmoxarifadoOrigem = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta.SuspendLayout()
        Me.picConsulta_TabPage0.SuspendLayout()
        CType(Me.picTransferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picTransferencia.SuspendLayout()
        CType(Me.trgTransferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage1.SuspendLayout()
        CType(Me.picItemTransferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picItemTransferencia.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        CType(Me.trgItemTransferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage2.SuspendLayout()
        CType(Me.picVencimento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picVencimento.SuspendLayout()
        Me.Frame3D5.SuspendLayout()
        CType(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdAlmoxarifadoDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifadoOrigem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.mskdtFim)
        Me.Frame3D3.Controls.Add(Me.mskdtInicio)
        Me.Frame3D3.Controls.Add(Me.Label3)
        Me.Frame3D3.Controls.Add(Me.Label2)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(456, 63)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(145, 69)
        Me.Frame3D3.TabIndex = 8
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Período"
        '
        'mskdtFim
        '
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 304060004
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(56, 42)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtFim.Size = New System.Drawing.Size(74, 20)
        Me.mskdtFim.TabIndex = 6
        '
        'mskdtInicio
        '
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 304060003
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(56, 18)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtInicio.Size = New System.Drawing.Size(74, 20)
        Me.mskdtInicio.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 17)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Até:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(25, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "De:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picConsulta
        '
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage0)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage1)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage2)
        Me.picConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta.ItemSize = New System.Drawing.Size(62, 20)
        Me.picConsulta.Location = New System.Drawing.Point(4, 136)
        Me.picConsulta.Multiline = True
        Me.picConsulta.Name = "picConsulta"
        Me.picConsulta.SelectedIndex = 0
        Me.picConsulta.ShowToolTips = True
        Me.picConsulta.Size = New System.Drawing.Size(601, 245)
        Me.picConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picConsulta.Tab = CType(0, Short)
        Me.picConsulta.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picConsulta.TabIndex = 12
        Me.picConsulta.TabMaxWidth = 0!
        '
        'picConsulta_TabPage0
        '
        Me.picConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage0.Controls.Add(Me.picTransferencia)
        Me.picConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage0.Name = "picConsulta_TabPage0"
        Me.picConsulta_TabPage0.Size = New System.Drawing.Size(593, 217)
        Me.picConsulta_TabPage0.TabIndex = 0
        Me.picConsulta_TabPage0.Text = "Transferências"
        '
        'picTransferencia
        '
        Me.picTransferencia.AutoRedraw = True
        Me.picTransferencia.BackColor = System.Drawing.SystemColors.Control
        Me.picTransferencia.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picTransferencia.Controls.Add(Me.trgTransferencia)
        Me.picTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTransferencia.ForeColor = System.Drawing.SystemColors.Control
        Me.picTransferencia.Location = New System.Drawing.Point(4, 8)
        Me.picTransferencia.Name = "picTransferencia"
        Me.picTransferencia.Size = New System.Drawing.Size(589, 209)
        Me.picTransferencia.TabIndex = 13
        '
        'trgTransferencia
        '
        Me.trgTransferencia.AutoRedraw = True
        Me.trgTransferencia.DataMode = SUControls.SUGridDataMode.Read
        Me.trgTransferencia.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgTransferencia.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn1.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn1.Field = "nrDocumento"
        SUGridColumn1.Header = "Documento"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn1.VListStyle = CType(0, Short)
        SUGridColumn1.Width = 16
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn2.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn2.Field = "cdAlmoxarifadoOrigem"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn2.Length = 0
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn2.Visible = False
        SUGridColumn2.VListStyle = CType(0, Short)
        SUGridColumn2.Width = 10
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn3.FetchAttributes = True
        SUGridColumn3.Header = "Almoxarifado de Origem"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn3.Length = 0
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn3.VListStyle = CType(0, Short)
        SUGridColumn3.Width = 27
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn4.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn4.Field = "cdAlmoxarifadoDestino"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn4.Visible = False
        SUGridColumn4.VListStyle = CType(0, Short)
        SUGridColumn4.Width = 10
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn5.FetchAttributes = True
        SUGridColumn5.Header = "Almoxarifado de Destino"
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn5.VListStyle = CType(0, Short)
        SUGridColumn5.Width = 27
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn6.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn6.Field = "dtMovimento"
        SUGridColumn6.Header = "Data do Movimento"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn6.Length = 0
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn6.VListStyle = CType(0, Short)
        SUGridColumn6.Width = 16
        SUGridColumn6.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        SUGridLayout1.Columns.Add(SUGridColumn6)
        Me.trgTransferencia.Layouts.Add(SUGridLayout1)
        Me.trgTransferencia.LineInsertType = SUControls.SUGridLineInsertType.Pre
        Me.trgTransferencia.Location = New System.Drawing.Point(4, 4)
        Me.trgTransferencia.Name = "trgTransferencia"
        Me.trgTransferencia.RemoveEmptyRowOnExit = True
        Me.trgTransferencia.Size = New System.Drawing.Size(579, 196)
        Me.trgTransferencia.TabIndex = 14
        '
        'picConsulta_TabPage1
        '
        Me.picConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage1.Controls.Add(Me.picItemTransferencia)
        Me.picConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage1.Name = "picConsulta_TabPage1"
        Me.picConsulta_TabPage1.Size = New System.Drawing.Size(593, 217)
        Me.picConsulta_TabPage1.TabIndex = 1
        Me.picConsulta_TabPage1.Text = "Itens da transferência"
        '
        'picItemTransferencia
        '
        Me.picItemTransferencia.AutoRedraw = True
        Me.picItemTransferencia.BackColor = System.Drawing.SystemColors.Control
        Me.picItemTransferencia.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picItemTransferencia.Controls.Add(Me.Frame3D2)
        Me.picItemTransferencia.Controls.Add(Me.trgItemTransferencia)
        Me.picItemTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picItemTransferencia.ForeColor = System.Drawing.SystemColors.Control
        Me.picItemTransferencia.Location = New System.Drawing.Point(4, 8)
        Me.picItemTransferencia.Name = "picItemTransferencia"
        Me.picItemTransferencia.Size = New System.Drawing.Size(591, 209)
        Me.picItemTransferencia.TabIndex = 15
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.lblTransferencia)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, -3)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(581, 29)
        Me.Frame3D2.TabIndex = 16
        Me.Frame3D2.TabStop = False
        '
        'lblTransferencia
        '
        Me.lblTransferencia.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTransferencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTransferencia.Location = New System.Drawing.Point(18, 10)
        Me.lblTransferencia.Name = "lblTransferencia"
        Me.lblTransferencia.Size = New System.Drawing.Size(545, 13)
        Me.lblTransferencia.TabIndex = 17
        '
        'trgItemTransferencia
        '
        Me.trgItemTransferencia.AutoRedraw = True
        Me.trgItemTransferencia.DataMode = SUControls.SUGridDataMode.Read
        Me.trgItemTransferencia.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgItemTransferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItemTransferencia.KeyPreview = True
        SUGridColumn7.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn7.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn7.Field = "cdMaterial"
        SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn7.Length = 0
        SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn7.Visible = False
        SUGridColumn7.VListStyle = CType(0, Short)
        SUGridColumn7.Width = 0
        SUGridColumn7.ZeroIsValid = False
        SUGridColumn8.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn8.FetchAttributes = True
        SUGridColumn8.Header = "Material"
        SUGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn8.Length = 0
        SUGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn8.VListStyle = CType(0, Short)
        SUGridColumn8.Width = 39
        SUGridColumn8.ZeroIsValid = False
        SUGridColumn9.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn9.FetchAttributes = True
        SUGridColumn9.Header = "Unid."
        SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn9.Length = 0
        SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn9.VListStyle = CType(0, Short)
        SUGridColumn9.Width = 5
        SUGridColumn9.ZeroIsValid = False
        SUGridColumn10.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn10.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn10.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn10.Field = "qtdeTransferida"
        SUGridColumn10.Header = "Quantidade"
        SUGridColumn10.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn10.Length = 0
        SUGridColumn10.Mask = "#,##0.00"
        SUGridColumn10.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem1.Data = "N 9,2"
        SUGridVListItem1.Text = "N 5,2"
        SUGridColumn10.VList.Add(SUGridVListItem1)
        SUGridColumn10.VListDefault = 1
        SUGridColumn10.VListStyle = CType(0, Short)
        SUGridColumn10.ZeroIsValid = False
        SUGridColumn11.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn11.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn11.FetchAttributes = True
        SUGridColumn11.Header = "Valor"
        SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn11.Length = 0
        SUGridColumn11.Mask = "#,##0.00"
        SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn11.VListStyle = CType(0, Short)
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn12.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn12.Field = "vlCustoMedio"
        SUGridColumn12.Header = "Custo Médio"
        SUGridColumn12.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn12.Length = 0
        SUGridColumn12.Mask = "#,##0.0000"
        SUGridColumn12.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem2.Data = "N 5,4"
        SUGridVListItem2.Text = "N 5,4"
        SUGridColumn12.VList.Add(SUGridVListItem2)
        SUGridColumn12.VListDefault = 1
        SUGridColumn12.VListStyle = CType(0, Short)
        SUGridColumn12.ZeroIsValid = False
        SUGridLayout2.Columns.Add(SUGridColumn7)
        SUGridLayout2.Columns.Add(SUGridColumn8)
        SUGridLayout2.Columns.Add(SUGridColumn9)
        SUGridLayout2.Columns.Add(SUGridColumn10)
        SUGridLayout2.Columns.Add(SUGridColumn11)
        SUGridLayout2.Columns.Add(SUGridColumn12)
        Me.trgItemTransferencia.Layouts.Add(SUGridLayout2)
        Me.trgItemTransferencia.LineInsertType = SUControls.SUGridLineInsertType.Pre
        Me.trgItemTransferencia.Location = New System.Drawing.Point(4, 28)
        Me.trgItemTransferencia.Name = "trgItemTransferencia"
        Me.trgItemTransferencia.RemoveEmptyRowOnExit = True
        Me.trgItemTransferencia.Size = New System.Drawing.Size(581, 178)
        Me.trgItemTransferencia.TabIndex = 18
        '
        'picConsulta_TabPage2
        '
        Me.picConsulta_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage2.Controls.Add(Me.picVencimento)
        Me.picConsulta_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage2.Name = "picConsulta_TabPage2"
        Me.picConsulta_TabPage2.Size = New System.Drawing.Size(593, 217)
        Me.picConsulta_TabPage2.TabIndex = 2
        Me.picConsulta_TabPage2.Text = "Detalhes do material"
        '
        'picVencimento
        '
        Me.picVencimento.AutoRedraw = True
        Me.picVencimento.BackColor = System.Drawing.SystemColors.Control
        Me.picVencimento.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picVencimento.Controls.Add(Me.Frame3D5)
        Me.picVencimento.Controls.Add(Me.trgDetalhesMaterial)
        Me.picVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picVencimento.ForeColor = System.Drawing.SystemColors.Control
        Me.picVencimento.Location = New System.Drawing.Point(4, 8)
        Me.picVencimento.Name = "picVencimento"
        Me.picVencimento.Size = New System.Drawing.Size(589, 209)
        Me.picVencimento.TabIndex = 19
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.lbldsMaterial)
        Me.Frame3D5.Controls.Add(Me.Label5)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, -3)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(581, 29)
        Me.Frame3D5.TabIndex = 20
        Me.Frame3D5.TabStop = False
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(60, 10)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(512, 13)
        Me.lbldsMaterial.TabIndex = 22
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(0, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 17)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "Material:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgDetalhesMaterial
        '
        Me.trgDetalhesMaterial.AutoRedraw = True
        Me.trgDetalhesMaterial.DataMode = SUControls.SUGridDataMode.Read
        Me.trgDetalhesMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDetalhesMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDetalhesMaterial.KeyPreview = True
        SUGridColumn13.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn13.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn13.Field = "nrLote"
        SUGridColumn13.Header = "Lote"
        SUGridColumn13.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn13.Length = 0
        SUGridColumn13.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn13.VListStyle = CType(0, Short)
        SUGridColumn13.Width = 25
        SUGridColumn13.ZeroIsValid = False
        SUGridColumn14.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn14.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn14.Field = "dtValidade"
        SUGridColumn14.Header = "Validade"
        SUGridColumn14.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn14.Length = 0
        SUGridColumn14.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn14.VListStyle = CType(0, Short)
        SUGridColumn14.Width = 29
        SUGridColumn14.ZeroIsValid = False
        SUGridColumn15.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn15.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn15.Field = "DATA_FABRICACAO"
        SUGridColumn15.Header = "Data de Fabricação"
        SUGridColumn15.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn15.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn15.VListStyle = CType(0, Short)
        SUGridColumn15.Width = 16
        SUGridColumn15.ZeroIsValid = False
        SUGridColumn16.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn16.ColumnType = SUControls.SUGridColumnType.Output
        SUGridColumn16.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn16.Field = "sldQuantidade"
        SUGridColumn16.Header = "Quantidade"
        SUGridColumn16.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn16.Length = 0
        SUGridColumn16.Mask = "#,##0.00"
        SUGridColumn16.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem3.Data = "N 9,2"
        SUGridVListItem3.Text = "N 9,2"
        SUGridColumn16.VList.Add(SUGridVListItem3)
        SUGridColumn16.VListDefault = 1
        SUGridColumn16.VListStyle = CType(0, Short)
        SUGridColumn16.Width = 16
        SUGridColumn16.ZeroIsValid = False
        SUGridLayout3.Columns.Add(SUGridColumn13)
        SUGridLayout3.Columns.Add(SUGridColumn14)
        SUGridLayout3.Columns.Add(SUGridColumn15)
        SUGridLayout3.Columns.Add(SUGridColumn16)
        Me.trgDetalhesMaterial.Layouts.Add(SUGridLayout3)
        Me.trgDetalhesMaterial.LineInsertType = SUControls.SUGridLineInsertType.Pre
        Me.trgDetalhesMaterial.Location = New System.Drawing.Point(4, 28)
        Me.trgDetalhesMaterial.Name = "trgDetalhesMaterial"
        Me.trgDetalhesMaterial.RemoveEmptyRowOnExit = True
        Me.trgDetalhesMaterial.Size = New System.Drawing.Size(581, 178)
        Me.trgDetalhesMaterial.TabIndex = 23
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskcdAlmoxarifadoDestino)
        Me.Frame3D1.Controls.Add(Me.mskcdAlmoxarifadoOrigem)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(4, 63)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(449, 69)
        Me.Frame3D1.TabIndex = 7
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Almoxarifados"
        '
        'mskcdAlmoxarifadoDestino
        '
        Me.mskcdAlmoxarifadoDestino.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifadoDestino.Caption = "Destino:"
        Me.mskcdAlmoxarifadoDestino.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifadoDestino.DataType = SUControls.SUMaskDataType.[Integer]
        Me.mskcdAlmoxarifadoDestino.DescriptionLength = 28
        Me.mskcdAlmoxarifadoDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifadoDestino.HelpButton = True
        Me.mskcdAlmoxarifadoDestino.KeyPreview = True
        Me.mskcdAlmoxarifadoDestino.Location = New System.Drawing.Point(12, 44)
        Me.mskcdAlmoxarifadoDestino.Mask = "####"
        Me.mskcdAlmoxarifadoDestino.Name = "mskcdAlmoxarifadoDestino"
        Me.mskcdAlmoxarifadoDestino.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifadoDestino.Size = New System.Drawing.Size(420, 20)
        Me.mskcdAlmoxarifadoDestino.TabIndex = 3
        '
        'mskcdAlmoxarifadoOrigem
        '
        Me.mskcdAlmoxarifadoOrigem.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifadoOrigem.Caption = "Origem:"
        Me.mskcdAlmoxarifadoOrigem.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifadoOrigem.DataType = SUControls.SUMaskDataType.[Integer]
        Me.mskcdAlmoxarifadoOrigem.DescriptionLength = 28
        Me.mskcdAlmoxarifadoOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifadoOrigem.HelpButton = True
        Me.mskcdAlmoxarifadoOrigem.KeyPreview = True
        Me.mskcdAlmoxarifadoOrigem.Location = New System.Drawing.Point(16, 20)
        Me.mskcdAlmoxarifadoOrigem.Mask = "####"
        Me.mskcdAlmoxarifadoOrigem.Name = "mskcdAlmoxarifadoOrigem"
        Me.mskcdAlmoxarifadoOrigem.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifadoOrigem.Size = New System.Drawing.Size(417, 20)
        Me.mskcdAlmoxarifadoOrigem.TabIndex = 1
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(607, 39)
        Me.sbbButtonBar.TabIndex = 9
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.[Integer]
        Me.mskUnidadeGestora.DescriptionLength = 40
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(4, 40)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(595, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'frmConsultaTransferencia
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(607, 386)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.picConsulta)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.HelpContextID = 304060000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(165, 121)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaTransferencia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Transferências de Almoxarifado"
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta.ResumeLayout(False)
        Me.picConsulta_TabPage0.ResumeLayout(False)
        CType(Me.picTransferencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picTransferencia.ResumeLayout(False)
        CType(Me.trgTransferencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage1.ResumeLayout(False)
        CType(Me.picItemTransferencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picItemTransferencia.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.trgItemTransferencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage2.ResumeLayout(False)
        CType(Me.picVencimento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picVencimento.ResumeLayout(False)
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifadoDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifadoOrigem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents picConsulta As SUControls.SUTab
    Public WithEvents picConsulta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picTransferencia As SUControls.SUPictureBox
    Public WithEvents trgTransferencia As SUControls.SUGrid
    Public trgTransferencia_L01 As SUControls.SUGridLayout
    Public trgTransferencia_L01C01 As SUControls.SUGridColumn
    Public trgTransferencia_L01C02 As SUControls.SUGridColumn
    Public trgTransferencia_L01C03 As SUControls.SUGridColumn
    Public trgTransferencia_L01C04 As SUControls.SUGridColumn
    Public trgTransferencia_L01C05 As SUControls.SUGridColumn
    Public trgTransferencia_L01C06 As SUControls.SUGridColumn
    Public WithEvents picConsulta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picItemTransferencia As SUControls.SUPictureBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents lblTransferencia As SUControls.SULabel
    Public WithEvents trgItemTransferencia As SUControls.SUGrid
    Public trgItemTransferencia_L01 As SUControls.SUGridLayout
    Public trgItemTransferencia_L01C01 As SUControls.SUGridColumn
    Public trgItemTransferencia_L01C02 As SUControls.SUGridColumn
    Public trgItemTransferencia_L01C03 As SUControls.SUGridColumn
    Public trgItemTransferencia_L01C04 As SUControls.SUGridColumn
    Public trgItemTransferencia_L01C04V01 As SUControls.SUGridVListItem
    Public trgItemTransferencia_L01C05 As SUControls.SUGridColumn
    Public trgItemTransferencia_L01C06 As SUControls.SUGridColumn
    Public trgItemTransferencia_L01C06V01 As SUControls.SUGridVListItem
    Public WithEvents picConsulta_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents picVencimento As SUControls.SUPictureBox
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents lbldsMaterial As SUControls.SULabel
    Public WithEvents Label5 As SUControls.SULabel
    Public WithEvents trgDetalhesMaterial As SUControls.SUGrid
    Public trgDetalhesMaterial_L01 As SUControls.SUGridLayout
    Public trgDetalhesMaterial_L01C01 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C02 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C03 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C03V01 As SUControls.SUGridVListItem
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskcdAlmoxarifadoDestino As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifadoOrigem As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
End Class
