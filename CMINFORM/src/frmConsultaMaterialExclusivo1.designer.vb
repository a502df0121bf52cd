<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmConsultaMaterialExclusivo1
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of Torravo.CM.clrConsultaMaterialExclusivo1)

    'System.Windows.Forms.Form overrides dispose to clean up the component list.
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

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TrgMaterialExclusivo_L01_Temp As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim TrgMaterialExclusivo_L01_C01_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TrgMaterialExclusivo_L01_C02_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TrgMaterialExclusivo_L01_C03_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SbbButtonBar_B01_Temp As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbbButtonBar_B02_Temp As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaMaterialExclusivo1))
        Me.trgMaterialExclusivo = New SUControls.SUGrid()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.lbldsMaterial = New SUControls.SULabel()
        CType(Me.trgMaterialExclusivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TrgMaterialExclusivo
        '
        Me.trgMaterialExclusivo.AutoRedraw = True
        Me.trgMaterialExclusivo.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterialExclusivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterialExclusivo.HelpContextID = 303040000
        Me.trgMaterialExclusivo.KeyPreview = True
        TrgMaterialExclusivo_L01_C01_Temp.Alignment = SUControls.SUGridAlignment.General
        TrgMaterialExclusivo_L01_C01_Temp.HeaderAlign = SUControls.SUGridAlignment.General
        TrgMaterialExclusivo_L01_C01_Temp.Length = 0
        TrgMaterialExclusivo_L01_C01_Temp.Scrollbar = SUControls.SUGridScrollBar.sbNone
        TrgMaterialExclusivo_L01_C01_Temp.Visible = False
        TrgMaterialExclusivo_L01_C01_Temp.VListStyle = 0
        TrgMaterialExclusivo_L01_C01_Temp.Width = 0
        TrgMaterialExclusivo_L01_C01_Temp.ZeroIsValid = False
        TrgMaterialExclusivo_L01_C02_Temp.Alignment = SUControls.SUGridAlignment.General
        TrgMaterialExclusivo_L01_C02_Temp.Header = "Órgão"
        TrgMaterialExclusivo_L01_C02_Temp.HeaderAlign = SUControls.SUGridAlignment.General
        TrgMaterialExclusivo_L01_C02_Temp.Length = 0
        TrgMaterialExclusivo_L01_C02_Temp.Scrollbar = SUControls.SUGridScrollBar.sbNone
        TrgMaterialExclusivo_L01_C02_Temp.VListStyle = 0
        TrgMaterialExclusivo_L01_C02_Temp.Width = 43
        TrgMaterialExclusivo_L01_C02_Temp.ZeroIsValid = False
        TrgMaterialExclusivo_L01_C03_Temp.Alignment = SUControls.SUGridAlignment.General
        TrgMaterialExclusivo_L01_C03_Temp.Header = "Material"
        TrgMaterialExclusivo_L01_C03_Temp.HeaderAlign = SUControls.SUGridAlignment.General
        TrgMaterialExclusivo_L01_C03_Temp.Length = 0
        TrgMaterialExclusivo_L01_C03_Temp.Scrollbar = SUControls.SUGridScrollBar.sbNone
        TrgMaterialExclusivo_L01_C03_Temp.VListStyle = 0
        TrgMaterialExclusivo_L01_C03_Temp.Width = 30
        TrgMaterialExclusivo_L01_C03_Temp.ZeroIsValid = False
        TrgMaterialExclusivo_L01_Temp.Columns.Add(TrgMaterialExclusivo_L01_C01_Temp)
        TrgMaterialExclusivo_L01_Temp.Columns.Add(TrgMaterialExclusivo_L01_C02_Temp)
        TrgMaterialExclusivo_L01_Temp.Columns.Add(TrgMaterialExclusivo_L01_C03_Temp)
        Me.trgMaterialExclusivo.Layouts.Add(TrgMaterialExclusivo_L01_Temp)
        Me.trgMaterialExclusivo.LineInsertType = SUControls.SUGridLineInsertType.End
        Me.trgMaterialExclusivo.Location = New System.Drawing.Point(4, 67)
        Me.trgMaterialExclusivo.Name = "trgMaterialExclusivo"
        Me.trgMaterialExclusivo.RemoveEmptyRowOnExit = True
        Me.trgMaterialExclusivo.Size = New System.Drawing.Size(549, 262)
        Me.trgMaterialExclusivo.TabIndex = 1
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.String
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 303040001
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(16, 43)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(122, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBar_B01_Temp.AccessKey = "O"
        SbbButtonBar_B01_Temp.Default = True
        SbbButtonBar_B01_Temp.Text = "Consulta"
        SbbButtonBar_B02_Temp.AccessKey = "L"
        SbbButtonBar_B02_Temp.CausesValidation = False
        SbbButtonBar_B02_Temp.Default = True
        SbbButtonBar_B02_Temp.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_B01_Temp)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_B02_Temp)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(559, 39)
        Me.sbbButtonBar.TabIndex = 2
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(140, 47)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(407, 13)
        Me.lbldsMaterial.TabIndex = 3
        '
        'frmConsultaMaterialExclusivo1
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(559, 341)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgMaterialExclusivo)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.lbldsMaterial)
        Me.HelpContextID = 303040000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(48, 258)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaMaterialExclusivo1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Produtos Exclusivos"
        CType(Me.trgMaterialExclusivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    'Required by the Windows Form Designer

    Public WithEvents trgMaterialExclusivo As SUControls.SUGrid
    Public trgMaterialExclusivo_L01 As SUControls.SUGridLayout
    Public trgMaterialExclusivo_L01C01 As SUControls.SUGridColumn
    Public trgMaterialExclusivo_L01C02 As SUControls.SUGridColumn
    Public trgMaterialExclusivo_L01C03 As SUControls.SUGridColumn
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents lbldsMaterial As SUControls.SULabel
End Class
