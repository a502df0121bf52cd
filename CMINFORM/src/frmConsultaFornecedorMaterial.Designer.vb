<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaFornecedorMaterial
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
        Dim Layout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim Column1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Column9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim Button1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim Button2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaFornecedorMaterial))
        Me.chkBloqueado = New SUControls.SUCheckBox()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.trgFornecedorMaterial = New SUControls.SUGrid()
        Me.mskcdFornecedor = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.lblnmFornecedor = New SUControls.SULabel()
        Me.Frame3D5.SuspendLayout()
        CType(Me.trgFornecedorMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(566, 102)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(121, 19)
        Me.chkBloqueado.TabIndex = 3
        Me.chkBloqueado.Text = "I&ncluir Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, 48)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(161, 80)
        Me.Frame3D5.TabIndex = 1
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Tipo de Produto"
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 4
        Me.chkTipoProduto2.Location = New System.Drawing.Point(7, 56)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(152, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 2
        Me.chkTipoProduto0.Location = New System.Drawing.Point(7, 18)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(148, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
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
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'trgFornecedorMaterial
        '
        Me.trgFornecedorMaterial.AutoRedraw = True
        Me.trgFornecedorMaterial.DataMode = SUControls.SUGridDataMode.Grid
        Me.trgFornecedorMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgFornecedorMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgFornecedorMaterial.KeyPreview = True
        Column1.Alignment = SUControls.SUGridAlignment.Left
        Column1.ColumnType = SUControls.SUGridColumnType.Text
        Column1.Field = "tpMaterial"
        Column1.Header = "tpMaterial"
        Column1.HeaderAlign = SUControls.SUGridAlignment.Left
        Column1.Length = 0
        Column1.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        Column1.Visible = False
        Column1.VListStyle = 0
        Column1.Width = 0
        Column1.ZeroIsValid = False
        Column7.Alignment = SUControls.SUGridAlignment.Left
        Column7.ColumnType = SUControls.SUGridColumnType.Text
        Column7.Field = "cdFornecedor"
        Column7.HeaderAlign = SUControls.SUGridAlignment.Left
        Column7.Length = 0
        Column7.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        Column7.Visible = False
        Column7.VListStyle = 0
        Column7.ZeroIsValid = False
        Column2.Alignment = SUControls.SUGridAlignment.Left
        Column2.FetchAttributes = True
        Column2.Header = "Fornecedor"
        Column2.HeaderAlign = SUControls.SUGridAlignment.Left
        Column2.Length = 0
        Column2.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        Column2.VListStyle = 0
        Column2.Width = 26
        Column2.ZeroIsValid = False
        Column3.Alignment = SUControls.SUGridAlignment.Left
        Column3.ColumnType = SUControls.SUGridColumnType.Text
        Column3.Field = "cdMaterial"
        Column3.HeaderAlign = SUControls.SUGridAlignment.Left
        Column3.Length = 0
        Column3.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        Column3.Visible = False
        Column3.VListStyle = 0
        Column3.Width = 0
        Column3.ZeroIsValid = False
        Column4.Alignment = SUControls.SUGridAlignment.Left
        Column4.FetchAttributes = True
        Column4.Header = "Produto"
        Column4.HeaderAlign = SUControls.SUGridAlignment.Left
        Column4.Length = 0
        Column4.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        Column4.VListStyle = 0
        Column4.Width = 33
        Column4.ZeroIsValid = False
        Column8.Alignment = SUControls.SUGridAlignment.Left
        Column8.FetchAttributes = True
        Column8.Header = "Última Compra"
        Column8.HeaderAlign = SUControls.SUGridAlignment.Left
        Column8.Length = 0
        Column8.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        Column8.VListStyle = 0
        Column8.Width = 13
        Column8.ZeroIsValid = False
        Column5.Alignment = SUControls.SUGridAlignment.Right
        Column5.DataType = SUControls.SUGridColumnDataType.Numeric
        Column5.FetchAttributes = True
        Column5.Header = "Quantidade"
        Column5.HeaderAlign = SUControls.SUGridAlignment.Right
        Column5.Length = 0
        Column5.Mask = "#,##0.00"
        Column5.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        Column5.VListStyle = 0
        Column5.Width = 13
        Column5.ZeroIsValid = False
        Column6.Alignment = SUControls.SUGridAlignment.Right
        Column6.DataType = SUControls.SUGridColumnDataType.Numeric
        Column6.FetchAttributes = True
        Column6.Header = "Valor"
        Column6.HeaderAlign = SUControls.SUGridAlignment.Right
        Column6.Length = 0
        Column6.Mask = "#,##0.00"
        Column6.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        Column6.VListStyle = 0
        Column6.Width = 14
        Column6.ZeroIsValid = False
        Column9.Alignment = SUControls.SUGridAlignment.Right
        Column9.DataType = SUControls.SUGridColumnDataType.Numeric
        Column9.FetchAttributes = True
        Column9.Header = "Custo"
        Column9.HeaderAlign = SUControls.SUGridAlignment.Right
        Column9.Length = 0
        Column9.Mask = "#,##0.0000"
        Column9.Scrollbar = SUControls.SUGridScrollBar.Horizontal
        Column9.VListStyle = 0
        Column9.Width = 12
        Column9.ZeroIsValid = False
        Layout1.Columns.AddRange(New SUControls.SUGridColumn() {Column1, Column7, Column2, Column3, Column4, Column8, Column5, Column6, Column9})
        Me.trgFornecedorMaterial.Layouts.AddRange(New SUControls.SUGridLayout() {Layout1})
        Me.trgFornecedorMaterial.LineInsertType = SUControls.SUGridLineInsertType.ShiftDown
        Me.trgFornecedorMaterial.Location = New System.Drawing.Point(4, 140)
        Me.trgFornecedorMaterial.Name = "trgFornecedorMaterial"
        Me.trgFornecedorMaterial.RemoveEmptyRowOnExit = True
        Me.trgFornecedorMaterial.Size = New System.Drawing.Size(690, 196)
        Me.trgFornecedorMaterial.TabIndex = 4
        '
        'mskcdFornecedor
        '
        Me.mskcdFornecedor.Caption = "Fornecedor:"
        Me.mskcdFornecedor.ConsiderNullAsZero = False
        Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedor.HelpButton = True
        Me.mskcdFornecedor.HelpContextID = 1
        Me.mskcdFornecedor.KeyPreview = True
        Me.mskcdFornecedor.Location = New System.Drawing.Point(171, 48)
        Me.mskcdFornecedor.Mask = "#####"
        Me.mskcdFornecedor.Name = "mskcdFornecedor"
        Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdFornecedor.Size = New System.Drawing.Size(136, 20)
        Me.mskcdFornecedor.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        Button1.AccessKey = "O"
        Button1.Default = True
        Button1.Text = "Consulta"
        Button2.AccessKey = "L"
        Button2.CausesValidation = False
        Button2.Default = True
        Button2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(Button1)
        Me.sbbButtonBar.Buttons.Add(Button2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(699, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'lblnmFornecedor
        '
        Me.lblnmFornecedor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblnmFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmFornecedor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmFornecedor.Location = New System.Drawing.Point(236, 84)
        Me.lblnmFornecedor.Name = "lblnmFornecedor"
        Me.lblnmFornecedor.Size = New System.Drawing.Size(450, 13)
        Me.lblnmFornecedor.TabIndex = 2
        '
        'frmConsultaFornecedorMaterial
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(699, 338)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkBloqueado)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.trgFornecedorMaterial)
        Me.Controls.Add(Me.mskcdFornecedor)
        Me.Controls.Add(Me.lblnmFornecedor)
        Me.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.HelpContextID = 303010000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(234, 90)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaFornecedorMaterial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Produto por Fornecedor"
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.trgFornecedorMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkBloqueado As SUControls.SUCheckBox
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents trgFornecedorMaterial As SUControls.SUGrid
    Public WithEvents mskcdFornecedor As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents lblnmFornecedor As SUControls.SULabel
End Class
