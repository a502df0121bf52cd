Imports System.ComponentModel
Imports System.Windows.Forms
Imports SULibrary
Imports SUControls
Imports VBLibrary.Events
Imports CM.Comum
Imports [AS].Comum

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmConsultaDevolucao
    Inherits SUControls.SUForm

#Region "Window Form Designer generated code - Form object : frmConsultaDevolucao"

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim trgDevolucao_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgDevolucao_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C08 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C09 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDevolucao_L01C12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemDevolucao_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgItemDevolucao_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemDevolucao_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemDevolucao_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemDevolucao_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemDevolucao_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemDevolucao_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemDevolucao_L01C06V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgItemDevolucao_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemDevolucao_L01C08 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgItemDevolucao_L01C08V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgDetalhesMaterial_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgDetalhesMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C04V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.optDevolucao1 = New SUControls.SUOptionButton()
        Me.optDevolucao0 = New SUControls.SUOptionButton()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.mskdtFim = New SUControls.SUMask()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.tabDevolucoes = New SUControls.SUTab()
        Me.tabDevolucoes_TabPage0 = New System.Windows.Forms.TabPage()
        Me.trgDevolucao = New SUControls.SUGrid()
        Me.tabDevolucoes_TabPage1 = New System.Windows.Forms.TabPage()
        Me.trgItemDevolucao = New SUControls.SUGrid()
        Me.Frame3D_001 = New SUControls.SUFrame()
        Me.lblDevolucao = New SUControls.SULabel()
        Me.tabDevolucoes_TabPage2 = New System.Windows.Forms.TabPage()
        Me.trgDetalhesMaterial = New SUControls.SUGrid()
        Me.Frame3D_000 = New SUControls.SUFrame()
        Me.lbldsMaterial = New SUControls.SULabel()
        Me.Label5 = New SUControls.SULabel()
        Me.Frame3D4.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D1.SuspendLayout()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabDevolucoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDevolucoes.SuspendLayout()
        Me.tabDevolucoes_TabPage0.SuspendLayout()
        CType(Me.trgDevolucao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDevolucoes_TabPage1.SuspendLayout()
        CType(Me.trgItemDevolucao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D_001.SuspendLayout()
        Me.tabDevolucoes_TabPage2.SuspendLayout()
        CType(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D_000.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D4.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(4, 35)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(820, 61)
        Me.Frame3D4.TabIndex = 0
        Me.Frame3D4.TabStop = False
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.sualLeft
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.sudtInteger
        Me.mskcdAlmoxarifado.DescriptionLength = 55
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 304050001
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(23, 33)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.samBoth
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(742, 20)
        Me.mskcdAlmoxarifado.TabIndex = 2
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.sualLeft
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.sudtInteger
        Me.mskUnidadeGestora.DescriptionLength = 55
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(3, 11)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(762, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optDevolucao1)
        Me.Frame3D1.Controls.Add(Me.optDevolucao0)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(4, 98)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(389, 37)
        Me.Frame3D1.TabIndex = 5
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Devolução"
        '
        'optDevolucao1
        '
        Me.optDevolucao1.BackColor = System.Drawing.SystemColors.Control
        Me.optDevolucao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDevolucao1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDevolucao1.HelpContextID = 304050002
        Me.optDevolucao1.Location = New System.Drawing.Point(208, 16)
        Me.optDevolucao1.Name = "optDevolucao1"
        Me.optDevolucao1.Size = New System.Drawing.Size(123, 18)
        Me.optDevolucao1.TabIndex = 4
        Me.optDevolucao1.Text = "Re&quisitante"
        Me.optDevolucao1.UseVisualStyleBackColor = False
        '
        'optDevolucao0
        '
        Me.optDevolucao0.BackColor = System.Drawing.SystemColors.Control
        Me.optDevolucao0.Checked = True
        Me.optDevolucao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDevolucao0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDevolucao0.HelpContextID = 304050002
        Me.optDevolucao0.Location = New System.Drawing.Point(48, 16)
        Me.optDevolucao0.Name = "optDevolucao0"
        Me.optDevolucao0.Size = New System.Drawing.Size(111, 18)
        Me.optDevolucao0.TabIndex = 3
        Me.optDevolucao0.TabStop = True
        Me.optDevolucao0.Text = "For&necedor"
        Me.optDevolucao0.UseVisualStyleBackColor = False
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.mskdtFim)
        Me.Frame3D3.Controls.Add(Me.mskdtInicio)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(400, 98)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(421, 37)
        Me.Frame3D3.TabIndex = 8
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Período"
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.sudtDate
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 304050004
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(240, 14)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.samBoth
        Me.mskdtFim.Size = New System.Drawing.Size(105, 20)
        Me.mskdtFim.TabIndex = 7
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.sudtDate
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 304050003
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(56, 14)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.samBoth
        Me.mskdtInicio.Size = New System.Drawing.Size(105, 20)
        Me.mskdtInicio.TabIndex = 6
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "O"
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Text = "Consulta"
        sbbButtonBar_B02.AccessKey = "L"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(827, 39)
        Me.sbbButtonBar.TabIndex = 9
        '
        'tabDevolucoes
        '
        Me.tabDevolucoes.Controls.Add(Me.tabDevolucoes_TabPage0)
        Me.tabDevolucoes.Controls.Add(Me.tabDevolucoes_TabPage1)
        Me.tabDevolucoes.Controls.Add(Me.tabDevolucoes_TabPage2)
        Me.tabDevolucoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDevolucoes.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabDevolucoes.Location = New System.Drawing.Point(0, 144)
        Me.tabDevolucoes.Multiline = True
        Me.tabDevolucoes.Name = "tabDevolucoes"
        Me.tabDevolucoes.SelectedIndex = 0
        Me.tabDevolucoes.ShowToolTips = True
        Me.tabDevolucoes.Size = New System.Drawing.Size(825, 441)
        Me.tabDevolucoes.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabDevolucoes.Tab = CType(0, Short)
        Me.tabDevolucoes.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabDevolucoes.TabIndex = 10
        Me.tabDevolucoes.TabMaxWidth = 0!
        '
        'tabDevolucoes_TabPage0
        '
        Me.tabDevolucoes_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabDevolucoes_TabPage0.Controls.Add(Me.trgDevolucao)
        Me.tabDevolucoes_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDevolucoes_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabDevolucoes_TabPage0.Name = "tabDevolucoes_TabPage0"
        Me.tabDevolucoes_TabPage0.Size = New System.Drawing.Size(817, 413)
        Me.tabDevolucoes_TabPage0.TabIndex = 0
        Me.tabDevolucoes_TabPage0.Text = "Devolução"
        '
        'trgDevolucao
        '
        Me.trgDevolucao.AutoRedraw = True
        Me.trgDevolucao.DataMode = SUControls.SUGridDataMode.sugdmNone
        Me.trgDevolucao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDevolucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDevolucao.KeyPreview = True
        trgDevolucao_L01C01.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgDevolucao_L01C01.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDevolucao_L01C01.Field = "cdUnidadeGestora"
        trgDevolucao_L01C01.Header = "UG"
        trgDevolucao_L01C01.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgDevolucao_L01C01.Mask = "&&&&&"
        trgDevolucao_L01C01.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C01.VListStyle = 0
        trgDevolucao_L01C01.Width = 5
        trgDevolucao_L01C01.ZeroIsValid = False
        trgDevolucao_L01C02.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C02.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDevolucao_L01C02.Field = "cdAlmoxarifado"
        trgDevolucao_L01C02.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C02.Length = 0
        trgDevolucao_L01C02.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C02.Visible = False
        trgDevolucao_L01C02.VListStyle = 0
        trgDevolucao_L01C02.Width = 20
        trgDevolucao_L01C02.ZeroIsValid = False
        trgDevolucao_L01C03.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C03.FetchAttributes = True
        trgDevolucao_L01C03.Header = "Almoxarifado"
        trgDevolucao_L01C03.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C03.Length = 0
        trgDevolucao_L01C03.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C03.VListStyle = 0
        trgDevolucao_L01C03.Width = 26
        trgDevolucao_L01C03.ZeroIsValid = False
        trgDevolucao_L01C04.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C04.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDevolucao_L01C04.Field = "nrDocumento"
        trgDevolucao_L01C04.Header = "Documento"
        trgDevolucao_L01C04.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C04.Length = 0
        trgDevolucao_L01C04.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C04.VListStyle = 0
        trgDevolucao_L01C04.Width = 11
        trgDevolucao_L01C04.ZeroIsValid = False
        trgDevolucao_L01C05.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C05.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDevolucao_L01C05.Field = "nrNota"
        trgDevolucao_L01C05.Header = "Nota de Compra"
        trgDevolucao_L01C05.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C05.Length = 0
        trgDevolucao_L01C05.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C05.VListStyle = 0
        trgDevolucao_L01C05.Width = 20
        trgDevolucao_L01C05.ZeroIsValid = False
        trgDevolucao_L01C06.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C06.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDevolucao_L01C06.Field = "nrSerie"
        trgDevolucao_L01C06.Header = "Série"
        trgDevolucao_L01C06.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C06.Length = 0
        trgDevolucao_L01C06.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C06.VListStyle = 0
        trgDevolucao_L01C06.Width = 7
        trgDevolucao_L01C06.ZeroIsValid = False
        trgDevolucao_L01C07.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C07.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDevolucao_L01C07.Field = "nrRequisicao"
        trgDevolucao_L01C07.Header = "Requisição"
        trgDevolucao_L01C07.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C07.Length = 0
        trgDevolucao_L01C07.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C07.VListStyle = 0
        trgDevolucao_L01C07.Width = 11
        trgDevolucao_L01C07.ZeroIsValid = False
        trgDevolucao_L01C08.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C08.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDevolucao_L01C08.Field = "cdFornecedor"
        trgDevolucao_L01C08.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C08.Length = 0
        trgDevolucao_L01C08.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C08.Visible = False
        trgDevolucao_L01C08.VListStyle = 0
        trgDevolucao_L01C08.Width = 10
        trgDevolucao_L01C08.ZeroIsValid = False
        trgDevolucao_L01C09.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C09.FetchAttributes = True
        trgDevolucao_L01C09.Header = "Fornecedor"
        trgDevolucao_L01C09.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C09.Length = 0
        trgDevolucao_L01C09.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C09.VListStyle = 0
        trgDevolucao_L01C09.Width = 29
        trgDevolucao_L01C09.ZeroIsValid = False
        trgDevolucao_L01C10.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C10.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDevolucao_L01C10.Field = "cdOrgaoReduzido"
        trgDevolucao_L01C10.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C10.Length = 0
        trgDevolucao_L01C10.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C10.Visible = False
        trgDevolucao_L01C10.VListStyle = 0
        trgDevolucao_L01C10.Width = 10
        trgDevolucao_L01C10.ZeroIsValid = False
        trgDevolucao_L01C11.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C11.FetchAttributes = True
        trgDevolucao_L01C11.Header = "Requisitante"
        trgDevolucao_L01C11.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C11.Length = 0
        trgDevolucao_L01C11.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C11.VListStyle = 0
        trgDevolucao_L01C11.Width = 34
        trgDevolucao_L01C11.ZeroIsValid = False
        trgDevolucao_L01C12.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C12.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDevolucao_L01C12.Field = "dtMovimento"
        trgDevolucao_L01C12.Header = "Data Movimento"
        trgDevolucao_L01C12.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgDevolucao_L01C12.Length = 0
        trgDevolucao_L01C12.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDevolucao_L01C12.VListStyle = 0
        trgDevolucao_L01C12.Width = 13
        trgDevolucao_L01C12.ZeroIsValid = False
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C01)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C02)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C03)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C04)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C05)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C06)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C07)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C08)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C09)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C10)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C11)
        trgDevolucao_L01.Columns.Add(trgDevolucao_L01C12)
        Me.trgDevolucao.Layouts.Add(trgDevolucao_L01)
        Me.trgDevolucao.LineInsertType = SUControls.SUGridLineInsertType.sugitInsert
        Me.trgDevolucao.Location = New System.Drawing.Point(8, 20)
        Me.trgDevolucao.Name = "trgDevolucao"
        Me.trgDevolucao.RemoveEmptyRowOnExit = True
        Me.trgDevolucao.Size = New System.Drawing.Size(805, 376)
        Me.trgDevolucao.TabIndex = 18
        '
        'tabDevolucoes_TabPage1
        '
        Me.tabDevolucoes_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabDevolucoes_TabPage1.Controls.Add(Me.trgItemDevolucao)
        Me.tabDevolucoes_TabPage1.Controls.Add(Me.Frame3D_001)
        Me.tabDevolucoes_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDevolucoes_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabDevolucoes_TabPage1.Name = "tabDevolucoes_TabPage1"
        Me.tabDevolucoes_TabPage1.Size = New System.Drawing.Size(817, 413)
        Me.tabDevolucoes_TabPage1.TabIndex = 1
        Me.tabDevolucoes_TabPage1.Text = "Itens da Devolução"
        '
        'trgItemDevolucao
        '
        Me.trgItemDevolucao.AutoRedraw = True
        Me.trgItemDevolucao.DataMode = SUControls.SUGridDataMode.sugdmNone
        Me.trgItemDevolucao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgItemDevolucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItemDevolucao.KeyPreview = True
        trgItemDevolucao_L01C01.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgItemDevolucao_L01C01.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgItemDevolucao_L01C01.Field = "cdMaterial"
        trgItemDevolucao_L01C01.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgItemDevolucao_L01C01.Length = 0
        trgItemDevolucao_L01C01.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgItemDevolucao_L01C01.Visible = False
        trgItemDevolucao_L01C01.VListStyle = 0
        trgItemDevolucao_L01C01.Width = 0
        trgItemDevolucao_L01C01.ZeroIsValid = False
        trgItemDevolucao_L01C02.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgItemDevolucao_L01C02.FetchAttributes = True
        trgItemDevolucao_L01C02.Header = "Material"
        trgItemDevolucao_L01C02.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgItemDevolucao_L01C02.Length = 0
        trgItemDevolucao_L01C02.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgItemDevolucao_L01C02.VListStyle = 0
        trgItemDevolucao_L01C02.Width = 37
        trgItemDevolucao_L01C02.ZeroIsValid = False
        trgItemDevolucao_L01C03.Alignment = SUControls.SUGridAlignment.sugalLeft
        trgItemDevolucao_L01C03.FetchAttributes = True
        trgItemDevolucao_L01C03.Header = "Unid."
        trgItemDevolucao_L01C03.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        trgItemDevolucao_L01C03.Length = 0
        trgItemDevolucao_L01C03.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgItemDevolucao_L01C03.VListStyle = 0
        trgItemDevolucao_L01C03.Width = 6
        trgItemDevolucao_L01C03.ZeroIsValid = False
        trgItemDevolucao_L01C04.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C04.DataType = SUControls.SUGridColumnDataType.sugcdNumeric
        trgItemDevolucao_L01C04.FetchAttributes = True
        trgItemDevolucao_L01C04.Header = "Qtde. Fornecida"
        trgItemDevolucao_L01C04.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C04.Length = 0
        trgItemDevolucao_L01C04.Mask = "#,##0.00"
        trgItemDevolucao_L01C04.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgItemDevolucao_L01C04.VListStyle = 0
        trgItemDevolucao_L01C04.Width = 18
        trgItemDevolucao_L01C04.ZeroIsValid = False
        trgItemDevolucao_L01C05.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C05.DataType = SUControls.SUGridColumnDataType.sugcdNumeric
        trgItemDevolucao_L01C05.FetchAttributes = True
        trgItemDevolucao_L01C05.Header = "Qtde. Comprada"
        trgItemDevolucao_L01C05.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C05.Length = 0
        trgItemDevolucao_L01C05.Mask = "#,##0.00"
        trgItemDevolucao_L01C05.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgItemDevolucao_L01C05.VListStyle = 0
        trgItemDevolucao_L01C05.Width = 19
        trgItemDevolucao_L01C05.ZeroIsValid = False
        trgItemDevolucao_L01C06V01.Data = "N 9,2"
        trgItemDevolucao_L01C06V01.Text = "N 5,2"
        trgItemDevolucao_L01C06.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C06.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgItemDevolucao_L01C06.DataType = SUControls.SUGridColumnDataType.sugcdNumeric
        trgItemDevolucao_L01C06.Field = "qtdeDevolvida"
        trgItemDevolucao_L01C06.Header = "Qtde. Devolvida"
        trgItemDevolucao_L01C06.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C06.Length = 0
        trgItemDevolucao_L01C06.Mask = "#,##0.00"
        trgItemDevolucao_L01C06.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgItemDevolucao_L01C06.VList.Add(trgItemDevolucao_L01C06V01)
        trgItemDevolucao_L01C06.VListDefault = 1
        trgItemDevolucao_L01C06.VListStyle = 0
        trgItemDevolucao_L01C06.Width = 17
        trgItemDevolucao_L01C06.ZeroIsValid = False
        trgItemDevolucao_L01C07.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C07.DataType = SUControls.SUGridColumnDataType.sugcdNumeric
        trgItemDevolucao_L01C07.FetchAttributes = True
        trgItemDevolucao_L01C07.Header = "Valor"
        trgItemDevolucao_L01C07.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C07.Length = 0
        trgItemDevolucao_L01C07.Mask = "#,##0.00"
        trgItemDevolucao_L01C07.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgItemDevolucao_L01C07.VListStyle = 0
        trgItemDevolucao_L01C07.Width = 17
        trgItemDevolucao_L01C07.ZeroIsValid = False
        trgItemDevolucao_L01C08V01.Data = "N 5,4"
        trgItemDevolucao_L01C08V01.Text = "N 5,4"
        trgItemDevolucao_L01C08.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C08.DataType = SUControls.SUGridColumnDataType.sugcdNumeric
        trgItemDevolucao_L01C08.Field = "vlCustoMedio"
        trgItemDevolucao_L01C08.Header = "Custo Médio"
        trgItemDevolucao_L01C08.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgItemDevolucao_L01C08.Length = 0
        trgItemDevolucao_L01C08.Mask = "#,##0.0000"
        trgItemDevolucao_L01C08.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgItemDevolucao_L01C08.VList.Add(trgItemDevolucao_L01C08V01)
        trgItemDevolucao_L01C08.VListDefault = 1
        trgItemDevolucao_L01C08.VListStyle = 0
        trgItemDevolucao_L01C08.ZeroIsValid = False
        trgItemDevolucao_L01.Columns.Add(trgItemDevolucao_L01C01)
        trgItemDevolucao_L01.Columns.Add(trgItemDevolucao_L01C02)
        trgItemDevolucao_L01.Columns.Add(trgItemDevolucao_L01C03)
        trgItemDevolucao_L01.Columns.Add(trgItemDevolucao_L01C04)
        trgItemDevolucao_L01.Columns.Add(trgItemDevolucao_L01C05)
        trgItemDevolucao_L01.Columns.Add(trgItemDevolucao_L01C06)
        trgItemDevolucao_L01.Columns.Add(trgItemDevolucao_L01C07)
        trgItemDevolucao_L01.Columns.Add(trgItemDevolucao_L01C08)
        Me.trgItemDevolucao.Layouts.Add(trgItemDevolucao_L01)
        Me.trgItemDevolucao.LineInsertType = SUControls.SUGridLineInsertType.sugitInsert
        Me.trgItemDevolucao.Location = New System.Drawing.Point(12, 37)
        Me.trgItemDevolucao.Name = "trgItemDevolucao"
        Me.trgItemDevolucao.RemoveEmptyRowOnExit = True
        Me.trgItemDevolucao.Size = New System.Drawing.Size(801, 358)
        Me.trgItemDevolucao.TabIndex = 17
        '
        'Frame3D_001
        '
        Me.Frame3D_001.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D_001.Controls.Add(Me.lblDevolucao)
        Me.Frame3D_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D_001.Location = New System.Drawing.Point(12, 4)
        Me.Frame3D_001.Name = "Frame3D_001"
        Me.Frame3D_001.Size = New System.Drawing.Size(800, 29)
        Me.Frame3D_001.TabIndex = 15
        Me.Frame3D_001.TabStop = False
        '
        'lblDevolucao
        '
        Me.lblDevolucao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblDevolucao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDevolucao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDevolucao.Location = New System.Drawing.Point(8, 12)
        Me.lblDevolucao.Name = "lblDevolucao"
        Me.lblDevolucao.Size = New System.Drawing.Size(779, 13)
        Me.lblDevolucao.TabIndex = 16
        '
        'tabDevolucoes_TabPage2
        '
        Me.tabDevolucoes_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabDevolucoes_TabPage2.Controls.Add(Me.trgDetalhesMaterial)
        Me.tabDevolucoes_TabPage2.Controls.Add(Me.Frame3D_000)
        Me.tabDevolucoes_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabDevolucoes_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.tabDevolucoes_TabPage2.Name = "tabDevolucoes_TabPage2"
        Me.tabDevolucoes_TabPage2.Size = New System.Drawing.Size(817, 413)
        Me.tabDevolucoes_TabPage2.TabIndex = 2
        Me.tabDevolucoes_TabPage2.Text = "Detalhes do Material"
        '
        'trgDetalhesMaterial
        '
        Me.trgDetalhesMaterial.AutoRedraw = True
        Me.trgDetalhesMaterial.DataMode = SUControls.SUGridDataMode.sugdmNone
        Me.trgDetalhesMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDetalhesMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDetalhesMaterial.KeyPreview = True
        trgDetalhesMaterial_L01C01.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgDetalhesMaterial_L01C01.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDetalhesMaterial_L01C01.Field = "nrLote"
        trgDetalhesMaterial_L01C01.Header = "Lote"
        trgDetalhesMaterial_L01C01.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgDetalhesMaterial_L01C01.Length = 0
        trgDetalhesMaterial_L01C01.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDetalhesMaterial_L01C01.VListStyle = 0
        trgDetalhesMaterial_L01C01.Width = 40
        trgDetalhesMaterial_L01C01.ZeroIsValid = False
        trgDetalhesMaterial_L01C02.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgDetalhesMaterial_L01C02.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDetalhesMaterial_L01C02.Field = "dtValidade"
        trgDetalhesMaterial_L01C02.Header = "Validade"
        trgDetalhesMaterial_L01C02.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgDetalhesMaterial_L01C02.Length = 0
        trgDetalhesMaterial_L01C02.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDetalhesMaterial_L01C02.VListStyle = 0
        trgDetalhesMaterial_L01C02.Width = 29
        trgDetalhesMaterial_L01C02.ZeroIsValid = False
        trgDetalhesMaterial_L01C03.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgDetalhesMaterial_L01C03.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDetalhesMaterial_L01C03.Field = "DATA_FABRICACAO"
        trgDetalhesMaterial_L01C03.Header = "Data de Fabricação"
        trgDetalhesMaterial_L01C03.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgDetalhesMaterial_L01C03.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDetalhesMaterial_L01C03.VListStyle = 0
        trgDetalhesMaterial_L01C03.Width = 16
        trgDetalhesMaterial_L01C03.ZeroIsValid = False
        trgDetalhesMaterial_L01C04V01.Data = "N 9,2"
        trgDetalhesMaterial_L01C04V01.Text = "N 9,2"
        trgDetalhesMaterial_L01C04.Alignment = SUControls.SUGridAlignment.sugalCenter
        trgDetalhesMaterial_L01C04.ColumnType = SUControls.SUGridColumnType.sugctLabel
        trgDetalhesMaterial_L01C04.DataType = SUControls.SUGridColumnDataType.sugcdNumeric
        trgDetalhesMaterial_L01C04.Field = "sldQuantidade"
        trgDetalhesMaterial_L01C04.Header = "Quantidade"
        trgDetalhesMaterial_L01C04.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        trgDetalhesMaterial_L01C04.Length = 0
        trgDetalhesMaterial_L01C04.Mask = "#,##0.00"
        trgDetalhesMaterial_L01C04.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgDetalhesMaterial_L01C04.VList.Add(trgDetalhesMaterial_L01C04V01)
        trgDetalhesMaterial_L01C04.VListDefault = 1
        trgDetalhesMaterial_L01C04.VListStyle = 0
        trgDetalhesMaterial_L01C04.Width = 16
        trgDetalhesMaterial_L01C04.ZeroIsValid = False
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C01)
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C02)
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C03)
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C04)
        Me.trgDetalhesMaterial.Layouts.Add(trgDetalhesMaterial_L01)
        Me.trgDetalhesMaterial.LineInsertType = SUControls.SUGridLineInsertType.sugitInsert
        Me.trgDetalhesMaterial.Location = New System.Drawing.Point(8, 36)
        Me.trgDetalhesMaterial.Name = "trgDetalhesMaterial"
        Me.trgDetalhesMaterial.RemoveEmptyRowOnExit = True
        Me.trgDetalhesMaterial.Size = New System.Drawing.Size(805, 358)
        Me.trgDetalhesMaterial.TabIndex = 14
        '
        'Frame3D_000
        '
        Me.Frame3D_000.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D_000.Controls.Add(Me.lbldsMaterial)
        Me.Frame3D_000.Controls.Add(Me.Label5)
        Me.Frame3D_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D_000.Location = New System.Drawing.Point(8, 4)
        Me.Frame3D_000.Name = "Frame3D_000"
        Me.Frame3D_000.Size = New System.Drawing.Size(805, 29)
        Me.Frame3D_000.TabIndex = 11
        Me.Frame3D_000.TabStop = False
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(58, 12)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(737, 13)
        Me.lbldsMaterial.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.vb6Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(-8, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 17)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Material:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmConsultaDevolucao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(827, 589)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.tabDevolucoes)
        Me.HelpContextID = 304050000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(16, 178)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaDevolucao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Devolução"
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D1.ResumeLayout(False)
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabDevolucoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDevolucoes.ResumeLayout(False)
        Me.tabDevolucoes_TabPage0.ResumeLayout(False)
        CType(Me.trgDevolucao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDevolucoes_TabPage1.ResumeLayout(False)
        CType(Me.trgItemDevolucao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D_001.ResumeLayout(False)
        Me.tabDevolucoes_TabPage2.ResumeLayout(False)
        CType(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D_000.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optDevolucao1 As SUControls.SUOptionButton
    Public WithEvents optDevolucao0 As SUControls.SUOptionButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents tabDevolucoes As SUControls.SUTab
    Public WithEvents tabDevolucoes_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents trgDevolucao As SUControls.SUGrid
#Region "Columns Object : Grid trgDevolucao, Layout trgDevolucao_L01"
    Public trgDevolucao_L01 As SUControls.SUGridLayout
    Public trgDevolucao_L01C01 As SUControls.SUGridColumn
    Public trgDevolucao_L01C02 As SUControls.SUGridColumn
    Public trgDevolucao_L01C03 As SUControls.SUGridColumn
    Public trgDevolucao_L01C04 As SUControls.SUGridColumn
    Public trgDevolucao_L01C05 As SUControls.SUGridColumn
    Public trgDevolucao_L01C06 As SUControls.SUGridColumn
    Public trgDevolucao_L01C07 As SUControls.SUGridColumn
    Public trgDevolucao_L01C08 As SUControls.SUGridColumn
    Public trgDevolucao_L01C09 As SUControls.SUGridColumn
    Public trgDevolucao_L01C10 As SUControls.SUGridColumn
    Public trgDevolucao_L01C11 As SUControls.SUGridColumn
    Public trgDevolucao_L01C12 As SUControls.SUGridColumn
#End Region
    Public WithEvents tabDevolucoes_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgItemDevolucao As SUControls.SUGrid
#Region "Columns Object : Grid trgItemDevolucao, Layout trgItemDevolucao_L01"
    Public trgItemDevolucao_L01 As SUControls.SUGridLayout
    Public trgItemDevolucao_L01C01 As SUControls.SUGridColumn
    Public trgItemDevolucao_L01C02 As SUControls.SUGridColumn
    Public trgItemDevolucao_L01C03 As SUControls.SUGridColumn
    Public trgItemDevolucao_L01C04 As SUControls.SUGridColumn
    Public trgItemDevolucao_L01C05 As SUControls.SUGridColumn
    Public trgItemDevolucao_L01C06 As SUControls.SUGridColumn
    Public trgItemDevolucao_L01C06V01 As SUControls.SUGridVListItem
    Public trgItemDevolucao_L01C07 As SUControls.SUGridColumn
    Public trgItemDevolucao_L01C08 As SUControls.SUGridColumn
    Public trgItemDevolucao_L01C08V01 As SUControls.SUGridVListItem
#End Region
    Public WithEvents Frame3D_001 As SUControls.SUFrame
    Public WithEvents lblDevolucao As SUControls.SULabel
    Public WithEvents tabDevolucoes_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents trgDetalhesMaterial As SUControls.SUGrid
#Region "Columns Object : Grid trgDetalhesMaterial, Layout trgDetalhesMaterial_L01"
    Public trgDetalhesMaterial_L01 As SUControls.SUGridLayout
    Public trgDetalhesMaterial_L01C01 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C02 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C03 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C03V01 As SUControls.SUGridVListItem
#End Region
    Public WithEvents Frame3D_000 As SUControls.SUFrame
    Public WithEvents lbldsMaterial As SUControls.SULabel
    Public WithEvents Label5 As SUControls.SULabel
#End Region

End Class
