<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaMovimentoMaterial
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrConsultaMovimentoMaterial)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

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
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
    Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem
    Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn
    Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
    Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaMovimentoMaterial))
    Me.fraConsulta = New SUControls.SUFrame
    Me.trgMovimento = New SUControls.SUGrid
    Me.Frame3D1 = New SUControls.SUFrame
    Me.mskcdMaterial = New SUControls.SUMask
    Me.sbbButtonBar = New SUControls.SUButtonBar
    Me.fraPeriodo = New SUControls.SUFrame
    Me.mskdtFim = New SUControls.SUMask
    Me.mskdtInicio = New SUControls.SUMask
    Me.fraVisualizar = New SUControls.SUFrame
    Me.cboAlmoxarifado = New SUControls.SUComboBox
    Me.fraConsulta.SuspendLayout()
    CType(Me.trgMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Frame3D1.SuspendLayout()
    CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraPeriodo.SuspendLayout()
    CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraVisualizar.SuspendLayout()
    Me.SuspendLayout()
    '
    'fraConsulta
    '
    Me.fraConsulta.BackColor = System.Drawing.SystemColors.Control
    Me.fraConsulta.Controls.Add(Me.trgMovimento)
    Me.fraConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraConsulta.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraConsulta.Location = New System.Drawing.Point(4, 119)
    Me.fraConsulta.Name = "fraConsulta"
    Me.fraConsulta.Size = New System.Drawing.Size(1149, 469)
    Me.fraConsulta.TabIndex = 8
    Me.fraConsulta.TabStop = False
    '
    'trgMovimento
    '
    Me.trgMovimento.AutoRedraw = True
    Me.trgMovimento.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
    Me.trgMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.trgMovimento.KeyPreview = True
    SUGridColumn1.Alignment = SUControls.SUGridAlignment.GridLeft
    SUGridColumn1.ColumnType = SUControls.SUGridColumnType.GridData
    SUGridColumn1.Header = "Data"
    SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.GridLeft
    SUGridColumn1.Length = 0
    SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn1.VListStyle = 0
    SUGridColumn1.Width = 10
    SUGridColumn1.ZeroIsValid = False
    SUGridColumn2.Alignment = SUControls.SUGridAlignment.GridLeft
    SUGridColumn2.DataType = SUControls.SUGridColumnDataType.GridNumeric
    SUGridColumn2.FetchAttributes = True
    SUGridColumn2.Header = "Operação"
    SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.GridLeft
    SUGridColumn2.Length = 0
    SUGridColumn2.Mask = "#########.00"
    SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridVListItem1.Data = "N 9,2"
    SUGridVListItem1.Text = "N 9,2"
    SUGridColumn2.VList.Add(SUGridVListItem1)
    SUGridColumn2.VListDefault = 1
    SUGridColumn2.VListStyle = 0
    SUGridColumn2.Width = 24
    SUGridColumn2.ZeroIsValid = False
    SUGridColumn3.Alignment = SUControls.SUGridAlignment.GridLeft
    SUGridColumn3.FetchAttributes = True
    SUGridColumn3.Header = "Nº Documento"
    SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.GridLeft
    SUGridColumn3.Length = 0
    SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn3.ToolTipType = SUControls.SUGridToolTipType.Auto
    SUGridColumn3.VListStyle = 0
    SUGridColumn3.Width = 19
    SUGridColumn3.ZeroIsValid = False
    SUGridColumn4.Alignment = SUControls.SUGridAlignment.GridLeft
    SUGridColumn4.FetchAttributes = True
    SUGridColumn4.Header = "Requisitante/Fornecedor/Almoxarifado"
    SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.GridLeft
    SUGridColumn4.Length = 0
    SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn4.ToolTipType = SUControls.SUGridToolTipType.Auto
    SUGridColumn4.VListStyle = 0
    SUGridColumn4.Width = 34
    SUGridColumn4.ZeroIsValid = False
    SUGridColumn5.Alignment = SUControls.SUGridAlignment.GridLeft
    SUGridColumn5.FetchAttributes = True
    SUGridColumn5.Header = "Material"
    SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.GridLeft
    SUGridColumn5.Length = 0
    SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn5.ToolTipType = SUControls.SUGridToolTipType.Auto
    SUGridColumn5.VListStyle = 0
    SUGridColumn5.Width = 31
    SUGridColumn5.ZeroIsValid = False
    SUGridColumn6.Alignment = SUControls.SUGridAlignment.GridLeft
    SUGridColumn6.FetchAttributes = True
    SUGridColumn6.Header = "Unid."
    SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.GridLeft
    SUGridColumn6.Length = 0
    SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn6.VListStyle = 0
    SUGridColumn6.Width = 5
    SUGridColumn6.ZeroIsValid = False
    SUGridColumn7.Alignment = SUControls.SUGridAlignment.GridRight
    SUGridColumn7.DataType = SUControls.SUGridColumnDataType.GridNumeric
    SUGridColumn7.FetchAttributes = True
    SUGridColumn7.Header = "Quantidade"
    SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.GridRight
    SUGridColumn7.Length = 0
    SUGridColumn7.Mask = "#,##0.00"
    SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn7.VListStyle = 0
    SUGridColumn7.Width = 14
    SUGridColumn7.ZeroIsValid = False
    SUGridColumn8.FetchAttributes = True
    SUGridColumn8.Header = "E/S"
    SUGridColumn8.Length = 0
    SUGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn8.VListStyle = 0
    SUGridColumn8.Width = 4
    SUGridColumn8.ZeroIsValid = False
    SUGridColumn9.Alignment = SUControls.SUGridAlignment.GridRight
    SUGridColumn9.DataType = SUControls.SUGridColumnDataType.GridNumeric
    SUGridColumn9.FetchAttributes = True
    SUGridColumn9.Header = "Valor"
    SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.GridRight
    SUGridColumn9.Length = 0
    SUGridColumn9.Mask = "#,##0.00"
    SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn9.VListStyle = 0
    SUGridColumn9.Width = 19
    SUGridColumn9.ZeroIsValid = False
    SUGridColumn10.Alignment = SUControls.SUGridAlignment.GridRight
    SUGridColumn10.ColumnType = SUControls.SUGridColumnType.GridData
    SUGridColumn10.DataType = SUControls.SUGridColumnDataType.GridNumeric
    SUGridColumn10.Header = "Custo do Item"
    SUGridColumn10.HeaderAlign = SUControls.SUGridAlignment.GridRight
    SUGridColumn10.Length = 0
    SUGridColumn10.Mask = "#,##0.0000"
    SUGridColumn10.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn10.VListStyle = 0
    SUGridColumn10.Width = 18
    SUGridColumn10.ZeroIsValid = False
    SUGridColumn11.Alignment = SUControls.SUGridAlignment.GridRight
    SUGridColumn11.DataType = SUControls.SUGridColumnDataType.GridNumeric
    SUGridColumn11.Editable = True
    SUGridColumn11.Header = "Saldo pós Movimentação"
    SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.GridRight
    SUGridColumn11.Length = 0
    SUGridColumn11.Mask = "#,##0.00"
    SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
    SUGridColumn11.VListStyle = 0
    SUGridColumn11.Width = 21
    SUGridColumn11.ZeroIsValid = False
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
    Me.trgMovimento.Layouts.Add(SUGridLayout1)
    Me.trgMovimento.LineInsertType = SUControls.SUGridLineInsertType.BeforeCurrentLine
    Me.trgMovimento.Location = New System.Drawing.Point(4, 8)
    Me.trgMovimento.Name = "trgMovimento"
    Me.trgMovimento.RemoveEmptyRowOnExit = True
    Me.trgMovimento.Size = New System.Drawing.Size(1137, 448)
    Me.trgMovimento.TabIndex = 1
    '
    'Frame3D1
    '
    Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame3D1.Controls.Add(Me.mskcdMaterial)
    Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame3D1.Location = New System.Drawing.Point(4, 35)
    Me.Frame3D1.Name = "Frame3D1"
    Me.Frame3D1.Size = New System.Drawing.Size(1145, 33)
    Me.Frame3D1.TabIndex = 5
    Me.Frame3D1.TabStop = False
    '
    'mskcdMaterial
    '
    Me.mskcdMaterial.Caption = "Material:"
    Me.mskcdMaterial.ConsiderNullAsZero = False
    Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.GridNumeric
    Me.mskcdMaterial.DescriptionLength = 80
    Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskcdMaterial.HelpButton = True
    Me.mskcdMaterial.HelpContextID = 304080001
    Me.mskcdMaterial.KeyPreview = True
    Me.mskcdMaterial.Location = New System.Drawing.Point(12, 10)
    Me.mskcdMaterial.Mask = "######"
    Me.mskcdMaterial.Name = "mskcdMaterial"
    Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Vertical
    Me.mskcdMaterial.Size = New System.Drawing.Size(1009, 20)
    Me.mskcdMaterial.TabIndex = 0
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
    Me.sbbButtonBar.Size = New System.Drawing.Size(1158, 39)
    Me.sbbButtonBar.TabIndex = 1
    '
    'fraPeriodo
    '
    Me.fraPeriodo.BackColor = System.Drawing.SystemColors.Control
    Me.fraPeriodo.Controls.Add(Me.mskdtFim)
    Me.fraPeriodo.Controls.Add(Me.mskdtInicio)
    Me.fraPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraPeriodo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraPeriodo.Location = New System.Drawing.Point(4, 67)
    Me.fraPeriodo.Name = "fraPeriodo"
    Me.fraPeriodo.Size = New System.Drawing.Size(329, 49)
    Me.fraPeriodo.TabIndex = 6
    Me.fraPeriodo.TabStop = False
    Me.fraPeriodo.Text = "Período"
    '
    'mskdtFim
    '
    Me.mskdtFim.Caption = "Até:"
    Me.mskdtFim.ConsiderNullAsZero = False
    Me.mskdtFim.DataType = SUControls.SUMaskDataType.GridDate
    Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskdtFim.HelpContextID = 304080004
    Me.mskdtFim.KeyPreview = True
    Me.mskdtFim.Location = New System.Drawing.Point(172, 20)
    Me.mskdtFim.Mask = "DD/MM/YYYY"
    Me.mskdtFim.Name = "mskdtFim"
    Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.Vertical
    Me.mskdtFim.Size = New System.Drawing.Size(109, 20)
    Me.mskdtFim.TabIndex = 3
    '
    'mskdtInicio
    '
    Me.mskdtInicio.Caption = "De:"
    Me.mskdtInicio.ConsiderNullAsZero = False
    Me.mskdtInicio.DataType = SUControls.SUMaskDataType.GridDate
    Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskdtInicio.HelpContextID = 304080002
    Me.mskdtInicio.KeyPreview = True
    Me.mskdtInicio.Location = New System.Drawing.Point(32, 20)
    Me.mskdtInicio.Mask = "DD/MM/YYYY"
    Me.mskdtInicio.Name = "mskdtInicio"
    Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.Vertical
    Me.mskdtInicio.Size = New System.Drawing.Size(109, 20)
    Me.mskdtInicio.TabIndex = 2
    '
    'fraVisualizar
    '
    Me.fraVisualizar.BackColor = System.Drawing.SystemColors.Control
    Me.fraVisualizar.Controls.Add(Me.cboAlmoxarifado)
    Me.fraVisualizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraVisualizar.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraVisualizar.Location = New System.Drawing.Point(344, 67)
    Me.fraVisualizar.Name = "fraVisualizar"
    Me.fraVisualizar.Size = New System.Drawing.Size(806, 49)
    Me.fraVisualizar.TabIndex = 7
    Me.fraVisualizar.TabStop = False
    Me.fraVisualizar.Text = "Almoxarifados"
    '
    'cboAlmoxarifado
    '
    Me.cboAlmoxarifado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cboAlmoxarifado.HelpContextID = 304080003
    Me.cboAlmoxarifado.Location = New System.Drawing.Point(20, 20)
    Me.cboAlmoxarifado.Name = "cboAlmoxarifado"
    Me.cboAlmoxarifado.Size = New System.Drawing.Size(433, 21)
    Me.cboAlmoxarifado.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
    Me.cboAlmoxarifado.TabIndex = 4
    '
    'frmConsultaMovimentoMaterial
    '
    Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
    Me.CancelButton = Me.sbbButtonBar
    Me.ClientSize = New System.Drawing.Size(1158, 591)
    Me.Controls.Add(Me.sbbButtonBar)
    Me.Controls.Add(Me.fraConsulta)
    Me.Controls.Add(Me.Frame3D1)
    Me.Controls.Add(Me.fraPeriodo)
    Me.Controls.Add(Me.fraVisualizar)
    Me.HelpContextID = 304080000
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(215, 102)
    Me.MDIChild = True
    Me.Name = "frmConsultaMovimentoMaterial"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Movimento por Material"
    Me.fraConsulta.ResumeLayout(False)
    CType(Me.trgMovimento, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Frame3D1.ResumeLayout(False)
    CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraPeriodo.ResumeLayout(False)
    CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraVisualizar.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
    Public WithEvents fraConsulta As SUControls.SUFrame
    Public WithEvents trgMovimento As SUControls.SUGrid
    Public trgMovimento_L01 As SUControls.SUGridLayout
    Public trgMovimento_L01C01 As SUControls.SUGridColumn
    Public trgMovimento_L01C02 As SUControls.SUGridColumn
    Public trgMovimento_L01C02V01 As SUControls.SUGridVListItem
    Public trgMovimento_L01C03 As SUControls.SUGridColumn
    Public trgMovimento_L01C04 As SUControls.SUGridColumn
    Public trgMovimento_L01C05 As SUControls.SUGridColumn
    Public trgMovimento_L01C06 As SUControls.SUGridColumn
    Public trgMovimento_L01C07 As SUControls.SUGridColumn
    Public trgMovimento_L01C08 As SUControls.SUGridColumn
    Public trgMovimento_L01C09 As SUControls.SUGridColumn
    Public trgMovimento_L01C10 As SUControls.SUGridColumn
    Public trgMovimento_L01C11 As SUControls.SUGridColumn
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents fraPeriodo As SUControls.SUFrame
    Public WithEvents mskdtFim As SUControls.SUMask
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents fraVisualizar As SUControls.SUFrame
    Public WithEvents cboAlmoxarifado As SUControls.SUComboBox
End Class
