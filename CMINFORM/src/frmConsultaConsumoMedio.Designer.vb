<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaConsumoMedio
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
    Public optTipoProduto As VBLibrary.VB6ControlArray(Of SUControls.SUOptionButton)

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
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
        Dim SUGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaConsumoMedio))
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskcdProduto = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.mskdtFim = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.trgSaldoProduto = New SUControls.SUGrid()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D2.SuspendLayout()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgSaldoProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskcdClasseReduzido)
        Me.Frame3D1.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D1.Controls.Add(Me.mskcdProduto)
        Me.Frame3D1.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(132, 38)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(642, 127)
        Me.Frame3D1.TabIndex = 1
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Produto"
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.FixedLengthText
        Me.mskcdClasseReduzido.DescriptionLength = 37
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 6
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(26, 72)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(568, 20)
        Me.mskcdClasseReduzido.TabIndex = 2
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.FixedLengthText
        Me.mskcdAlmoxarifado.DescriptionLength = 40
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 4
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(29, 48)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(574, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskcdProduto.Caption = "Produto:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.FixedLengthText
        Me.mskcdProduto.DescriptionLength = 37
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 5
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(54, 98)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdProduto.Size = New System.Drawing.Size(541, 20)
        Me.mskcdProduto.TabIndex = 3
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.FixedLengthText
        Me.mskUnidadeGestora.DescriptionLength = 40
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(10, 21)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(593, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.mskdtInicio)
        Me.Frame3D2.Controls.Add(Me.mskdtFim)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(2, 38)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(124, 126)
        Me.Frame3D2.TabIndex = 0
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Período"
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.LocalDate
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 2
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(6, 27)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtInicio.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicio.TabIndex = 0
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.LocalDate
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 3
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(6, 58)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskdtFim.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFim.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(784, 39)
        Me.sbbButtonBar.TabIndex = 3
        '
        'trgSaldoProduto
        '
        Me.trgSaldoProduto.AutoRedraw = True
        Me.trgSaldoProduto.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgSaldoProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSaldoProduto.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn1.Visible = False
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 0
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn2.Header = "UG"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn2.Mask = "&&&&"
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn2.ToolTipType = SUControls.SUGridToolTipType.Cell
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 7
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn3.Header = "cdAlmoxarifado"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn3.Length = 0
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn3.Visible = False
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 5
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn4.Header = "Almoxarifado"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 19
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn5.Header = "Código"
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn5.Visible = False
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 10
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn6.Header = "Tipo Produto"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn6.Length = 0
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn6.Visible = False
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 12
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn7.Header = "Produto"
        SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn7.Length = 0
        SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn7.VListStyle = 0
        SUGridColumn7.Width = 30
        SUGridColumn7.ZeroIsValid = False
        SUGridColumn8.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn8.Header = "Unid."
        SUGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn8.Length = 0
        SUGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn8.VListStyle = 0
        SUGridColumn8.Width = 5
        SUGridColumn8.ZeroIsValid = False
        SUGridColumn9.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn9.Header = "Média Aritmética"
        SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn9.Length = 0
        SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn9.VListStyle = 0
        SUGridColumn9.ZeroIsValid = False
        SUGridColumn10.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn10.Header = "Média Ponderada"
        SUGridColumn10.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn10.Length = 0
        SUGridColumn10.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn10.VListStyle = 0
        SUGridColumn10.ZeroIsValid = False
        SUGridColumn11.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn11.DataType = SUControls.SUGridColumnDataType.Number
        SUGridColumn11.Header = "Estoque Atual"
        SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn11.Length = 0
        SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn11.VListStyle = 0
        SUGridColumn11.Width = 16
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn12.DataType = SUControls.SUGridColumnDataType.Number
        SUGridColumn12.Header = "Previsto"
        SUGridColumn12.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn12.Length = 0
        SUGridColumn12.Mask = "#,##0.00"
        SUGridColumn12.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn12.VListStyle = 0
        SUGridColumn12.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        SUGridLayout1.Columns.Add(SUGridColumn6)
        SUGridLayout1.Columns.Add(SUGridColumn7)
        SUGridLayout1.Columns.Add(SUGridColumn8)
        SUGridLayout1.Columns.Add(SUGridColumn9)
        SUGridLayout1.Columns.Add(SUGridColumn10)
        SUGridLayout1.Columns.Add(SUGridColumn11)
        SUGridLayout1.Columns.Add(SUGridColumn12)
        Me.trgSaldoProduto.Layouts.Add(SUGridLayout1)
        Me.trgSaldoProduto.LineInsertType = SUControls.SUGridLineInsertType.Normal
        Me.trgSaldoProduto.Location = New System.Drawing.Point(3, 170)
        Me.trgSaldoProduto.Name = "trgSaldoProduto"
        Me.trgSaldoProduto.RemoveEmptyRowOnExit = True
        Me.trgSaldoProduto.Size = New System.Drawing.Size(777, 196)
        Me.trgSaldoProduto.TabIndex = 2
        '
        'frmConsultaConsumoMedio
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(784, 377)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.trgSaldoProduto)
        Me.HelpContextID = 302060000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(145, 152)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaConsumoMedio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consumo Médio"
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgSaldoProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents trgSaldoProduto As SUControls.SUGrid
    Public trgSaldoProduto_L01 As SUControls.SUGridLayout
    Public trgSaldoProduto_L01C01 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C02 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C03 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C04 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C05 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C06 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C07 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C08 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C09 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C10 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C11 As SUControls.SUGridColumn
    Public trgSaldoProduto_L01C12 As SUControls.SUGridColumn
End Class
