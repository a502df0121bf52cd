<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaRequisicao
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' It is critical to always call the base type
            MyBase.Dispose(disposing)
        End Try
    End Sub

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
        Dim SuGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn15 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn16 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn17 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn18 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn19 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn20 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridVListItem3 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridColumn21 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridVListItem4 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridColumn22 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn23 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn24 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn25 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn26 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn27 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridLayout3 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn28 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn29 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn30 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn31 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn32 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridVListItem5 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaRequisicao))
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.picConsulta = New SUControls.SUTab()
        Me.picConsulta_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picRequisicao = New SUControls.SUPictureBox()
        Me.trgRequisicao = New SUControls.SUGrid()
        Me.picConsulta_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picItemRequisicao = New SUControls.SUPictureBox()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.lblnrRequisicao = New SUControls.SULabel()
        Me.Label4 = New SUControls.SULabel()
        Me.trgItemRequisicao = New SUControls.SUGrid()
        Me.picConsulta_TabPage2 = New System.Windows.Forms.TabPage()
        Me.picVencimento = New SUControls.SUPictureBox()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.lbldsMaterial = New SUControls.SULabel()
        Me.Label5 = New SUControls.SULabel()
        Me.trgDetalhesMaterial = New SUControls.SUGrid()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.mskdtFim = New SUControls.SUMask()
        Me.txtnrRequisicao = New SUControls.SUMask()
        Me.txtLote = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskcdOrgao = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.lbldsMaterial2 = New SUControls.SULabel()
        Me.lbldsOrgao = New SUControls.SULabel()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        Me.fraSituacao = New SUControls.SUFrame()
        Me.chkTipoRequisicao1 = New SUControls.SUCheckBox()
        Me.chkTipoRequisicao0 = New SUControls.SUCheckBox()
        Me.datItemRequisicao = New SUControls.SUData()
        Me.datRequisicao = New SUControls.SUData()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Frame3D6.SuspendLayout()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta.SuspendLayout()
        Me.picConsulta_TabPage0.SuspendLayout()
        CType(Me.picRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picRequisicao.SuspendLayout()
        CType(Me.trgRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage1.SuspendLayout()
        CType(Me.picItemRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picItemRequisicao.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        CType(Me.trgItemRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage2.SuspendLayout()
        CType(Me.picVencimento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picVencimento.SuspendLayout()
        Me.Frame3D5.SuspendLayout()
        CType(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSituacao.SuspendLayout()
        CType(Me.datItemRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.datRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(873, 39)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(154, 79)
        Me.Frame3D6.TabIndex = 2
        Me.Frame3D6.TabStop = False
        Me.Frame3D6.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.Location = New System.Drawing.Point(8, 36)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(142, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.Location = New System.Drawing.Point(7, 18)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(153, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.Location = New System.Drawing.Point(8, 52)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(135, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'picConsulta
        '
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage0)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage1)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage2)
        Me.picConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta.ItemSize = New System.Drawing.Size(62, 20)
        Me.picConsulta.Location = New System.Drawing.Point(4, 229)
        Me.picConsulta.Multiline = True
        Me.picConsulta.Name = "picConsulta"
        Me.picConsulta.SelectedIndex = 0
        Me.picConsulta.ShowToolTips = True
        Me.picConsulta.Size = New System.Drawing.Size(1025, 205)
        Me.picConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picConsulta.Tab = CType(0, Short)
        Me.picConsulta.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picConsulta.TabIndex = 4
        Me.picConsulta.TabMaxWidth = 0.0!
        '
        'picConsulta_TabPage0
        '
        Me.picConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage0.Controls.Add(Me.picRequisicao)
        Me.picConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage0.Name = "picConsulta_TabPage0"
        Me.picConsulta_TabPage0.Size = New System.Drawing.Size(1017, 177)
        Me.picConsulta_TabPage0.TabIndex = 0
        Me.picConsulta_TabPage0.Text = "Requisições"
        '
        'picRequisicao
        '
        Me.picRequisicao.AutoRedraw = True
        Me.picRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.picRequisicao.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picRequisicao.Controls.Add(Me.trgRequisicao)
        Me.picRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picRequisicao.ForeColor = System.Drawing.SystemColors.Control
        Me.picRequisicao.Location = New System.Drawing.Point(4, 4)
        Me.picRequisicao.Name = "picRequisicao"
        Me.picRequisicao.Size = New System.Drawing.Size(1017, 170)
        Me.picRequisicao.TabIndex = 26
        '
        'trgRequisicao
        '
        Me.trgRequisicao.AutoRedraw = True
        Me.trgRequisicao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgRequisicao.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn1.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "UG"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn1.Length = 0
        SuGridColumn1.Mask = "0000"
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn1.ToolTipType = SUControls.SUGridToolTipType.Description
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 6
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn2.Field = "cdOperacao"
        SuGridColumn2.Header = "Operacao"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Length = 0
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn2.Visible = False
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 0
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn3.Field = "cdAlmoxarifado"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn3.Visible = False
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 0
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn4.FetchAttributes = True
        SuGridColumn4.Header = "Almoxarifado"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 20
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn5.Field = "nrDocumento"
        SuGridColumn5.Header = "Requisição"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn5.Length = 0
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn6.Field = "cdOrgaoReduzido"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn6.Length = 0
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn6.Visible = False
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 0
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn7.Header = "Requisitante"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn7.Length = 0
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 40
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn8.Field = "cdProjeto"
        SuGridColumn8.Header = "cdProjeto"
        SuGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn8.Length = 0
        SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn8.Visible = False
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 0
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn9.Header = "Projeto"
        SuGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn9.Length = 0
        SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 30
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn10.Field = "dtMovimento"
        SuGridColumn10.Header = "Data Movimento"
        SuGridColumn10.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn10.Length = 0
        SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 16
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn11.Editable = True
        SuGridColumn11.Header = "Data da Emissão"
        SuGridColumn11.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn11.Length = 0
        SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.Width = 16
        SuGridColumn11.ZeroIsValid = False
        SuGridColumn12.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn12.Header = "Aplicação"
        SuGridColumn12.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn12.Length = 0
        SuGridColumn12.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridVListItem1.Data = "I"
        SuGridVListItem1.Text = "Imediata"
        SuGridVListItem2.Data = "E"
        SuGridVListItem2.Text = "Estoque"
        SuGridColumn12.VList.Add(SuGridVListItem1)
        SuGridColumn12.VList.Add(SuGridVListItem2)
        SuGridColumn12.VListDefault = 1
        SuGridColumn12.VListStyle = 16
        SuGridColumn12.VListTranslate = True
        SuGridColumn12.Width = 10
        SuGridColumn12.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        SuGridLayout1.Columns.Add(SuGridColumn8)
        SuGridLayout1.Columns.Add(SuGridColumn9)
        SuGridLayout1.Columns.Add(SuGridColumn10)
        SuGridLayout1.Columns.Add(SuGridColumn11)
        SuGridLayout1.Columns.Add(SuGridColumn12)
        Me.trgRequisicao.Layouts.Add(SuGridLayout1)
        Me.trgRequisicao.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgRequisicao.Location = New System.Drawing.Point(4, 4)
        Me.trgRequisicao.Name = "trgRequisicao"
        Me.trgRequisicao.RemoveEmptyRowOnExit = True
        Me.trgRequisicao.Size = New System.Drawing.Size(1005, 160)
        Me.trgRequisicao.TabIndex = 27
        '
        'picConsulta_TabPage1
        '
        Me.picConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage1.Controls.Add(Me.picItemRequisicao)
        Me.picConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage1.Name = "picConsulta_TabPage1"
        Me.picConsulta_TabPage1.Size = New System.Drawing.Size(1017, 177)
        Me.picConsulta_TabPage1.TabIndex = 1
        Me.picConsulta_TabPage1.Text = "Itens da requisição"
        '
        'picItemRequisicao
        '
        Me.picItemRequisicao.AutoRedraw = True
        Me.picItemRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.picItemRequisicao.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picItemRequisicao.Controls.Add(Me.Frame3D2)
        Me.picItemRequisicao.Controls.Add(Me.trgItemRequisicao)
        Me.picItemRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picItemRequisicao.ForeColor = System.Drawing.SystemColors.Control
        Me.picItemRequisicao.Location = New System.Drawing.Point(4, 4)
        Me.picItemRequisicao.Name = "picItemRequisicao"
        Me.picItemRequisicao.Size = New System.Drawing.Size(1017, 170)
        Me.picItemRequisicao.TabIndex = 21
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.lblnrRequisicao)
        Me.Frame3D2.Controls.Add(Me.Label4)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, -3)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(1005, 29)
        Me.Frame3D2.TabIndex = 22
        Me.Frame3D2.TabStop = False
        '
        'lblnrRequisicao
        '
        Me.lblnrRequisicao.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lblnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrRequisicao.Location = New System.Drawing.Point(84, 9)
        Me.lblnrRequisicao.Name = "lblnrRequisicao"
        Me.lblnrRequisicao.Size = New System.Drawing.Size(913, 13)
        Me.lblnrRequisicao.TabIndex = 24
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(0, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 17)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Requisição:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgItemRequisicao
        '
        Me.trgItemRequisicao.AutoRedraw = True
        Me.trgItemRequisicao.DataMode = SUControls.SUGridDataMode.Bound
        Me.trgItemRequisicao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgItemRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItemRequisicao.KeyPreview = True
        SuGridColumn13.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn13.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn13.Field = "dtMovimento"
        SuGridColumn13.Header = "Data Movto."
        SuGridColumn13.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn13.Length = 0
        SuGridColumn13.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn13.Visible = False
        SuGridColumn13.VListStyle = 0
        SuGridColumn13.Width = 11
        SuGridColumn13.ZeroIsValid = False
        SuGridColumn14.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn14.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn14.Field = "cdOperacao"
        SuGridColumn14.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn14.Length = 0
        SuGridColumn14.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn14.Visible = False
        SuGridColumn14.VListStyle = 0
        SuGridColumn14.Width = 0
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn15.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn15.FetchAttributes = True
        SuGridColumn15.Header = "Operação"
        SuGridColumn15.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn15.Length = 0
        SuGridColumn15.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn15.VListStyle = 0
        SuGridColumn15.Width = 12
        SuGridColumn15.ZeroIsValid = False
        SuGridColumn16.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn16.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn16.Field = "cdMaterial"
        SuGridColumn16.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn16.Length = 0
        SuGridColumn16.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn16.Visible = False
        SuGridColumn16.VListStyle = 0
        SuGridColumn16.Width = 10
        SuGridColumn16.ZeroIsValid = False
        SuGridColumn17.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn17.FetchAttributes = True
        SuGridColumn17.Header = "Produto"
        SuGridColumn17.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn17.Length = 0
        SuGridColumn17.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn17.VListStyle = 0
        SuGridColumn17.Width = 59
        SuGridColumn17.ZeroIsValid = False
        SuGridColumn18.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn18.FetchAttributes = True
        SuGridColumn18.Header = "Unid."
        SuGridColumn18.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn18.Length = 0
        SuGridColumn18.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn18.VListStyle = 0
        SuGridColumn18.Width = 5
        SuGridColumn18.ZeroIsValid = False
        SuGridColumn19.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn19.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn19.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn19.Field = "qtdeRequisitada"
        SuGridColumn19.Header = "Requisitado"
        SuGridColumn19.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn19.Length = 0
        SuGridColumn19.Mask = "#,##0.00"
        SuGridColumn19.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn19.VListStyle = 0
        SuGridColumn19.Width = 14
        SuGridColumn19.ZeroIsValid = False
        SuGridColumn20.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn20.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn20.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn20.Field = "qtdeFornecida"
        SuGridColumn20.Header = "Fornecido"
        SuGridColumn20.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn20.Length = 0
        SuGridColumn20.Mask = "#,##0.00"
        SuGridColumn20.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn20.Visible = False
        SuGridVListItem3.Data = "N 9,2"
        SuGridVListItem3.Text = "N 9,2"
        SuGridColumn20.VList.Add(SuGridVListItem3)
        SuGridColumn20.VListDefault = 1
        SuGridColumn20.VListStyle = 0
        SuGridColumn20.Width = 14
        SuGridColumn20.ZeroIsValid = False
        SuGridColumn21.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn21.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn21.FetchAttributes = True
        SuGridColumn21.Header = "Quantidade Fornecida"
        SuGridColumn21.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn21.Length = 0
        SuGridColumn21.Mask = "#########.00"
        SuGridColumn21.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridVListItem4.Data = "N 9,2"
        SuGridVListItem4.Text = "N 5,2"
        SuGridColumn21.VList.Add(SuGridVListItem4)
        SuGridColumn21.VListDefault = 1
        SuGridColumn21.VListStyle = 0
        SuGridColumn21.Width = 18
        SuGridColumn21.ZeroIsValid = False
        SuGridColumn22.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn22.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn22.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn22.Field = "qtdeDevolvida"
        SuGridColumn22.Header = "Devolvido"
        SuGridColumn22.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn22.Length = 0
        SuGridColumn22.Mask = "#,##0.00"
        SuGridColumn22.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn22.VListStyle = 0
        SuGridColumn22.Width = 14
        SuGridColumn22.ZeroIsValid = False
        SuGridColumn23.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn23.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn23.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn23.Field = "SALDO"
        SuGridColumn23.Header = "Saldo"
        SuGridColumn23.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn23.Length = 0
        SuGridColumn23.Mask = "#,##0.00"
        SuGridColumn23.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn23.VListStyle = 0
        SuGridColumn23.Width = 14
        SuGridColumn23.ZeroIsValid = False
        SuGridColumn24.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn24.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn24.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn24.Field = "vlFornecido"
        SuGridColumn24.Header = "Valor Fornecido"
        SuGridColumn24.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn24.Length = 0
        SuGridColumn24.Mask = "#,##0.00"
        SuGridColumn24.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn24.Visible = False
        SuGridColumn24.VListStyle = 0
        SuGridColumn24.Width = 16
        SuGridColumn24.ZeroIsValid = False
        SuGridColumn25.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn25.FetchAttributes = True
        SuGridColumn25.Header = "Valor"
        SuGridColumn25.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn25.Length = 0
        SuGridColumn25.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn25.VListStyle = 0
        SuGridColumn25.Width = 16
        SuGridColumn25.ZeroIsValid = False
        SuGridColumn26.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn26.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn26.Field = "vlCustoMedio"
        SuGridColumn26.Header = "Custo Médio"
        SuGridColumn26.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn26.Length = 0
        SuGridColumn26.Mask = "#,##0.0000"
        SuGridColumn26.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn26.Visible = False
        SuGridColumn26.VListStyle = 0
        SuGridColumn26.Width = 12
        SuGridColumn26.ZeroIsValid = False
        SuGridColumn27.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn27.FetchAttributes = True
        SuGridColumn27.Header = "Custo Médio"
        SuGridColumn27.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn27.Length = 0
        SuGridColumn27.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn27.VListStyle = 0
        SuGridColumn27.Width = 12
        SuGridColumn27.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn13)
        SuGridLayout2.Columns.Add(SuGridColumn14)
        SuGridLayout2.Columns.Add(SuGridColumn15)
        SuGridLayout2.Columns.Add(SuGridColumn16)
        SuGridLayout2.Columns.Add(SuGridColumn17)
        SuGridLayout2.Columns.Add(SuGridColumn18)
        SuGridLayout2.Columns.Add(SuGridColumn19)
        SuGridLayout2.Columns.Add(SuGridColumn20)
        SuGridLayout2.Columns.Add(SuGridColumn21)
        SuGridLayout2.Columns.Add(SuGridColumn22)
        SuGridLayout2.Columns.Add(SuGridColumn23)
        SuGridLayout2.Columns.Add(SuGridColumn24)
        SuGridLayout2.Columns.Add(SuGridColumn25)
        SuGridLayout2.Columns.Add(SuGridColumn26)
        SuGridLayout2.Columns.Add(SuGridColumn27)
        Me.trgItemRequisicao.Layouts.Add(SuGridLayout2)
        Me.trgItemRequisicao.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgItemRequisicao.Location = New System.Drawing.Point(4, 28)
        Me.trgItemRequisicao.Name = "trgItemRequisicao"
        Me.trgItemRequisicao.RemoveEmptyRowOnExit = True
        Me.trgItemRequisicao.Size = New System.Drawing.Size(1005, 124)
        Me.trgItemRequisicao.TabIndex = 25
        '
        'picConsulta_TabPage2
        '
        Me.picConsulta_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage2.Controls.Add(Me.picVencimento)
        Me.picConsulta_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage2.Name = "picConsulta_TabPage2"
        Me.picConsulta_TabPage2.Size = New System.Drawing.Size(1017, 177)
        Me.picConsulta_TabPage2.TabIndex = 2
        Me.picConsulta_TabPage2.Text = "Detalhes do material"
        '
        'picVencimento
        '
        Me.picVencimento.AutoRedraw = True
        Me.picVencimento.BackColor = System.Drawing.SystemColors.Control
        Me.picVencimento.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picVencimento.Controls.Add(Me.Frame3D5)
        Me.picVencimento.Controls.Add(Me.trgDetalhesMaterial)
        Me.picVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picVencimento.ForeColor = System.Drawing.SystemColors.Control
        Me.picVencimento.Location = New System.Drawing.Point(4, 4)
        Me.picVencimento.Name = "picVencimento"
        Me.picVencimento.Size = New System.Drawing.Size(1017, 170)
        Me.picVencimento.TabIndex = 28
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
        Me.Frame3D5.Size = New System.Drawing.Size(621, 29)
        Me.Frame3D5.TabIndex = 29
        Me.Frame3D5.TabStop = False
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(60, 9)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(553, 13)
        Me.lbldsMaterial.TabIndex = 31
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(0, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 17)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "Material:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgDetalhesMaterial
        '
        Me.trgDetalhesMaterial.AutoRedraw = True
        Me.trgDetalhesMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDetalhesMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDetalhesMaterial.KeyPreview = True
        SuGridColumn28.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn28.FetchAttributes = True
        SuGridColumn28.Header = "Lote"
        SuGridColumn28.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn28.Length = 0
        SuGridColumn28.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn28.VListStyle = 0
        SuGridColumn28.Width = 40
        SuGridColumn28.ZeroIsValid = False
        SuGridColumn29.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn29.FetchAttributes = True
        SuGridColumn29.Header = "Validade"
        SuGridColumn29.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn29.Length = 0
        SuGridColumn29.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn29.VListStyle = 0
        SuGridColumn29.Width = 12
        SuGridColumn29.ZeroIsValid = False
        SuGridColumn30.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn30.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn30.FetchAttributes = True
        SuGridColumn30.Header = "Quantidade"
        SuGridColumn30.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn30.Length = 0
        SuGridColumn30.Mask = "#,##0.00"
        SuGridColumn30.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn30.VListStyle = 0
        SuGridColumn30.Width = 16
        SuGridColumn30.ZeroIsValid = False
        SuGridColumn31.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn31.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn31.FetchAttributes = True
        SuGridColumn31.Header = "Devolvido"
        SuGridColumn31.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn31.Length = 0
        SuGridColumn31.Mask = "#,##0.00"
        SuGridColumn31.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn31.VListStyle = 0
        SuGridColumn31.Width = 16
        SuGridColumn31.ZeroIsValid = False
        SuGridColumn32.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn32.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn32.FetchAttributes = True
        SuGridColumn32.Header = "Saldo a devolver"
        SuGridColumn32.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn32.Length = 0
        SuGridColumn32.Mask = "#,##0.00"
        SuGridColumn32.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridVListItem5.Data = "N 9,2"
        SuGridVListItem5.Text = "N 9,2"
        SuGridColumn32.VList.Add(SuGridVListItem5)
        SuGridColumn32.VListDefault = 1
        SuGridColumn32.VListStyle = 0
        SuGridColumn32.Width = 16
        SuGridColumn32.ZeroIsValid = False
        SuGridLayout3.Columns.Add(SuGridColumn28)
        SuGridLayout3.Columns.Add(SuGridColumn29)
        SuGridLayout3.Columns.Add(SuGridColumn30)
        SuGridLayout3.Columns.Add(SuGridColumn31)
        SuGridLayout3.Columns.Add(SuGridColumn32)
        Me.trgDetalhesMaterial.Layouts.Add(SuGridLayout3)
        Me.trgDetalhesMaterial.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgDetalhesMaterial.Location = New System.Drawing.Point(4, 28)
        Me.trgDetalhesMaterial.Name = "trgDetalhesMaterial"
        Me.trgDetalhesMaterial.RemoveEmptyRowOnExit = True
        Me.trgDetalhesMaterial.Size = New System.Drawing.Size(621, 124)
        Me.trgDetalhesMaterial.TabIndex = 32
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D1.Controls.Add(Me.mskdtInicio)
        Me.Frame3D1.Controls.Add(Me.mskdtFim)
        Me.Frame3D1.Controls.Add(Me.txtnrRequisicao)
        Me.Frame3D1.Controls.Add(Me.txtLote)
        Me.Frame3D1.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D1.Controls.Add(Me.mskcdOrgao)
        Me.Frame3D1.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D1.Controls.Add(Me.lbldsMaterial2)
        Me.Frame3D1.Controls.Add(Me.lbldsOrgao)
        Me.Frame3D1.Controls.Add(Me.lbldsAlmoxarifado)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(4, 39)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(861, 188)
        Me.Frame3D1.TabIndex = 1
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Material de Consumo"
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(6, 20)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "Período de:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(34, 68)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.Spin
        Me.mskdtInicio.Size = New System.Drawing.Size(141, 20)
        Me.mskdtInicio.TabIndex = 3
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(180, 68)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.Spin
        Me.mskdtFim.Size = New System.Drawing.Size(105, 20)
        Me.mskdtFim.TabIndex = 4
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(35, 92)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(187, 20)
        Me.txtnrRequisicao.TabIndex = 5
        '
        'txtLote
        '
        Me.txtLote.Caption = "Lote:"
        Me.txtLote.ConsiderNullAsZero = False
        Me.txtLote.Enabled = False
        Me.txtLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLote.HelpButton = True
        Me.txtLote.KeyPreview = True
        Me.txtLote.Location = New System.Drawing.Point(69, 164)
        Me.txtLote.MaxLength = 20
        Me.txtLote.Name = "txtLote"
        Me.txtLote.Size = New System.Drawing.Size(279, 20)
        Me.txtLote.TabIndex = 10
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(52, 140)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Spin
        Me.mskcdMaterial.Size = New System.Drawing.Size(124, 20)
        Me.mskcdMaterial.TabIndex = 8
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdOrgao.Caption = "Requisitante:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(28, 116)
        Me.mskcdOrgao.Mask = "####"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = SUControls.SUMaskScrollbars.Spin
        Me.mskcdOrgao.Size = New System.Drawing.Size(140, 20)
        Me.mskcdOrgao.TabIndex = 6
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(27, 44)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Spin
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(140, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'lbldsMaterial2
        '
        Me.lbldsMaterial2.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lbldsMaterial2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial2.Location = New System.Drawing.Point(180, 144)
        Me.lbldsMaterial2.Name = "lbldsMaterial2"
        Me.lbldsMaterial2.Size = New System.Drawing.Size(669, 13)
        Me.lbldsMaterial2.TabIndex = 9
        '
        'lbldsOrgao
        '
        Me.lbldsOrgao.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lbldsOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsOrgao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsOrgao.Location = New System.Drawing.Point(171, 120)
        Me.lbldsOrgao.Name = "lbldsOrgao"
        Me.lbldsOrgao.Size = New System.Drawing.Size(678, 13)
        Me.lbldsOrgao.TabIndex = 7
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(255, 192, 128)
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(171, 48)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(678, 13)
        Me.lbldsAlmoxarifado.TabIndex = 2
        '
        'fraSituacao
        '
        Me.fraSituacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraSituacao.Controls.Add(Me.chkTipoRequisicao1)
        Me.fraSituacao.Controls.Add(Me.chkTipoRequisicao0)
        Me.fraSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSituacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSituacao.Location = New System.Drawing.Point(873, 123)
        Me.fraSituacao.Name = "fraSituacao"
        Me.fraSituacao.Size = New System.Drawing.Size(88, 50)
        Me.fraSituacao.TabIndex = 3
        Me.fraSituacao.TabStop = False
        Me.fraSituacao.Text = "Situação"
        '
        'chkTipoRequisicao1
        '
        Me.chkTipoRequisicao1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoRequisicao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoRequisicao1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoRequisicao1.Location = New System.Drawing.Point(4, 31)
        Me.chkTipoRequisicao1.Name = "chkTipoRequisicao1"
        Me.chkTipoRequisicao1.Size = New System.Drawing.Size(92, 18)
        Me.chkTipoRequisicao1.TabIndex = 1
        Me.chkTipoRequisicao1.Text = "&Pendentes"
        Me.chkTipoRequisicao1.UseVisualStyleBackColor = False
        '
        'chkTipoRequisicao0
        '
        Me.chkTipoRequisicao0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoRequisicao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoRequisicao0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoRequisicao0.Location = New System.Drawing.Point(4, 15)
        Me.chkTipoRequisicao0.Name = "chkTipoRequisicao0"
        Me.chkTipoRequisicao0.Size = New System.Drawing.Size(83, 18)
        Me.chkTipoRequisicao0.TabIndex = 0
        Me.chkTipoRequisicao0.Text = "A&tendidas"
        Me.chkTipoRequisicao0.UseVisualStyleBackColor = False
        '
        'datItemRequisicao
        '
        Me.datItemRequisicao.Align = VBLibrary.VBRUN.AlignConstants.vbAlignNone
        Me.datItemRequisicao.Caption = "Adodc"
        Me.datItemRequisicao.Connect = "Access 2000;"
        Me.datItemRequisicao.Location = New System.Drawing.Point(152, 475)
        Me.datItemRequisicao.MinimumSize = New System.Drawing.Size(100, 24)
        Me.datItemRequisicao.Name = "datItemRequisicao"
        Me.datItemRequisicao.ReadOnly = True
        Me.datItemRequisicao.RecordPointer = 0
        Me.datItemRequisicao.RefreshPending = True
        Me.datItemRequisicao.Size = New System.Drawing.Size(137, 24)
        Me.datItemRequisicao.TabIndex = 21
        Me.datItemRequisicao.ToolTipText = ""
        '
        'datRequisicao
        '
        Me.datRequisicao.Align = VBLibrary.VBRUN.AlignConstants.vbAlignNone
        Me.datRequisicao.Caption = "Adodc"
        Me.datRequisicao.Connect = "Access 2000;"
        Me.datRequisicao.Location = New System.Drawing.Point(8, 475)
        Me.datRequisicao.MinimumSize = New System.Drawing.Size(100, 24)
        Me.datRequisicao.Name = "datRequisicao"
        Me.datRequisicao.ReadOnly = True
        Me.datRequisicao.RecordPointer = 0
        Me.datRequisicao.RefreshPending = True
        Me.datRequisicao.Size = New System.Drawing.Size(137, 24)
        Me.datRequisicao.TabIndex = 22
        Me.datRequisicao.ToolTipText = ""
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "O"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Consulta"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(1034, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'frmConsultaRequisicao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(1034, 440)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.picConsulta)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.fraSituacao)
        Me.Controls.Add(Me.datItemRequisicao)
        Me.Controls.Add(Me.datRequisicao)
        Me.HelpContextID = 304030000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(272, 145)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaRequisicao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Requisição"
        Me.Frame3D6.ResumeLayout(False)
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta.ResumeLayout(False)
        Me.picConsulta_TabPage0.ResumeLayout(False)
        CType(Me.picRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picRequisicao.ResumeLayout(False)
        CType(Me.trgRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage1.ResumeLayout(False)
        CType(Me.picItemRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picItemRequisicao.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.trgItemRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage2.ResumeLayout(False)
        CType(Me.picVencimento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picVencimento.ResumeLayout(False)
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSituacao.ResumeLayout(False)
        CType(Me.datItemRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.datRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents picConsulta As SUControls.SUTab
    Public WithEvents picConsulta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picRequisicao As SUControls.SUPictureBox
    Public WithEvents trgRequisicao As SUControls.SUGrid
    Public WithEvents picConsulta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picItemRequisicao As SUControls.SUPictureBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents lblnrRequisicao As SUControls.SULabel
    Public WithEvents Label4 As SUControls.SULabel
    Public WithEvents trgItemRequisicao As SUControls.SUGrid
    Public WithEvents picConsulta_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents picVencimento As SUControls.SUPictureBox
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents lbldsMaterial As SUControls.SULabel
    Public WithEvents Label5 As SUControls.SULabel
    Public WithEvents trgDetalhesMaterial As SUControls.SUGrid
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents txtLote As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskcdOrgao As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents lbldsMaterial2 As SUControls.SULabel
    Public WithEvents lbldsOrgao As SUControls.SULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Public WithEvents fraSituacao As SUControls.SUFrame
    Public WithEvents chkTipoRequisicao1 As SUControls.SUCheckBox
    Public WithEvents chkTipoRequisicao0 As SUControls.SUCheckBox
    Public WithEvents datItemRequisicao As SUControls.SUData
    Public WithEvents datRequisicao As SUControls.SUData
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
End Class
