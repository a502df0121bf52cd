<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaSugestaoCompra
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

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

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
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
        Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaSugestaoCompra))
        Me.chkBloqueado = New SUControls.SUCheckBox()
        Me.chkinEstoqueMinimo = New SUControls.SUCheckBox()
        Me.datSugestaoCompra = New SUControls.SUData()
        Me.trgSugestaoCompra = New SUControls.SUGrid()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        CType(Me.datSugestaoCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgSugestaoCompra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(492, 100)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(121, 18)
        Me.chkBloqueado.TabIndex = 6
        Me.chkBloqueado.Text = "I&ncluir Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'chkinEstoqueMinimo
        '
        Me.chkinEstoqueMinimo.BackColor = System.Drawing.SystemColors.Control
        Me.chkinEstoqueMinimo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinEstoqueMinimo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinEstoqueMinimo.HelpContextID = 307000002
        Me.chkinEstoqueMinimo.Location = New System.Drawing.Point(96, 100)
        Me.chkinEstoqueMinimo.Name = "chkinEstoqueMinimo"
        Me.chkinEstoqueMinimo.Size = New System.Drawing.Size(307, 18)
        Me.chkinEstoqueMinimo.TabIndex = 3
        Me.chkinEstoqueMinimo.Text = "Listar somente os materiais que possuem &estoque mínimo"
        Me.chkinEstoqueMinimo.UseVisualStyleBackColor = False
        Me.chkinEstoqueMinimo.Visible = False
        '
        'datSugestaoCompra
        '
        Me.datSugestaoCompra.Align = VBLibrary.VBRUN.AlignConstants.vbAlignNone
        Me.datSugestaoCompra.Caption = "Adodc"
        Me.datSugestaoCompra.Connect = "Access 2000;"
        Me.datSugestaoCompra.Location = New System.Drawing.Point(32, 327)
        Me.datSugestaoCompra.MinimumSize = New System.Drawing.Size(100, 24)
        Me.datSugestaoCompra.Name = "datSugestaoCompra"
        Me.datSugestaoCompra.RecordPointer = 0
        Me.datSugestaoCompra.RefreshPending = True
        Me.datSugestaoCompra.Size = New System.Drawing.Size(137, 24)
        Me.datSugestaoCompra.TabIndex = 7
        Me.datSugestaoCompra.ToolTipText = ""
        '
        'trgSugestaoCompra
        '
        Me.trgSugestaoCompra.AutoRedraw = True
        Me.trgSugestaoCompra.DataMode = SUControls.SUGridDataMode.Attribute
        Me.trgSugestaoCompra.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgSugestaoCompra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSugestaoCompra.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn1.ColumnType = SUControls.SUGridColumnType.Dual
        SUGridColumn1.Field = "cdUnidadeGestora"
        SUGridColumn1.Header = "Unidade Gestora"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn1.Mask = "&&&&&"
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn2.ColumnType = SUControls.SUGridColumnType.Dual
        SUGridColumn2.Field = "cdAlmoxarifado"
        SUGridColumn2.Header = "cdAlmoxarifado"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn2.Length = 0
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        SUGridColumn2.Visible = False
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 5
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn3.FetchAttributes = True
        SUGridColumn3.Header = "Almoxarifado"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn3.Length = 0
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 26
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn4.ColumnType = SUControls.SUGridColumnType.Dual
        SUGridColumn4.Field = "cdMaterial"
        SUGridColumn4.Header = "cdMaterial"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        SUGridColumn4.Visible = False
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 0
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn5.FetchAttributes = True
        SUGridColumn5.Header = "Material"
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 29
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn6.FetchAttributes = True
        SUGridColumn6.Header = "Unid."
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Use_DataType
        SUGridColumn6.Length = 0
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 5
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn7.ColumnType = SUControls.SUGridColumnType.Dual
        SUGridColumn7.DataType = SUControls.SUGridColumnDataType.N
        SUGridColumn7.Field = "sldQuantidade"
        SUGridColumn7.Header = "Saldo Atual"
        SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn7.Length = 0
        SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        SUGridColumn7.VListStyle = 0
        SUGridColumn7.Width = 16
        SUGridColumn7.ZeroIsValid = False
        SUGridColumn8.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn8.ColumnType = SUControls.SUGridColumnType.Dual
        SUGridColumn8.DataType = SUControls.SUGridColumnDataType.N
        SUGridColumn8.Field = "qtdeEstoqueMinimo"
        SUGridColumn8.Header = "Estoque Mínimo"
        SUGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn8.Length = 0
        SUGridColumn8.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        SUGridColumn8.VListStyle = 0
        SUGridColumn8.Width = 16
        SUGridColumn8.ZeroIsValid = False
        SUGridColumn9.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn9.ColumnType = SUControls.SUGridColumnType.Dual
        SUGridColumn9.DataType = SUControls.SUGridColumnDataType.N
        SUGridColumn9.Field = "Sugestao"
        SUGridColumn9.Header = "Sugestão de Compra"
        SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn9.Length = 0
        SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        SUGridColumn9.VListStyle = 0
        SUGridColumn9.Width = 16
        SUGridColumn9.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        SUGridLayout1.Columns.Add(SUGridColumn6)
        SUGridLayout1.Columns.Add(SUGridColumn7)
        SUGridLayout1.Columns.Add(SUGridColumn8)
        SUGridLayout1.Columns.Add(SUGridColumn9)
        Me.trgSugestaoCompra.Layouts.Add(SUGridLayout1)
        Me.trgSugestaoCompra.LineInsertType = SUControls.SUGridLineInsertType.Before
        Me.trgSugestaoCompra.Location = New System.Drawing.Point(4, 120)
        Me.trgSugestaoCompra.Name = "trgSugestaoCompra"
        Me.trgSugestaoCompra.RemoveEmptyRowOnExit = True
        Me.trgSugestaoCompra.Size = New System.Drawing.Size(791, 196)
        Me.trgSugestaoCompra.TabIndex = 2
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.N
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 307000001
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(22, 71)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(132, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(797, 39)
        Me.sbbButtonBar.TabIndex = 4
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.N
        Me.mskUnidadeGestora.DescriptionLength = 34
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(4, 46)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(532, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(162, 75)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(433, 13)
        Me.lbldsAlmoxarifado.TabIndex = 5
        '
        'frmConsultaSugestaoCompra
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(797, 321)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkBloqueado)
        Me.Controls.Add(Me.chkinEstoqueMinimo)
        Me.Controls.Add(Me.datSugestaoCompra)
        Me.Controls.Add(Me.trgSugestaoCompra)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.lbldsAlmoxarifado)
        Me.HelpContextID = 307000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(412, 79)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaSugestaoCompra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Sugestão de Compra"
        CType(Me.datSugestaoCompra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgSugestaoCompra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkBloqueado As SUControls.SUCheckBox
    Public WithEvents chkinEstoqueMinimo As SUControls.SUCheckBox
    Public WithEvents datSugestaoCompra As SUControls.SUData
    Public WithEvents trgSugestaoCompra As SUControls.SUGrid
    Public trgSugestaoCompra_L01 As SUControls.SUGridLayout
    Public trgSugestaoCompra_L01C01 As SUControls.SUGridColumn
    Public trgSugestaoCompra_L01C02 As SUControls.SUGridColumn
    Public trgSugestaoCompra_L01C03 As SUControls.SUGridColumn
    Public trgSugestaoCompra_L01C04 As SUControls.SUGridColumn
    Public trgSugestaoCompra_L01C05 As SUControls.SUGridColumn
    Public trgSugestaoCompra_L01C06 As SUControls.SUGridColumn
    Public trgSugestaoCompra_L01C07 As SUControls.SUGridColumn
    Public trgSugestaoCompra_L01C08 As SUControls.SUGridColumn
    Public trgSugestaoCompra_L01C09 As SUControls.SUGridColumn
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
End Class
