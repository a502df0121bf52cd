<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmControleEstoque
    Inherits SUControls.SUForm

#Region " Windows Form Designer generated code "

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public trgMaterial_L01C06 As SUControls.SUGridColumn

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SUGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.mskcdProduto = New SUControls.SUMask
        Me.lblProduto = New SUControls.SULabel
        Me.SuTab1 = New SUControls.SUTab
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.trgMaterial = New SUControls.SUGrid
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.trgParametrosMensais = New SUControls.SUGrid
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SuTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuTab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.trgParametrosMensais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = Global.Microsoft.VisualBasic.ChrW(71)
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = Global.Microsoft.VisualBasic.ChrW(69)
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton3.AccessKey = Global.Microsoft.VisualBasic.ChrW(76)
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(724, 39)
        Me.sbbButtonBar.TabIndex = 2
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Caption = "Código:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(12, 48)
        Me.mskcdProduto.Mask = "&&&&&&&&&&&&&&"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskcdProduto.Size = New System.Drawing.Size(177, 20)
        Me.mskcdProduto.TabIndex = 0
        '
        'lblProduto
        '
        Me.lblProduto.BackColor = System.Drawing.SystemColors.Control
        Me.lblProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProduto.Location = New System.Drawing.Point(204, 52)
        Me.lblProduto.Name = "lblProduto"
        Me.lblProduto.Size = New System.Drawing.Size(397, 13)
        Me.lblProduto.TabIndex = 3
        '
        'SuTab1
        '
        Me.SuTab1.Controls.Add(Me.TabPage1)
        Me.SuTab1.Controls.Add(Me.TabPage2)
        Me.SuTab1.Location = New System.Drawing.Point(0, 74)
        Me.SuTab1.Name = "SuTab1"
        Me.SuTab1.SelectedIndex = 0
        Me.SuTab1.Size = New System.Drawing.Size(724, 185)
        Me.SuTab1.Tab = 0
        Me.SuTab1.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.SuTab1.TabIndex = 4
        Me.SuTab1.TabMaxWidth = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.trgMaterial)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(716, 159)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Por quantidade"
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.BackColor = System.Drawing.Color.White
        Me.trgMaterial.Editable = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.InsertEmptyRowOnEnter = True
        Me.trgMaterial.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.suCenter
        SUGridColumn1.DataType = SUControls.SUGridColumnDataType.suShort
        SUGridColumn1.Editable = True
        SUGridColumn1.Header = "Almoxarifado"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.suCenter
        SUGridColumn1.HelpButton = True
        SUGridColumn1.LeaveIfEmpty = True
        SUGridColumn1.Length = CType(0, Short)
        SUGridColumn1.Mask = "#####"
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 12
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.suLeft
        SUGridColumn2.Header = "Descrição do Almoxarifado"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.suLeft
        SUGridColumn2.Mask = "&&&&&"
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 45
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.suCenter
        SUGridColumn3.DataType = SUControls.SUGridColumnDataType.suShort
        SUGridColumn3.Editable = True
        SUGridColumn3.Header = "Quant.Máxima"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.suCenter
        SUGridColumn3.Length = CType(0, Short)
        SUGridColumn3.Mask = "########"
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 14
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.suCenter
        SUGridColumn4.DataType = SUControls.SUGridColumnDataType.suShort
        SUGridColumn4.Editable = True
        SUGridColumn4.Header = "Quant.Média"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.suCenter
        SUGridColumn4.Length = CType(0, Short)
        SUGridColumn4.Mask = "########"
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 14
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.suCenter
        SUGridColumn5.DataType = SUControls.SUGridColumnDataType.suShort
        SUGridColumn5.Editable = True
        SUGridColumn5.Header = "Quant.Mínima"
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.suCenter
        SUGridColumn5.Length = CType(0, Short)
        SUGridColumn5.Mask = "########"
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 14
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.suCenter
        SUGridColumn6.DataType = SUControls.SUGridColumnDataType.suShort
        SUGridColumn6.Editable = True
        SUGridColumn6.Header = "%Reposição"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.suCenter
        SUGridColumn6.Length = CType(0, Short)
        SUGridColumn6.Mask = "###"
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 8
        SUGridColumn6.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        SUGridLayout1.Columns.Add(SUGridColumn6)
        Me.trgMaterial.Layouts.Add(SUGridLayout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.suInsertRow
        Me.trgMaterial.Location = New System.Drawing.Point(8, 8)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.Size = New System.Drawing.Size(700, 142)
        Me.trgMaterial.TabIndex = 2
        Me.trgMaterial.UserLayout = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.Transparent
        Me.TabPage2.Controls.Add(Me.trgParametrosMensais)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(716, 159)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Por consumo mensal"
        '
        'trgParametrosMensais
        '
        Me.trgParametrosMensais.AutoRedraw = True
        Me.trgParametrosMensais.BackColor = System.Drawing.Color.White
        Me.trgParametrosMensais.Editable = True
        Me.trgParametrosMensais.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgParametrosMensais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgParametrosMensais.InsertEmptyRowOnEnter = True
        Me.trgParametrosMensais.KeyPreview = True
        SUGridColumn9.Alignment = SUControls.SUGridAlignment.suCenter
        SUGridColumn9.DataType = SUControls.SUGridColumnDataType.suShort
        SUGridColumn9.Editable = True
        SUGridColumn9.Header = "Almoxarifado"
        SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.suCenter
        SUGridColumn9.HelpButton = True
        SUGridColumn9.LeaveIfEmpty = True
        SUGridColumn9.Length = CType(0, Short)
        SUGridColumn9.Mask = "#####"
        SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn9.VListStyle = 0
        SUGridColumn9.Width = 12
        SUGridColumn9.ZeroIsValid = False
        SUGridColumn10.Alignment = SUControls.SUGridAlignment.suLeft
        SUGridColumn10.Header = "Descrição do Almoxarifado"
        SUGridColumn10.HeaderAlign = SUControls.SUGridAlignment.suLeft
        SUGridColumn10.Mask = "&&&&&"
        SUGridColumn10.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn10.VListStyle = 0
        SUGridColumn10.Width = 38
        SUGridColumn10.ZeroIsValid = False
        SUGridColumn11.Alignment = SUControls.SUGridAlignment.suCenter
        SUGridColumn11.DataType = SUControls.SUGridColumnDataType.suShort
        SUGridColumn11.Editable = True
        SUGridColumn11.Header = "N° Meses Estoque Máx."
        SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.suCenter
        SUGridColumn11.Length = CType(0, Short)
        SUGridColumn11.Mask = "##"
        SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn11.VListStyle = 0
        SUGridColumn11.Width = 21
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.Alignment = SUControls.SUGridAlignment.suCenter
        SUGridColumn12.DataType = SUControls.SUGridColumnDataType.suShort
        SUGridColumn12.Editable = True
        SUGridColumn12.Header = "N° Meses Estoque Mín."
        SUGridColumn12.HeaderAlign = SUControls.SUGridAlignment.suCenter
        SUGridColumn12.Length = CType(0, Short)
        SUGridColumn12.Mask = "##"
        SUGridColumn12.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn12.VListStyle = 0
        SUGridColumn12.Width = 21
        SUGridColumn12.ZeroIsValid = False
        SUGridColumn13.Alignment = SUControls.SUGridAlignment.suCenter
        SUGridColumn13.DataType = SUControls.SUGridColumnDataType.suShort
        SUGridColumn13.Editable = True
        SUGridColumn13.Header = "N° Meses Cálc. Média"
        SUGridColumn13.HeaderAlign = SUControls.SUGridAlignment.suCenter
        SUGridColumn13.Length = CType(0, Short)
        SUGridColumn13.Mask = "##"
        SUGridColumn13.Scrollbar = SUControls.SUGridScrollBar.suScrollBarNone
        SUGridColumn13.VListStyle = 0
        SUGridColumn13.Width = 21
        SUGridColumn13.ZeroIsValid = False
        SUGridLayout2.Columns.Add(SUGridColumn9)
        SUGridLayout2.Columns.Add(SUGridColumn10)
        SUGridLayout2.Columns.Add(SUGridColumn11)
        SUGridLayout2.Columns.Add(SUGridColumn12)
        SUGridLayout2.Columns.Add(SUGridColumn13)
        Me.trgParametrosMensais.Layouts.Add(SUGridLayout2)
        Me.trgParametrosMensais.LineInsertType = SUControls.SUGridLineInsertType.suInsertRow
        Me.trgParametrosMensais.Location = New System.Drawing.Point(8, 8)
        Me.trgParametrosMensais.Name = "trgParametrosMensais"
        Me.trgParametrosMensais.Size = New System.Drawing.Size(700, 142)
        Me.trgParametrosMensais.TabIndex = 2
        Me.trgParametrosMensais.ToolTip1 = Me.ToolTip1
        Me.trgParametrosMensais.UserLayout = False
        '
        'FrmControleEstoque
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(724, 261)
        Me.Controls.Add(Me.SuTab1)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdProduto)
        Me.Controls.Add(Me.lblProduto)
        Me.HelpContextID = 991000100
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(43, 244)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "FrmControleEstoque"
        Me.ScaleHeight = 3915
        Me.ScaleMode = VBLibrary.VBRUN.ScaleModeConstants.vbUser
        Me.ScaleWidth = 12421.23!
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Parâmetros de Controle do Estoque"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SuTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuTab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.trgParametrosMensais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents lblProduto As SUControls.SULabel
    Friend WithEvents SuTab1 As SUControls.SUTab
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public WithEvents trgParametrosMensais As SUControls.SUGrid
#End Region

End Class
