<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaMaterialFornecedor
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

    'Exigido pelo Windows Form Designer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaMaterialFornecedor))
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.datMaterialFornecedor = New SUControls.SUData()
        Me.trgMaterialFornecedor = New SUControls.SUGrid()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.lbldsMaterial = New SUControls.SULabel()
        Me.Frame3D5.SuspendLayout()
        CType(Me.datMaterialFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterialFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, 38)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(157, 81)
        Me.Frame3D5.TabIndex = 4
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 3
        Me.chkTipoProduto1.Location = New System.Drawing.Point(7, 36)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(126, 18)
        Me.chkTipoProduto1.TabIndex = 2
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 2
        Me.chkTipoProduto0.Location = New System.Drawing.Point(7, 18)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(140, 18)
        Me.chkTipoProduto0.TabIndex = 1
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 4
        Me.chkTipoProduto2.Location = New System.Drawing.Point(7, 57)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(147, 18)
        Me.chkTipoProduto2.TabIndex = 3
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'datMaterialFornecedor
        '
        Me.datMaterialFornecedor.Align = CType(0, VBLibrary.VBRUN.AlignConstants)
        Me.datMaterialFornecedor.Caption = "Adodc"
        Me.datMaterialFornecedor.Connect = "Access 2000;"
        Me.datMaterialFornecedor.Location = New System.Drawing.Point(0, 343)
        Me.datMaterialFornecedor.MinimumSize = New System.Drawing.Size(100, 24)
        Me.datMaterialFornecedor.Name = "datMaterialFornecedor"
        Me.datMaterialFornecedor.ReadOnly = True
        Me.datMaterialFornecedor.RecordPointer = 0
        Me.datMaterialFornecedor.RefreshPending = True
        Me.datMaterialFornecedor.Size = New System.Drawing.Size(137, 24)
        Me.datMaterialFornecedor.TabIndex = 5
        Me.datMaterialFornecedor.ToolTipText = ""
        '
        'trgMaterialFornecedor
        '
        Me.trgMaterialFornecedor.AutoRedraw = True
        Me.trgMaterialFornecedor.FillStyle = CType(0, VBLibrary.VBRUN.FillStyleConstants)
        Me.trgMaterialFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterialFornecedor.KeyPreview = True
        SUGridColumn1.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn1.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn1.Field = "tpMaterial"
        SUGridColumn1.Header = "tpMaterial"
        SUGridColumn1.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn1.Visible = False
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 0
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn2.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn2.Field = "cdMaterial"
        SUGridColumn2.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn2.Length = 0
        SUGridColumn2.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn2.Visible = False
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 0
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn3.FetchAttributes = True
        SUGridColumn3.Header = "Produto"
        SUGridColumn3.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn3.Length = 0
        SUGridColumn3.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 33
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn4.ColumnType = CType(0, SUControls.SUGridColumnType)
        SUGridColumn4.Field = "cdFornecedor"
        SUGridColumn4.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn4.Visible = False
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 0
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn5.FetchAttributes = True
        SUGridColumn5.Header = "Fornecedor"
        SUGridColumn5.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 26
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = CType(0, SUControls.SUGridAlignment)
        SUGridColumn6.Editable = True
        SUGridColumn6.FetchAttributes = True
        SUGridColumn6.Header = "Última Compra"
        SUGridColumn6.HeaderAlign = CType(0, SUControls.SUGridAlignment)
        SUGridColumn6.Length = 0
        SUGridColumn6.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 12
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = CType(1, SUControls.SUGridAlignment)
        SUGridColumn7.DataType = CType(1, SUControls.SUGridColumnDataType)
        SUGridColumn7.FetchAttributes = True
        SUGridColumn7.Header = "Quantidade"
        SUGridColumn7.HeaderAlign = CType(1, SUControls.SUGridAlignment)
        SUGridColumn7.Length = 0
        SUGridColumn7.Mask = "#,##0.00"
        SUGridColumn7.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn7.VListStyle = 0
        SUGridColumn7.Width = 16
        SUGridColumn7.ZeroIsValid = False
        SUGridColumn8.Alignment = CType(1, SUControls.SUGridAlignment)
        SUGridColumn8.DataType = CType(1, SUControls.SUGridColumnDataType)
        SUGridColumn8.FetchAttributes = True
        SUGridColumn8.Header = "Valor"
        SUGridColumn8.HeaderAlign = CType(1, SUControls.SUGridAlignment)
        SUGridColumn8.Length = 0
        SUGridColumn8.Mask = "#,##0.00"
        SUGridColumn8.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn8.VListStyle = 0
        SUGridColumn8.Width = 12
        SUGridColumn8.ZeroIsValid = False
        SUGridColumn9.Alignment = CType(1, SUControls.SUGridAlignment)
        SUGridColumn9.DataType = CType(1, SUControls.SUGridColumnDataType)
        SUGridColumn9.FetchAttributes = True
        SUGridColumn9.Header = "Custo"
        SUGridColumn9.HeaderAlign = CType(1, SUControls.SUGridAlignment)
        SUGridColumn9.Length = 0
        SUGridColumn9.Mask = "#,##0.0000"
        SUGridColumn9.Scrollbar = CType(0, SUControls.SUGridScrollBar)
        SUGridColumn9.VListStyle = 0
        SUGridColumn9.Width = 12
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
        Me.trgMaterialFornecedor.Layouts.Add(SUGridLayout1)
        Me.trgMaterialFornecedor.LineInsertType = CType(0, SUControls.SUGridLineInsertType)
        Me.trgMaterialFornecedor.Location = New System.Drawing.Point(4, 136)
        Me.trgMaterialFornecedor.Name = "trgMaterialFornecedor"
        Me.trgMaterialFornecedor.RemoveEmptyRowOnExit = True
        Me.trgMaterialFornecedor.Size = New System.Drawing.Size(730, 196)
        Me.trgMaterialFornecedor.TabIndex = 5
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = CType(1, SUControls.SUMaskDataType)
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 1
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(180, 45)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = CType(4, SUControls.SUMaskScrollbars)
        Me.mskcdMaterial.Size = New System.Drawing.Size(124, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, VBLibrary.VBRUN.AlignConstants)
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "O"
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(746, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(225, 74)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(509, 13)
        Me.lbldsMaterial.TabIndex = 7
        '
        'frmConsultaMaterialFornecedor
        '
        Me.BorderStyle = CType(1, VBLibrary.VBRUN.FormBorderStyleConstants)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(746, 339)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.datMaterialFornecedor)
        Me.Controls.Add(Me.trgMaterialFornecedor)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.lbldsMaterial)
        Me.HelpContextID = 303020000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(239, 96)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaMaterialFornecedor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Fornecedor por Produto"
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.datMaterialFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterialFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents datMaterialFornecedor As SUControls.SUData
    Public WithEvents trgMaterialFornecedor As SUControls.SUGrid
    Public trgMaterialFornecedor_L01 As SUControls.SUGridLayout
    Public trgMaterialFornecedor_L01C01 As SUControls.SUGridColumn
    Public trgMaterialFornecedor_L01C02 As SUControls.SUGridColumn
    Public trgMaterialFornecedor_L01C03 As SUControls.SUGridColumn
    Public trgMaterialFornecedor_L01C04 As SUControls.SUGridColumn
    Public trgMaterialFornecedor_L01C05 As SUControls.SUGridColumn
    Public trgMaterialFornecedor_L01C06 As SUControls.SUGridColumn
    Public trgMaterialFornecedor_L01C07 As SUControls.SUGridColumn
    Public trgMaterialFornecedor_L01C08 As SUControls.SUGridColumn
    Public trgMaterialFornecedor_L01C09 As SUControls.SUGridColumn
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents lbldsMaterial As SUControls.SULabel
End Class
