<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaSaldoLocalFisico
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
        Dim SUGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem3 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUButtonBarButton11 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaSaldoLocalFisico))
        Me.trgSaldoLocalFisico = New SUControls.SUGrid()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.txtcdLocalFisico = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.lbldsLocalFisico = New SUControls.SULabel()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.trgSaldoLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D2.SuspendLayout()
        CType(Me.txtcdLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trgSaldoLocalFisico
        '
        Me.trgSaldoLocalFisico.AutoRedraw = True
        Me.trgSaldoLocalFisico.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgSaldoLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSaldoLocalFisico.KeyPreview = True
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn4.Visible = False
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 0
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn5.Header = "Local Físico"
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 57
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn6.Header = "Quantidade"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn6.Length = 0
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem2.Data = ""
        SUGridVListItem2.Text = "N 9,2"
        SUGridColumn6.VList.Add(SUGridVListItem2)
        SUGridColumn6.VListDefault = 1
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 18
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = SUControls.SUGridAlignment.Right
        SUGridColumn7.Header = "Valor"
        SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Right
        SUGridColumn7.Length = 0
        SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem3.Data = ""
        SUGridVListItem3.Text = "N 9,2"
        SUGridColumn7.VList.Add(SUGridVListItem3)
        SUGridColumn7.VListDefault = 1
        SUGridColumn7.VListStyle = 0
        SUGridColumn7.Width = 10
        SUGridColumn7.ZeroIsValid = False
        SUGridLayout2.Columns.Add(SUGridColumn4)
        SUGridLayout2.Columns.Add(SUGridColumn5)
        SUGridLayout2.Columns.Add(SUGridColumn6)
        SUGridLayout2.Columns.Add(SUGridColumn7)
        Me.trgSaldoLocalFisico.Layouts.Add(SUGridLayout2)
        Me.trgSaldoLocalFisico.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgSaldoLocalFisico.Location = New System.Drawing.Point(4, 161)
        Me.trgSaldoLocalFisico.Name = "trgSaldoLocalFisico"
        Me.trgSaldoLocalFisico.RemoveEmptyRowOnExit = True
        Me.trgSaldoLocalFisico.Size = New System.Drawing.Size(559, 178)
        Me.trgSaldoLocalFisico.TabIndex = 2
        Me.trgSaldoLocalFisico.TabStop = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.txtcdLocalFisico)
        Me.Frame3D2.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Frame3D2.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D2.Controls.Add(Me.mskUnidadeGestora)
        Me.Frame3D2.Controls.Add(Me.lbldsLocalFisico)
        Me.Frame3D2.Controls.Add(Me.lbldsAlmoxarifado)
        Me.Frame3D2.Controls.Add(Me.lbldaMaterial)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, 38)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(558, 117)
        Me.Frame3D2.TabIndex = 1
        Me.Frame3D2.TabStop = False
        '
        'txtcdLocalFisico
        '
        Me.txtcdLocalFisico.Caption = "Local Físico:"
        Me.txtcdLocalFisico.ConsiderNullAsZero = False
        Me.txtcdLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcdLocalFisico.HelpButton = True
        Me.txtcdLocalFisico.KeyPreview = True
        Me.txtcdLocalFisico.Location = New System.Drawing.Point(24, 87)
        Me.txtcdLocalFisico.MaxLength = 32767
        Me.txtcdLocalFisico.Name = "txtcdLocalFisico"
        Me.txtcdLocalFisico.Size = New System.Drawing.Size(227, 20)
        Me.txtcdLocalFisico.TabIndex = 3
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(24, 38)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(132, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(48, 62)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Automatic
        Me.mskcdMaterial.Size = New System.Drawing.Size(124, 20)
        Me.mskcdMaterial.TabIndex = 2
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(4, 14)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'lbldsLocalFisico
        '
        Me.lbldsLocalFisico.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsLocalFisico.Location = New System.Drawing.Point(254, 90)
        Me.lbldsLocalFisico.Name = "lbldsLocalFisico"
        Me.lbldsLocalFisico.Size = New System.Drawing.Size(294, 13)
        Me.lbldsLocalFisico.TabIndex = 6
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(162, 42)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(386, 13)
        Me.lbldsAlmoxarifado.TabIndex = 7
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(178, 66)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(369, 13)
        Me.lbldaMaterial.TabIndex = 8
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton11.AccessKey = "O"
        SUButtonBarButton11.Default = True
        SUButtonBarButton11.Text = "Consulta"
        SUButtonBarButton1.AccessKey = "L"
        SUButtonBarButton1.CausesValidation = False
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton11)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(567, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'frmConsultaSaldoLocalFisico
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(567, 343)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgSaldoLocalFisico)
        Me.Controls.Add(Me.Frame3D2)
        Me.HelpContextID = 302050000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(21, 49)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaSaldoLocalFisico"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Saldo por Local Físico"
        CType(Me.trgSaldoLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.txtcdLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents trgSaldoLocalFisico As SUControls.SUGrid
    Public trgSaldoLocalFisico_L01 As SUControls.SUGridLayout
    Public trgSaldoLocalFisico_L01C01 As SUControls.SUGridColumn
    Public trgSaldoLocalFisico_L01C02 As SUControls.SUGridColumn
    Public trgSaldoLocalFisico_L01C03 As SUControls.SUGridColumn
    Public trgSaldoLocalFisico_L01C03V01 As SUControls.SUGridVListItem
    Public trgSaldoLocalFisico_L01C04 As SUControls.SUGridColumn
    Public trgSaldoLocalFisico_L01C04V01 As SUControls.SUGridVListItem
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents txtcdLocalFisico As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lbldsLocalFisico As SUControls.SULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
End Class
