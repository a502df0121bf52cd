<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaHistoricoPreco
    Inherits SUControls.SUForm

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
        Me.components = New System.ComponentModel.Container
        Dim tlbColumnLayout As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaHistoricoPreco))
        Me.chkBloqueado = New SUControls.SUCheckBox
        Me.Frame3D6 = New SUControls.SUFrame
        Me.chkTipoProduto1 = New SUControls.SUCheckBox
        Me.chkTipoProduto0 = New SUControls.SUCheckBox
        Me.chkTipoProduto2 = New SUControls.SUCheckBox
        Me.fraConsulta = New SUControls.SUFrame
        Me.trgMovimento = New SUControls.SUGrid
        Me.Frame3D1 = New SUControls.SUFrame
        Me.mskcdFornecedor = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.fraPeriodo = New SUControls.SUFrame
        Me.mskdtFim = New SUControls.SUMask
        Me.mskdtInicio = New SUControls.SUMask
        Me.Frame3D6.SuspendLayout()
        Me.fraConsulta.SuspendLayout()
        CType(Me.trgMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraPeriodo.SuspendLayout()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(633, 112)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(119, 21)
        Me.chkBloqueado.TabIndex = 3
        Me.chkBloqueado.Text = "I&ncluir Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(4, 37)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(153, 105)
        Me.Frame3D6.TabIndex = 0
        Me.Frame3D6.TabStop = False
        Me.Frame3D6.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 6
        Me.chkTipoProduto1.Location = New System.Drawing.Point(6, 52)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(126, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 5
        Me.chkTipoProduto0.Location = New System.Drawing.Point(6, 26)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(141, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 7
        Me.chkTipoProduto2.Location = New System.Drawing.Point(6, 78)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(126, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'fraConsulta
        '
        Me.fraConsulta.BackColor = System.Drawing.SystemColors.Control
        Me.fraConsulta.Controls.Add(Me.trgMovimento)
        Me.fraConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraConsulta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraConsulta.Location = New System.Drawing.Point(4, 143)
        Me.fraConsulta.Name = "fraConsulta"
        Me.fraConsulta.Size = New System.Drawing.Size(748, 197)
        Me.fraConsulta.TabIndex = 4
        Me.fraConsulta.TabStop = False
        '
        'trgMovimento
        '
        Me.trgMovimento.AutoRedraw = True
        Me.trgMovimento.DataMode = SUControls.SUGridDataMode.Bound
        Me.trgMovimento.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMovimento.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn1.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn1.Field = "tpMaterial"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn1.Length = 0
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn1.Visible = False
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 0
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn2.FetchAttributes = True
        SuGridColumn2.Header = "Tipo Produto"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Length = 0
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 13
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn3.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn3.Field = "daMaterial"
        SuGridColumn3.Header = "Produto"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 30
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn4.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn4.Field = "dtMovimento"
        SuGridColumn4.Header = "Data"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 12
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn5.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn5.Field = "nmFantasia"
        SuGridColumn5.Header = "Fornecedor"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn5.Length = 0
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 38
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn6.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn6.Field = "nrDocumento"
        SuGridColumn6.Header = "Nº da Nota"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn6.Length = 0
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 14
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn7.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn7.Field = "nrSerie"
        SuGridColumn7.Header = "Nº Série"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn7.Length = 0
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 9
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn8.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn8.Field = "sgUnidadeMedida"
        SuGridColumn8.Header = "Unid."
        SuGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn8.Length = 0
        SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 5
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn9.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn9.DataType = SUControls.SUGridColumnDataType.Number
        SuGridColumn9.Field = "qtdeComprada"
        SuGridColumn9.Header = "Quantidade"
        SuGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn9.Length = 0
        SuGridColumn9.Mask = "#,##0.00"
        SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn10.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn10.DataType = SUControls.SUGridColumnDataType.Number
        SuGridColumn10.Field = "vlCustoItem"
        SuGridColumn10.Header = "Preço Unitário"
        SuGridColumn10.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn10.Length = 0
        SuGridColumn10.Mask = "#,##0.0000"
        SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn11.ColumnType = SUControls.SUGridColumnType.Normal
        SuGridColumn11.DataType = SUControls.SUGridColumnDataType.Number
        SuGridColumn11.Field = "vlTotal"
        SuGridColumn11.Header = "Valor Total"
        SuGridColumn11.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn11.Length = 0
        SuGridColumn11.Mask = "#,##0.00"
        SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.ZeroIsValid = False
        tlbColumnLayout.Columns.Add(SuGridColumn1)
        tlbColumnLayout.Columns.Add(SuGridColumn2)
        tlbColumnLayout.Columns.Add(SuGridColumn3)
        tlbColumnLayout.Columns.Add(SuGridColumn4)
        tlbColumnLayout.Columns.Add(SuGridColumn5)
        tlbColumnLayout.Columns.Add(SuGridColumn6)
        tlbColumnLayout.Columns.Add(SuGridColumn7)
        tlbColumnLayout.Columns.Add(SuGridColumn8)
        tlbColumnLayout.Columns.Add(SuGridColumn9)
        tlbColumnLayout.Columns.Add(SuGridColumn10)
        tlbColumnLayout.Columns.Add(SuGridColumn11)
        Me.trgMovimento.Layouts.Add(tlbColumnLayout)
        Me.trgMovimento.LineInsertType = SUControls.SUGridLineInsertType.InsertBlankLine
        Me.trgMovimento.Location = New System.Drawing.Point(4, 12)
        Me.trgMovimento.Name = "trgMovimento"
        Me.trgMovimento.RemoveEmptyRowOnExit = True
        Me.trgMovimento.Size = New System.Drawing.Size(738, 178)
        Me.trgMovimento.TabIndex = 9
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskcdFornecedor)
        Me.Frame3D1.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(161, 37)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(591, 61)
        Me.Frame3D1.TabIndex = 1
        Me.Frame3D1.TabStop = False
        '
        'mskcdFornecedor
        '
        Me.mskcdFornecedor.Caption = "Fornecedor:"
        Me.mskcdFornecedor.ConsiderNullAsZero = False
        Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdFornecedor.DescriptionLength = 38
        Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedor.HelpButton = True
        Me.mskcdFornecedor.HelpContextID = 2
        Me.mskcdFornecedor.KeyPreview = True
        Me.mskcdFornecedor.Location = New System.Drawing.Point(8, 36)
        Me.mskcdFornecedor.Mask = "#####"
        Me.mskcdFornecedor.Name = "mskcdFornecedor"
        Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdFornecedor.Size = New System.Drawing.Size(577, 20)
        Me.mskcdFornecedor.TabIndex = 1
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdMaterial.DescriptionLength = 38
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 1
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(28, 10)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(557, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "O"
        SuButtonBarButton1.[Default] = True
        SuButtonBarButton1.Text = "Consulta"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.[Default] = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(764, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'fraPeriodo
        '
        Me.fraPeriodo.BackColor = System.Drawing.SystemColors.Control
        Me.fraPeriodo.Controls.Add(Me.mskdtFim)
        Me.fraPeriodo.Controls.Add(Me.mskdtInicio)
        Me.fraPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPeriodo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPeriodo.Location = New System.Drawing.Point(161, 98)
        Me.fraPeriodo.Name = "fraPeriodo"
        Me.fraPeriodo.Size = New System.Drawing.Size(261, 45)
        Me.fraPeriodo.TabIndex = 2
        Me.fraPeriodo.TabStop = False
        Me.fraPeriodo.Text = "Período"
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 4
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(136, 20)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtFim.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFim.TabIndex = 1
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 3
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(8, 20)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtInicio.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicio.TabIndex = 0
        '
        'frmConsultaHistoricoPreco
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(764, 351)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkBloqueado)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.fraConsulta)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.fraPeriodo)
        Me.HelpContextID = 303050000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(52, 84)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaHistoricoPreco"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Histórico de Preços"
        Me.Frame3D6.ResumeLayout(False)
        Me.fraConsulta.ResumeLayout(False)
        CType(Me.trgMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraPeriodo.ResumeLayout(False)
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkBloqueado As SUControls.SUCheckBox
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents fraConsulta As SUControls.SUFrame
    Public WithEvents trgMovimento As SUControls.SUGrid
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskcdFornecedor As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents fraPeriodo As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
End Class
