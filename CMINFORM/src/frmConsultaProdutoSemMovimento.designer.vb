<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaProdutoSemMovimento
    Inherits SUControls.SUForm

#Region " Windows Form Designer Generated Code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        'CODEGEN: This procedure is required by the Windows Form Designer
        'Do not modify it using the code editor.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim trgMaterial_Layout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgMaterial_Layout1_Column1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_Layout1_Column2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_Layout1_Column3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_Layout1_Column4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgMaterial_Layout1_Column5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim sbbButtonBar_Botao1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_Botao2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaProdutoSemMovimento))
        Me.chkBloqueado = New SUControls.SUCheckBox()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.mskdtInicio = New SUControls.SUMask()
        Me.mskdtFim = New SUControls.SUMask()
        Me.Frame3D4.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D5.SuspendLayout()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D2.SuspendLayout()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(402, 173)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(117, 21)
        Me.chkBloqueado.TabIndex = 12
        Me.chkBloqueado.Text = "I&ncluir Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D4.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(4, 39)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(506, 65)
        Me.Frame3D4.TabIndex = 7
        Me.Frame3D4.TabStop = False
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Left_Justify
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Num_Aceita_Zero
        Me.mskcdAlmoxarifado.DescriptionLength = 30
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(26, 38)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(467, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left_Justify
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Num_Aceita_Zero
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(5, 15)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D5.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, 110)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(181, 79)
        Me.Frame3D5.TabIndex = 8
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 3
        Me.chkTipoProduto1.Location = New System.Drawing.Point(9, 40)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(126, 18)
        Me.chkTipoProduto1.TabIndex = 3
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 2
        Me.chkTipoProduto0.Location = New System.Drawing.Point(9, 18)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(149, 18)
        Me.chkTipoProduto0.TabIndex = 2
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 4
        Me.chkTipoProduto2.Location = New System.Drawing.Point(9, 60)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(111, 17)
        Me.chkTipoProduto2.TabIndex = 4
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        trgMaterial_Layout1_Column1.Alignment = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_Layout1_Column1.Field = "tpMaterial"
        trgMaterial_Layout1_Column1.Header = "tpMaterial"
        trgMaterial_Layout1_Column1.HeaderAlign = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_Layout1_Column1.Length = 0
        trgMaterial_Layout1_Column1.Scrollbar = SUControls.SUGridScrollBar.Both
        trgMaterial_Layout1_Column1.Visible = False
        trgMaterial_Layout1_Column1.VListStyle = 0
        trgMaterial_Layout1_Column1.Width = 0
        trgMaterial_Layout1_Column1.ZeroIsValid = False
        trgMaterial_Layout1_Column2.Alignment = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_Layout1_Column2.Field = "cdMaterial"
        trgMaterial_Layout1_Column2.Header = "Cód."
        trgMaterial_Layout1_Column2.Length = 0
        trgMaterial_Layout1_Column2.Scrollbar = SUControls.SUGridScrollBar.Both
        trgMaterial_Layout1_Column2.VListStyle = 0
        trgMaterial_Layout1_Column2.Width = 6
        trgMaterial_Layout1_Column2.ZeroIsValid = False
        trgMaterial_Layout1_Column3.Alignment = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_Layout1_Column3.Field = "dsMaterial"
        trgMaterial_Layout1_Column3.Header = "Produto"
        trgMaterial_Layout1_Column3.HeaderAlign = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_Layout1_Column3.Length = 0
        trgMaterial_Layout1_Column3.Scrollbar = SUControls.SUGridScrollBar.Both
        trgMaterial_Layout1_Column3.VListStyle = 0
        trgMaterial_Layout1_Column3.Width = 41
        trgMaterial_Layout1_Column3.ZeroIsValid = False
        trgMaterial_Layout1_Column4.Alignment = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_Layout1_Column4.Field = "dtUltimoMovimento"
        trgMaterial_Layout1_Column4.Header = "Último Movto"
        trgMaterial_Layout1_Column4.HeaderAlign = SUControls.SUGridAlignment.LeftJustify
        trgMaterial_Layout1_Column4.Length = 0
        trgMaterial_Layout1_Column4.Scrollbar = SUControls.SUGridScrollBar.Both
        trgMaterial_Layout1_Column4.VListStyle = 0
        trgMaterial_Layout1_Column4.Width = 12
        trgMaterial_Layout1_Column4.ZeroIsValid = False
        trgMaterial_Layout1_Column5.Alignment = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_Layout1_Column5.DataType = SUControls.SUGridColumnDataType.Currency
        trgMaterial_Layout1_Column5.Field = "vlUltimaCompra"
        trgMaterial_Layout1_Column5.Header = "Valor"
        trgMaterial_Layout1_Column5.HeaderAlign = SUControls.SUGridAlignment.CenterJustify
        trgMaterial_Layout1_Column5.Length = 0
        trgMaterial_Layout1_Column5.Mask = "#,##0.00"
        trgMaterial_Layout1_Column5.Scrollbar = SUControls.SUGridScrollBar.Both
        trgMaterial_Layout1_Column5.VListStyle = 0
        trgMaterial_Layout1_Column5.Width = 10
        trgMaterial_Layout1_Column5.ZeroIsValid = False
        trgMaterial_Layout1.Columns.Add(trgMaterial_Layout1_Column1)
        trgMaterial_Layout1.Columns.Add(trgMaterial_Layout1_Column2)
        trgMaterial_Layout1.Columns.Add(trgMaterial_Layout1_Column3)
        trgMaterial_Layout1.Columns.Add(trgMaterial_Layout1_Column4)
        trgMaterial_Layout1.Columns.Add(trgMaterial_Layout1_Column5)
        Me.trgMaterial.Layouts.Add(trgMaterial_Layout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.AlwaysAvailable
        Me.trgMaterial.Location = New System.Drawing.Point(4, 197)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(506, 304)
        Me.trgMaterial.TabIndex = 11
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_Botao1.AccessKey = "O"
        sbbButtonBar_Botao1.Default = True
        sbbButtonBar_Botao1.Text = "Consulta"
        sbbButtonBar_Botao2.AccessKey = "L"
        sbbButtonBar_Botao2.CausesValidation = False
        sbbButtonBar_Botao2.Default = True
        sbbButtonBar_Botao2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Botao1)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Botao2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(515, 39)
        Me.sbbButtonBar.TabIndex = 9
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.mskdtInicio)
        Me.Frame3D2.Controls.Add(Me.mskdtFim)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(192, 110)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(154, 79)
        Me.Frame3D2.TabIndex = 10
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Período"
        '
        'mskdtInicio
        '
        Me.mskdtInicio.Caption = "De:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = SUControls.SUMaskDataType.Date_
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.HelpContextID = 5
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(18, 22)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskdtInicio.Size = New System.Drawing.Size(101, 20)
        Me.mskdtInicio.TabIndex = 5
        '
        'mskdtFim
        '
        Me.mskdtFim.Caption = "Até:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = SUControls.SUMaskDataType.Date_
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.HelpContextID = 6
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(18, 48)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskdtFim.Size = New System.Drawing.Size(100, 20)
        Me.mskdtFim.TabIndex = 6
        '
        'frmConsultaProdutoSemMovimento
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(515, 513)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkBloqueado)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.trgMaterial)
        Me.Controls.Add(Me.Frame3D2)
        Me.HelpContextID = 303060000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(236, 93)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaProdutoSemMovimento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Produtos sem Movimentação"
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkBloqueado As SUControls.SUCheckBox
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents mskdtInicio As SUControls.SUMask
    Public WithEvents mskdtFim As SUControls.SUMask

#End Region

End Class
