Imports System
Imports SULibrary
Imports SUControls
Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmConsultaBalanceteDB
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaBalanceteDB))
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridVListItem3 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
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
        Me.cboTipo = New SUControls.SUComboBox()
        Me.picunChecked = New SUControls.SUPictureBox()
        Me.picChecked = New SUControls.SUPictureBox()
        Me.picSeleciona = New SUControls.SUPictureBox()
        Me.picIconeAssociado = New SUControls.SUPictureBox()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.trgDocumentos = New SUControls.SUGrid()
        Me.trgDocumentos_M00 = New SUControls.SUMenu()
        Me.trgDocumentos_M01 = New SUControls.SUMenu()
        Me.cmdSelecionaArquivo = New SUControls.SUCommonDialog()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        Me.lbldsClassificacao = New SUControls.SULabel()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.lblDocumento = New SUControls.SULabel()
        CType(Me.picunChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSeleciona, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picIconeAssociado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboTipo
        '
        Me.cboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTipo.ItemDataValues = "Mensal\r0\rAnual\r0\rPeríodo\r0\rTodos\r0"
        Me.cboTipo.Location = New System.Drawing.Point(129, 44)
        Me.cboTipo.Name = "cboTipo"
        Me.cboTipo.Size = New System.Drawing.Size(117, 21)
        Me.cboTipo.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
        Me.cboTipo.TabIndex = 2
        '
        'picunChecked
        '
        Me.picunChecked.AutoSize = True
        Me.picunChecked.BackColor = System.Drawing.SystemColors.Control
        Me.picunChecked.BackgroundImage = CType(resources.GetObject("picunChecked.BackgroundImage"), System.Drawing.Image)
        Me.picunChecked.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picunChecked.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picunChecked.ForeColor = System.Drawing.SystemColors.Control
        Me.picunChecked.Location = New System.Drawing.Point(904, 604)
        Me.picunChecked.Name = "picunChecked"
        Me.picunChecked.Size = New System.Drawing.Size(16, 16)
        Me.picunChecked.TabIndex = 9
        Me.picunChecked.TabStop = False
        '
        'picChecked
        '
        Me.picChecked.AutoSize = True
        Me.picChecked.BackColor = System.Drawing.SystemColors.Control
        Me.picChecked.BackgroundImage = CType(resources.GetObject("picChecked.BackgroundImage"), System.Drawing.Image)
        Me.picChecked.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picChecked.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picChecked.ForeColor = System.Drawing.SystemColors.Control
        Me.picChecked.Location = New System.Drawing.Point(884, 604)
        Me.picChecked.Name = "picChecked"
        Me.picChecked.Size = New System.Drawing.Size(16, 16)
        Me.picChecked.TabIndex = 8
        Me.picChecked.TabStop = False
        '
        'picSeleciona
        '
        Me.picSeleciona.Appearance = VBLibrary.VB6AppearanceConstants.vbFlat
        Me.picSeleciona.AutoSize = True
        Me.picSeleciona.BackColor = System.Drawing.SystemColors.Window
        Me.picSeleciona.BackgroundImage = CType(resources.GetObject("picSeleciona.BackgroundImage"), System.Drawing.Image)
        Me.picSeleciona.BorderStyle = VBLibrary.VB6BorderStyleConstants.VbBorderStyleNone
        Me.picSeleciona.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picSeleciona.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picSeleciona.Location = New System.Drawing.Point(9, 154)
        Me.picSeleciona.Name = "picSeleciona"
        Me.picSeleciona.Size = New System.Drawing.Size(12, 12)
        Me.picSeleciona.TabIndex = 10
        Me.picSeleciona.TabStop = False
        '
        'picIconeAssociado
        '
        Me.picIconeAssociado.Appearance = VBLibrary.VB6AppearanceConstants.vbFlat
        Me.picIconeAssociado.AutoRedraw = True
        Me.picIconeAssociado.BackColor = System.Drawing.SystemColors.Window
        Me.picIconeAssociado.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picIconeAssociado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picIconeAssociado.ForeColor = System.Drawing.SystemColors.WindowText
        Me.picIconeAssociado.Location = New System.Drawing.Point(804, 588)
        Me.picIconeAssociado.Name = "picIconeAssociado"
        Me.picIconeAssociado.Size = New System.Drawing.Size(32, 32)
        Me.picIconeAssociado.TabIndex = 6
        Me.picIconeAssociado.TabStop = False
        Me.picIconeAssociado.Visible = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "C"
        SuButtonBarButton1.Text = "Consulta"
        SuButtonBarButton2.AccessKey = "E"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Text = "Exclui"
        SuButtonBarButton3.AccessKey = "P"
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Exporta"
        SuButtonBarButton4.AccessKey = "V"
        SuButtonBarButton4.Picture = CType(resources.GetObject("SuButtonBarButton4.Picture"), System.Drawing.Image)
        SuButtonBarButton4.Text = "Visualiza"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.ClosingMessage = False
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.HelpContextID = 888800000
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(954, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'trgDocumentos
        '
        Me.trgDocumentos.AutoRedraw = True
        Me.trgDocumentos.ExitMode = SUControls.SUGridSelectionExitMode.GridSelectionExitModeBottomOrTop
        Me.trgDocumentos.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDocumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDocumentos.HelpContextID = 888800000
        Me.trgDocumentos.KeyPreview = True
        SuGridColumn1.HeaderFontStyle = SUControls.SUGridFontStyle.GridFontStyleBold
        SuGridColumn1.HelpContextID = 350070401
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridVListItem1.Data = "0"
        SuGridVListItem1.Text = " "
        SuGridVListItem2.Data = "1"
        SuGridVListItem2.Picture = CType(resources.GetObject("SuGridVListItem2.Picture"), System.Drawing.Image)
        SuGridVListItem2.Text = ""
        SuGridVListItem3.Data = "2"
        SuGridVListItem3.Picture = CType(resources.GetObject("SuGridVListItem3.Picture"), System.Drawing.Image)
        SuGridVListItem3.Text = ""
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VList.Add(SuGridVListItem2)
        SuGridColumn1.VList.Add(SuGridVListItem3)
        SuGridColumn1.VListDefault = 1
        SuGridColumn1.VListStyle = 16
        SuGridColumn1.VListTranslate = True
        SuGridColumn1.Width = 4
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.GridAlignLeft
        SuGridColumn2.Field = "dsArquivo"
        SuGridColumn2.Header = "Tipo"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.GridAlignLeft
        SuGridColumn2.HelpContextID = 350070402
        SuGridColumn2.Length = 256
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 10
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.GridAlignLeft
        SuGridColumn3.Header = "Referência"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.GridAlignLeft
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 25
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.GridAlignCenter
        SuGridColumn4.Header = "Almoxarifado"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.GridAlignCenter
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 11
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.GridAlignCenter
        SuGridColumn5.Header = "Classificação"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.GridAlignCenter
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 11
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.GridAlignCenter
        SuGridColumn6.Header = "Material"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.GridAlignCenter
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 10
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.GridAlignLeft
        SuGridColumn7.Field = "nmArquivo"
        SuGridColumn7.Header = "Arquivo"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.GridAlignLeft
        SuGridColumn7.HelpContextID = 350070403
        SuGridColumn7.Length = 100
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 20
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.DataType = SUControls.SUGridColumnDataType.GridDTSTyping
        SuGridColumn8.Field = "dsExtensao"
        SuGridColumn8.Header = "Extensão"
        SuGridColumn8.HelpContextID = 350070404
        SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn8.ToolTipType = SUControls.SUGridToolTipType.GridTTTDefault
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 8
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Field = "dtCriacao"
        SuGridColumn9.Header = "Data do Arquivo"
        SuGridColumn9.HelpContextID = 350070405
        SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 20
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.Alignment = SUControls.SUGridAlignment.GridAlignCenter
        SuGridColumn10.DataType = SUControls.SUGridColumnDataType.GridDTSInteger
        SuGridColumn10.Field = "nrSize"
        SuGridColumn10.Header = "Tamanho (KB)"
        SuGridColumn10.HeaderAlign = SUControls.SUGridAlignment.GridAlignCenter
        SuGridColumn10.HelpContextID = 350070406
        SuGridColumn10.Length = 0
        SuGridColumn10.Mask = "###,###,##0"
        SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 12
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Alignment = SUControls.SUGridAlignment.GridAlignLeft
        SuGridColumn11.Header = "Usuário"
        SuGridColumn11.HeaderAlign = SUControls.SUGridAlignment.GridAlignLeft
        SuGridColumn11.Mask = "&&&&&"
        SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.GridSBDisabled
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.Width = 20
        SuGridColumn11.ZeroIsValid = False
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
        Me.trgDocumentos.Layouts.Add(SuGridLayout1)
        Me.trgDocumentos.LineInsertType = SUControls.SUGridLineInsertType.GridLineAppend
        Me.trgDocumentos.Location = New System.Drawing.Point(0, 152)
        Me.trgDocumentos.Menus.Add(Me.trgDocumentos_M00)
        Me.trgDocumentos.Menus.Add(Me.trgDocumentos_M01)
        Me.trgDocumentos.Name = "trgDocumentos"
        Me.trgDocumentos.Size = New System.Drawing.Size(951, 352)
        Me.trgDocumentos.TabIndex = 9
        Me.trgDocumentos.TabStop = False
        Me.trgDocumentos.ColumnScrollbar(2) = SUControls.SUGridScrollBar.GridSBVertical
        '
        'trgDocumentos_M00
        '
        Me.trgDocumentos_M00.Name = "trgDocumentos_M00"
        Me.trgDocumentos_M00.Size = New System.Drawing.Size(32, 19)
        Me.trgDocumentos_M00.Text = "Exclui"
        '
        'trgDocumentos_M01
        '
        Me.trgDocumentos_M01.Name = "trgDocumentos_M01"
        Me.trgDocumentos_M01.Size = New System.Drawing.Size(32, 19)
        Me.trgDocumentos_M01.Text = "Visualiza"
        '
        'cmdSelecionaArquivo
        '
        Me.cmdSelecionaArquivo.ColorDialog = Nothing
        Me.cmdSelecionaArquivo.DefaultExt = "*.txt"
        Me.cmdSelecionaArquivo.FontDialog = Nothing
        Me.cmdSelecionaArquivo.FontSize = 8.0!
        Me.cmdSelecionaArquivo.Name = "cmdSelecionaArquivo"
        Me.cmdSelecionaArquivo.Name6 = "cmdSelecionaArquivo"
        Me.cmdSelecionaArquivo.OpenFileDialog = Nothing
        Me.cmdSelecionaArquivo.ParentForm = Me
        Me.cmdSelecionaArquivo.PrintDialog = Nothing
        Me.cmdSelecionaArquivo.SaveFileDialog = Nothing
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.vbSuMaskDataTypeLong
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(52, 98)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.vbSuMaskScrollbarsNone
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(160, 20)
        Me.mskcdClasseReduzido.TabIndex = 5
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Código do Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.vbSuMaskDataTypeLong
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(4, 72)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.vbSuMaskScrollbarsNone
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(182, 20)
        Me.mskcdAlmoxarifado.TabIndex = 3
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Código do Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.vbSuMaskDataTypeLong
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(28, 123)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.vbSuMaskScrollbarsNone
        Me.mskcdMaterial.Size = New System.Drawing.Size(174, 20)
        Me.mskcdMaterial.TabIndex = 7
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.Blue
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(194, 76)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(307, 13)
        Me.lbldsAlmoxarifado.TabIndex = 4
        Me.lbldsAlmoxarifado.Text = "Zero - Todos"
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.Blue
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(218, 102)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(286, 13)
        Me.lbldsClassificacao.TabIndex = 6
        Me.lbldsClassificacao.Text = "Zero - Todas"
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(205, 127)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(298, 13)
        Me.lbldaMaterial.TabIndex = 8
        Me.lbldaMaterial.Text = "Zero - Todos"
        '
        'lblDocumento
        '
        Me.lblDocumento.AutoSize = True
        Me.lblDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.lblDocumento.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDocumento.Location = New System.Drawing.Point(96, 47)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Size = New System.Drawing.Size(31, 13)
        Me.lblDocumento.TabIndex = 1
        Me.lblDocumento.Text = "Tipo:"
        Me.lblDocumento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmConsultaBalanceteDB
        '
        Me.AutoRedraw = True
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(954, 509)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.cboTipo)
        Me.Controls.Add(Me.picunChecked)
        Me.Controls.Add(Me.picChecked)
        Me.Controls.Add(Me.picSeleciona)
        Me.Controls.Add(Me.picIconeAssociado)
        Me.Controls.Add(Me.trgDocumentos)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.lbldsAlmoxarifado)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldaMaterial)
        Me.Controls.Add(Me.lblDocumento)
        Me.HelpContextID = 888800000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(94, 285)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaBalanceteDB"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Balancetes Armazenados"
        CType(Me.picunChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSeleciona, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picIconeAssociado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cboTipo As SUControls.SUComboBox
    Public WithEvents picunChecked As SUControls.SUPictureBox
    Public WithEvents picChecked As SUControls.SUPictureBox
    Public WithEvents picSeleciona As SUControls.SUPictureBox
    Public WithEvents picIconeAssociado As SUControls.SUPictureBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents trgDocumentos As SUControls.SUGrid
    Public WithEvents trgDocumentos_M00 As SUControls.SUMenu
    Public WithEvents trgDocumentos_M01 As SUControls.SUMenu
    Public trgDocumentos_L01 As SUControls.SUGridLayout
    Public trgDocumentos_L01C01 As SUControls.SUGridColumn
    Public trgDocumentos_L01C01V01 As SUControls.SUGridVListItem
    Public trgDocumentos_L01C01V02 As SUControls.SUGridVListItem
    Public trgDocumentos_L01C01V03 As SUControls.SUGridVListItem
    Public trgDocumentos_L01C02 As SUControls.SUGridColumn
    Public trgDocumentos_L01C03 As SUControls.SUGridColumn
    Public trgDocumentos_L01C04 As SUControls.SUGridColumn
    Public trgDocumentos_L01C05 As SUControls.SUGridColumn
    Public trgDocumentos_L01C06 As SUControls.SUGridColumn
    Public trgDocumentos_L01C07 As SUControls.SUGridColumn
    Public trgDocumentos_L01C08 As SUControls.SUGridColumn
    Public trgDocumentos_L01C09 As SUControls.SUGridColumn
    Public trgDocumentos_L01C10 As SUControls.SUGridColumn
    Public trgDocumentos_L01C11 As SUControls.SUGridColumn
    Public WithEvents cmdSelecionaArquivo As SUControls.SUCommonDialog
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents lblDocumento As SUControls.SULabel
End Class
