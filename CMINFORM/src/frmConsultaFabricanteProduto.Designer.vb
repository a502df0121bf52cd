<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaFabricanteProduto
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
        Me.components = New System.ComponentModel.Container
        Dim btnConsulta As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim btnLimpa As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim lytFabricanteProduto As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim colCdFabricante As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colDsFabricante As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colCdMaterial As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim colDaMaterial As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Me.mskcdFabricante = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.trgFabricanteProduto = New SUControls.SUGrid
        Me.optOrdem0 = New SUControls.SUOptionButton
        Me.optOrdem1 = New SUControls.SUOptionButton
        Me.optOrdem2 = New SUControls.SUOptionButton
        Me.optOrdem3 = New SUControls.SUOptionButton
        Me.SSFrame1 = New SUControls.SUFrame
        CType(Me.mskcdFabricante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgFabricanteProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSFrame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mskcdFabricante
        '
        Me.mskcdFabricante.Caption = "Fabricante:"
        Me.mskcdFabricante.ConsiderNullAsZero = False
        Me.mskcdFabricante.DataType = SUControls.SUMaskDataType.Codigo
        Me.mskcdFabricante.DescriptionLength = 41
        Me.mskcdFabricante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFabricante.HelpButton = True
        Me.mskcdFabricante.HelpContextID = 1
        Me.mskcdFabricante.KeyPreview = True
        Me.mskcdFabricante.Location = New System.Drawing.Point(8, 44)
        Me.mskcdFabricante.Mask = "#####"
        Me.mskcdFabricante.Name = "mskcdFabricante"
        Me.mskcdFabricante.Size = New System.Drawing.Size(589, 21)
        Me.mskcdFabricante.TabIndex = 0
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Codigo
        Me.mskcdMaterial.DescriptionLength = 40
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 2
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(24, 72)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(574, 20)
        Me.mskcdMaterial.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        btnConsulta.AccessKey = "O"
        btnConsulta.Default = True
        btnConsulta.Text = "Consulta"
        btnLimpa.AccessKey = "L"
        btnLimpa.CausesValidation = False
        btnLimpa.Default = True
        btnLimpa.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(btnConsulta)
        Me.sbbButtonBar.Buttons.Add(btnLimpa)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(604, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'trgFabricanteProduto
        '
        Me.trgFabricanteProduto.AutoRedraw = True
        Me.trgFabricanteProduto.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgFabricanteProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgFabricanteProduto.HelpContextID = 4
        Me.trgFabricanteProduto.KeyPreview = True
        colCdFabricante.Alignment = SUControls.SUGridAlignment.Left
        colCdFabricante.ColumnType = SUControls.SUGridColumnType.Normal
        colCdFabricante.DataType = SUControls.SUGridColumnDataType.Codigo
        colCdFabricante.Field = "cdFabricante"
        colCdFabricante.Header = "Fabricante"
        colCdFabricante.HeaderAlign = SUControls.SUGridAlignment.Left
        colCdFabricante.Mask = "#####"
        colCdFabricante.Scrollbar = SUControls.SUGridScrollBar.None
        colCdFabricante.VListStyle = 0
        colCdFabricante.Width = 10
        colCdFabricante.ZeroIsValid = False
        colDsFabricante.Alignment = SUControls.SUGridAlignment.Left
        colDsFabricante.ColumnType = SUControls.SUGridColumnType.Normal
        colDsFabricante.Field = "dsFabricante"
        colDsFabricante.Header = "Nome do Fabricante"
        colDsFabricante.HeaderAlign = SUControls.SUGridAlignment.Left
        colDsFabricante.Scrollbar = SUControls.SUGridScrollBar.None
        colDsFabricante.VListStyle = 0
        colDsFabricante.Width = 30
        colDsFabricante.ZeroIsValid = False
        colCdMaterial.Alignment = SUControls.SUGridAlignment.Left
        colCdMaterial.ColumnType = SUControls.SUGridColumnType.Normal
        colCdMaterial.Field = "cdMaterial"
        colCdMaterial.Header = "Produto"
        colCdMaterial.HeaderAlign = SUControls.SUGridAlignment.Left
        colCdMaterial.Mask = "######"
        colCdMaterial.Scrollbar = SUControls.SUGridScrollBar.None
        colCdMaterial.VListStyle = 0
        colCdMaterial.Width = 20
        colCdMaterial.ZeroIsValid = False
        colDaMaterial.Alignment = SUControls.SUGridAlignment.Left
        colDaMaterial.ColumnType = SUControls.SUGridColumnType.Normal
        colDaMaterial.Field = "daMaterial"
        colDaMaterial.Header = "Descrição do Produto"
        colDaMaterial.HeaderAlign = SUControls.SUGridAlignment.Left
        colDaMaterial.Scrollbar = SUControls.SUGridScrollBar.None
        colDaMaterial.VListStyle = 0
        colDaMaterial.Width = 20
        colDaMaterial.ZeroIsValid = False
        lytFabricanteProduto.Columns.Add(colCdFabricante)
        lytFabricanteProduto.Columns.Add(colDsFabricante)
        lytFabricanteProduto.Columns.Add(colCdMaterial)
        lytFabricanteProduto.Columns.Add(colDaMaterial)
        Me.trgFabricanteProduto.Layouts.Add(lytFabricanteProduto)
        Me.trgFabricanteProduto.LineInsertType = SUControls.SUGridLineInsertType.Always
        Me.trgFabricanteProduto.Location = New System.Drawing.Point(8, 176)
        Me.trgFabricanteProduto.Name = "trgFabricanteProduto"
        Me.trgFabricanteProduto.RemoveEmptyRowOnExit = True
        Me.trgFabricanteProduto.Size = New System.Drawing.Size(589, 160)
        Me.trgFabricanteProduto.TabIndex = 8
        '
        'optOrdem0
        '
        Me.optOrdem0.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem0.Checked = True
        Me.optOrdem0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdem0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem0.HelpContextID = 3
        Me.optOrdem0.Location = New System.Drawing.Point(8, 20)
        Me.optOrdem0.Name = "optOrdem0"
        Me.optOrdem0.Size = New System.Drawing.Size(131, 18)
        Me.optOrdem0.TabIndex = 2
        Me.optOrdem0.TabStop = True
        Me.optOrdem0.Text = "Código do &Fabricante"
        Me.optOrdem0.UseVisualStyleBackColor = False
        '
        'optOrdem1
        '
        Me.optOrdem1.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdem1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem1.HelpContextID = 3
        Me.optOrdem1.Location = New System.Drawing.Point(8, 40)
        Me.optOrdem1.Name = "optOrdem1"
        Me.optOrdem1.Size = New System.Drawing.Size(131, 18)
        Me.optOrdem1.TabIndex = 3
        Me.optOrdem1.TabStop = True
        Me.optOrdem1.Text = "Nome do Fa&bricante"
        Me.optOrdem1.UseVisualStyleBackColor = False
        '
        'optOrdem2
        '
        Me.optOrdem2.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdem2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem2.HelpContextID = 3
        Me.optOrdem2.Location = New System.Drawing.Point(148, 20)
        Me.optOrdem2.Name = "optOrdem2"
        Me.optOrdem2.Size = New System.Drawing.Size(147, 18)
        Me.optOrdem2.TabIndex = 4
        Me.optOrdem2.TabStop = True
        Me.optOrdem2.Text = "Código do &Produto"
        Me.optOrdem2.UseVisualStyleBackColor = False
        '
        'optOrdem3
        '
        Me.optOrdem3.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdem3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem3.HelpContextID = 3
        Me.optOrdem3.Location = New System.Drawing.Point(148, 40)
        Me.optOrdem3.Name = "optOrdem3"
        Me.optOrdem3.Size = New System.Drawing.Size(131, 18)
        Me.optOrdem3.TabIndex = 5
        Me.optOrdem3.TabStop = True
        Me.optOrdem3.Text = "Nome do Pro&duto"
        Me.optOrdem3.UseVisualStyleBackColor = False
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.Controls.Add(Me.optOrdem3)
        Me.SSFrame1.Controls.Add(Me.optOrdem2)
        Me.SSFrame1.Controls.Add(Me.optOrdem1)
        Me.SSFrame1.Controls.Add(Me.optOrdem0)
        Me.SSFrame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSFrame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame1.Location = New System.Drawing.Point(72, 98)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(297, 67)
        Me.SSFrame1.TabIndex = 6
        Me.SSFrame1.TabStop = False
        Me.SSFrame1.Text = "Ordenar por:"
        '
        'frmConsultaFabricanteProduto
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(604, 345)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.SSFrame1)
        Me.Controls.Add(Me.mskcdFabricante)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.trgFabricanteProduto)
        Me.HelpContextID = 411000000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(0, 4)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaFabricanteProduto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Fabricante por Produto"
        CType(Me.mskcdFabricante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgFabricanteProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSFrame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskcdFabricante As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents trgFabricanteProduto As SUControls.SUGrid
    Public trgFabricanteProduto_L01 As SUControls.SUGridLayout
    Public trgFabricanteProduto_L01C01 As SUControls.SUGridColumn
    Public trgFabricanteProduto_L01C02 As SUControls.SUGridColumn
    Public trgFabricanteProduto_L01C03 As SUControls.SUGridColumn
    Public trgFabricanteProduto_L01C04 As SUControls.SUGridColumn
    Public WithEvents optOrdem0 As SUControls.SUOptionButton
    Public WithEvents optOrdem1 As SUControls.SUOptionButton
    Public WithEvents optOrdem2 As SUControls.SUOptionButton
    Public WithEvents optOrdem3 As SUControls.SUOptionButton
    Public WithEvents SSFrame1 As SUControls.SUFrame
End Class
