<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaMaterialVencimento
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
        Me.components = New System.ComponentModel.Container()
        Dim TComp5 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim TComp6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TComp7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TComp8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TComp9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TComp10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TComp11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TComp2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim TComp3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaMaterialVencimento))
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.chkBloqueado = New SUControls.SUCheckBox()
        Me.chkinVencido = New SUControls.SUCheckBox()
        Me.trgMaterialVencimento = New SUControls.SUGrid()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.optOrdem0 = New SUControls.SUOptionButton()
        Me.optOrdem1 = New SUControls.SUOptionButton()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.mskdtFim = New SUControls.SUMask()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Frame3D4.SuspendLayout
        CType(Me.trgMaterialVencimento,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Frame3D3.SuspendLayout
        Me.Frame3D2.SuspendLayout
        CType(Me.mskdtFim,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskdtInicio,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Frame3D1.SuspendLayout
        CType(Me.mskUnidadeGestora,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskcdAlmoxarifado,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskcdMaterial,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.chkBloqueado)
        Me.Frame3D4.Controls.Add(Me.chkinVencido)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(4, 134)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(235, 53)
        Me.Frame3D4.TabIndex = 1
        Me.Frame3D4.TabStop = false
        Me.Frame3D4.Text = "Listar"
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(11, 34)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(135, 18)
        Me.chkBloqueado.TabIndex = 1
        Me.chkBloqueado.Text = "Pro&dutos Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = false
        '
        'chkinVencido
        '
        Me.chkinVencido.BackColor = System.Drawing.SystemColors.Control
        Me.chkinVencido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkinVencido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinVencido.HelpContextID = 303030006
        Me.chkinVencido.Location = New System.Drawing.Point(11, 16)
        Me.chkinVencido.Name = "chkinVencido"
        Me.chkinVencido.Size = New System.Drawing.Size(125, 18)
        Me.chkinVencido.TabIndex = 0
        Me.chkinVencido.Text = "&Produtos Vencidos"
        Me.chkinVencido.UseVisualStyleBackColor = false
        '
        'trgMaterialVencimento
        '
        Me.trgMaterialVencimento.AutoRedraw = true
        Me.trgMaterialVencimento.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterialVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.trgMaterialVencimento.HelpContextID = 303030000
        Me.trgMaterialVencimento.KeyPreview = true
        TComp6.Alignment = SUControls.SUGridAlignment.Left
        TComp6.ColumnType = SUControls.SUGridColumnType.Valueless
        TComp6.Field = "dsAlmoxarifado"
        TComp6.Header = "Almoxarifado"
        TComp6.HeaderAlign = SUControls.SUGridAlignment.Left
        TComp6.Length = 0
        TComp6.Scrollbar = SUControls.SUGridScrollBar.Never
        TComp6.VListStyle = 0
        TComp6.Width = 23
        TComp6.ZeroIsValid = false
        TComp7.Alignment = SUControls.SUGridAlignment.Left
        TComp7.ColumnType = SUControls.SUGridColumnType.Valueless
        TComp7.Field = "daMaterial"
        TComp7.Header = "Produto"
        TComp7.HeaderAlign = SUControls.SUGridAlignment.Left
        TComp7.Length = 0
        TComp7.Scrollbar = SUControls.SUGridScrollBar.Never
        TComp7.VListStyle = 0
        TComp7.Width = 24
        TComp7.ZeroIsValid = false
        TComp8.Alignment = SUControls.SUGridAlignment.Left
        TComp8.FetchAttributes = true
        TComp8.Header = "Unid."
        TComp8.HeaderAlign = SUControls.SUGridAlignment.Left
        TComp8.Length = 0
        TComp8.Scrollbar = SUControls.SUGridScrollBar.Never
        TComp8.VListStyle = 0
        TComp8.Width = 5
        TComp8.ZeroIsValid = false
        TComp9.Alignment = SUControls.SUGridAlignment.Left
        TComp9.ColumnType = SUControls.SUGridColumnType.Valueless
        TComp9.Field = "nrLote"
        TComp9.Header = "Lote"
        TComp9.HeaderAlign = SUControls.SUGridAlignment.Left
        TComp9.Length = 0
        TComp9.Scrollbar = SUControls.SUGridScrollBar.Never
        TComp9.VListStyle = 0
        TComp9.Width = 40
        TComp9.ZeroIsValid = false
        TComp10.Alignment = SUControls.SUGridAlignment.Left
        TComp10.ColumnType = SUControls.SUGridColumnType.Valueless
        TComp10.Field = "dtValidade"
        TComp10.Header = "Validade"
        TComp10.HeaderAlign = SUControls.SUGridAlignment.Left
        TComp10.Length = 0
        TComp10.Scrollbar = SUControls.SUGridScrollBar.Never
        TComp10.VListStyle = 0
        TComp10.Width = 11
        TComp10.ZeroIsValid = false
        TComp11.Alignment = SUControls.SUGridAlignment.Right
        TComp11.ColumnType = SUControls.SUGridColumnType.Valueless
        TComp11.DataType = SUControls.SUGridColumnDataType.Numeric
        TComp11.Field = "sldQuantidade"
        TComp11.Header = "Quantidade"
        TComp11.HeaderAlign = SUControls.SUGridAlignment.Right
        TComp11.Length = 0
        TComp11.Mask = "#,##0.00"
        TComp11.Scrollbar = SUControls.SUGridScrollBar.Never
        TComp11.VListStyle = 0
        TComp11.Width = 13
        TComp11.ZeroIsValid = false
        TComp5.Columns.Add(TComp6)
        TComp5.Columns.Add(TComp7)
        TComp5.Columns.Add(TComp8)
        TComp5.Columns.Add(TComp9)
        TComp5.Columns.Add(TComp10)
        TComp5.Columns.Add(TComp11)
        Me.trgMaterialVencimento.Layouts.Add(TComp5)
        Me.trgMaterialVencimento.LineInsertType = SUControls.SUGridLineInsertType.line
        Me.trgMaterialVencimento.Location = New System.Drawing.Point(5, 192)
        Me.trgMaterialVencimento.Name = "trgMaterialVencimento"
        Me.trgMaterialVencimento.RemoveEmptyRowOnExit = true
        Me.trgMaterialVencimento.Size = New System.Drawing.Size(745, 160)
        Me.trgMaterialVencimento.TabIndex = 4
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.optOrdem0)
        Me.Frame3D3.Controls.Add(Me.optOrdem1)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(498, 134)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(252, 53)
        Me.Frame3D3.TabIndex = 3
        Me.Frame3D3.TabStop = false
        Me.Frame3D3.Text = "Ordem"
        '
        'optOrdem0
        '
        Me.optOrdem0.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optOrdem0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem0.HelpContextID = 303030004
        Me.optOrdem0.Location = New System.Drawing.Point(22, 24)
        Me.optOrdem0.Name = "optOrdem0"
        Me.optOrdem0.Size = New System.Drawing.Size(83, 18)
        Me.optOrdem0.TabIndex = 0
        Me.optOrdem0.TabStop = true
        Me.optOrdem0.Text = "&Numérica"
        Me.optOrdem0.UseVisualStyleBackColor = false
        '
        'optOrdem1
        '
        Me.optOrdem1.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optOrdem1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem1.HelpContextID = 303030004
        Me.optOrdem1.Location = New System.Drawing.Point(114, 24)
        Me.optOrdem1.Name = "optOrdem1"
        Me.optOrdem1.Size = New System.Drawing.Size(87, 18)
        Me.optOrdem1.TabIndex = 1
        Me.optOrdem1.TabStop = true
        Me.optOrdem1.Text = "Alfa&bética"
        Me.optOrdem1.UseVisualStyleBackColor = false
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.mskdtFim)
        Me.Frame3D2.Controls.Add(Me.mskdtInicio)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(250, 134)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(235, 53)
        Me.Frame3D2.TabIndex = 2
        Me.Frame3D2.TabStop = false
        Me.Frame3D2.Text = "Período"
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = false
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskdtFim.HelpContextID = 303030005
        Me.mskdtFim.KeyPreview = true
        Me.mskdtFim.Location = New System.Drawing.Point(122, 22)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtFim.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFim.TabIndex = 1
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = false
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskdtInicio.HelpContextID = 303030003
        Me.mskdtInicio.KeyPreview = true
        Me.mskdtInicio.Location = New System.Drawing.Point(6, 22)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtInicio.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicio.TabIndex = 0
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D1.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D1.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(12, 41)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(738, 89)
        Me.Frame3D1.TabIndex = 0
        Me.Frame3D1.TabStop = false
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = false
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskUnidadeGestora.DescriptionLength = 51
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskUnidadeGestora.HelpButton = true
        Me.mskUnidadeGestora.KeyPreview = true
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(10, 14)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(717, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = false
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.DescriptionLength = 50
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskcdAlmoxarifado.HelpButton = true
        Me.mskcdAlmoxarifado.HelpContextID = 303030001
        Me.mskcdAlmoxarifado.KeyPreview = true
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(30, 38)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(697, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = false
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.DescriptionLength = 49
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskcdMaterial.HelpButton = true
        Me.mskcdMaterial.HelpContextID = 303030002
        Me.mskcdMaterial.KeyPreview = true
        Me.mskcdMaterial.Location = New System.Drawing.Point(54, 64)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdMaterial.Size = New System.Drawing.Size(673, 20)
        Me.mskcdMaterial.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        TComp2.AccessKey = "O"
        TComp2.Default = true
        TComp2.Text = "Consulta"
        TComp3.AccessKey = "L"
        TComp3.CausesValidation = false
        TComp3.Default = true
        TComp3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(TComp2)
        Me.sbbButtonBar.Buttons.Add(TComp3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.sbbButtonBar.KeyPreview = true
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(755, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'frmConsultaMaterialVencimento
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(755, 360)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.trgMaterialVencimento)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.Frame3D1)
        Me.HelpContextID = 303030000
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(231, 186)
        Me.MaxButton = false
        Me.MDIChild = true
        Me.Name = "frmConsultaMaterialVencimento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Validade de Produtos"
        Me.Frame3D4.ResumeLayout(false)
        CType(Me.trgMaterialVencimento,System.ComponentModel.ISupportInitialize).EndInit
        Me.Frame3D3.ResumeLayout(false)
        Me.Frame3D2.ResumeLayout(false)
        CType(Me.mskdtFim,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskdtInicio,System.ComponentModel.ISupportInitialize).EndInit
        Me.Frame3D1.ResumeLayout(false)
        CType(Me.mskUnidadeGestora,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskcdAlmoxarifado,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskcdMaterial,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents chkBloqueado As SUControls.SUCheckBox
    Public WithEvents chkinVencido As SUControls.SUCheckBox
    Public WithEvents trgMaterialVencimento As SUControls.SUGrid
    Public trgMaterialVencimento_L01 As SUControls.SUGridLayout
    Public trgMaterialVencimento_L01C01 As SUControls.SUGridColumn
    Public trgMaterialVencimento_L01C02 As SUControls.SUGridColumn
    Public trgMaterialVencimento_L01C03 As SUControls.SUGridColumn
    Public trgMaterialVencimento_L01C04 As SUControls.SUGridColumn
    Public trgMaterialVencimento_L01C05 As SUControls.SUGridColumn
    Public trgMaterialVencimento_L01C06 As SUControls.SUGridColumn
    Public trgMaterialVencimento_L01C07 As SUControls.SUGridColumn
    Public trgMaterialVencimento_L01C08 As SUControls.SUGridColumn
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents optOrdem0 As SUControls.SUOptionButton
    Public WithEvents optOrdem1 As SUControls.SUOptionButton
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
End Class
