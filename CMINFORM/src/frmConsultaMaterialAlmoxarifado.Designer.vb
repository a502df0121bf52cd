<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmConsultaMaterialAlmoxarifado
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrConsultaMaterialAlmoxarifado)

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TrgMaterialAlmoxarifado_L01_Temp As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim TrgMaterialAlmoxarifado_L01_C01_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TrgMaterialAlmoxarifado_L01_C02_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TrgMaterialAlmoxarifado_L01_C03_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TrgMaterialAlmoxarifado_L01_C04_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TrgMaterialAlmoxarifado_L01_C05_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TrgMaterialAlmoxarifado_L01_C06_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TrgMaterialAlmoxarifado_L01_C07_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim TrgMaterialAlmoxarifado_L01_C08_Temp As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SbbButtonBar_B01_Temp As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbbButtonBar_B02_Temp As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.trgMaterialAlmoxarifado = New SUControls.SUGrid()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.lbldaMaterial = New SUControls.SULabel()
        CType(Me.trgMaterialAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trgMaterialAlmoxarifado
        '
        Me.trgMaterialAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterialAlmoxarifado.KeyPreview = True
        TrgMaterialAlmoxarifado_L01_C01_Temp.Visible = False
        TrgMaterialAlmoxarifado_L01_C01_Temp.Width = 0
        TrgMaterialAlmoxarifado_L01_C02_Temp.Header = "Material"
        TrgMaterialAlmoxarifado_L01_C02_Temp.Width = 30
        TrgMaterialAlmoxarifado_L01_C03_Temp.Header = "Un."
        TrgMaterialAlmoxarifado_L01_C03_Temp.Width = 6
        TrgMaterialAlmoxarifado_L01_C04_Temp.Header = "UG"
        TrgMaterialAlmoxarifado_L01_C04_Temp.Width = 6
        TrgMaterialAlmoxarifado_L01_C05_Temp.Header = "Almoxarifado"
        TrgMaterialAlmoxarifado_L01_C05_Temp.Width = 30
        TrgMaterialAlmoxarifado_L01_C06_Temp.Header = "Quantidade"
        TrgMaterialAlmoxarifado_L01_C06_Temp.Width = 14
        TrgMaterialAlmoxarifado_L01_C07_Temp.Header = "Valor"
        TrgMaterialAlmoxarifado_L01_C07_Temp.Width = 14
        TrgMaterialAlmoxarifado_L01_C08_Temp.Header = "Custo Médio"
        TrgMaterialAlmoxarifado_L01_C08_Temp.Width = 14
        TrgMaterialAlmoxarifado_L01_Temp.Columns.Add(TrgMaterialAlmoxarifado_L01_C01_Temp)
        TrgMaterialAlmoxarifado_L01_Temp.Columns.Add(TrgMaterialAlmoxarifado_L01_C02_Temp)
        TrgMaterialAlmoxarifado_L01_Temp.Columns.Add(TrgMaterialAlmoxarifado_L01_C03_Temp)
        TrgMaterialAlmoxarifado_L01_Temp.Columns.Add(TrgMaterialAlmoxarifado_L01_C04_Temp)
        TrgMaterialAlmoxarifado_L01_Temp.Columns.Add(TrgMaterialAlmoxarifado_L01_C05_Temp)
        TrgMaterialAlmoxarifado_L01_Temp.Columns.Add(TrgMaterialAlmoxarifado_L01_C06_Temp)
        TrgMaterialAlmoxarifado_L01_Temp.Columns.Add(TrgMaterialAlmoxarifado_L01_C07_Temp)
        TrgMaterialAlmoxarifado_L01_Temp.Columns.Add(TrgMaterialAlmoxarifado_L01_C08_Temp)
        Me.trgMaterialAlmoxarifado.Layouts.Add(TrgMaterialAlmoxarifado_L01_Temp)
        Me.trgMaterialAlmoxarifado.Location = New System.Drawing.Point(4, 67)
        Me.trgMaterialAlmoxarifado.Name = "trgMaterialAlmoxarifado"
        Me.trgMaterialAlmoxarifado.Size = New System.Drawing.Size(700, 262)
        Me.trgMaterialAlmoxarifado.TabIndex = 1
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.String
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(16, 43)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Size = New System.Drawing.Size(122, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        SbbButtonBar_B01_Temp.AccessKey = "O"
        SbbButtonBar_B01_Temp.Default = True
        SbbButtonBar_B01_Temp.Text = "Consulta"
        SbbButtonBar_B02_Temp.AccessKey = "L"
        SbbButtonBar_B02_Temp.CausesValidation = False
        SbbButtonBar_B02_Temp.Default = True
        SbbButtonBar_B02_Temp.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_B01_Temp)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_B02_Temp)
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(710, 39)
        Me.sbbButtonBar.TabIndex = 2
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.Location = New System.Drawing.Point(140, 47)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(560, 13)
        Me.lbldaMaterial.TabIndex = 3
        '
        'frmConsultaMaterialAlmoxarifado
        '
        Me.ClientSize = New System.Drawing.Size(710, 341)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgMaterialAlmoxarifado)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.lbldaMaterial)
        Me.KeyPreview = True
        Me.MDIChild = True
        Me.Name = "frmConsultaMaterialAlmoxarifado"
        Me.Text = "Consulta de Material por Almoxarifado"
        CType(Me.trgMaterialAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents trgMaterialAlmoxarifado As SUControls.SUGrid
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents lbldaMaterial As SUControls.SULabel
End Class
