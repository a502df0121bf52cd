<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaterialVencimento
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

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
        Me.components = New System.ComponentModel.Container
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.lbldaMaterial = New SUControls.SULabel
        Me.lblTipo = New SUControls.SULabel
        Me.txtTipo = New SUControls.SUMask
        Me.mskLote = New SUControls.SUMask
        Me.mskdtValidade = New SUControls.SUMask
        Me.txtsldQuantidade = New SUControls.SUMask
        Me.txtqtdeMaterial = New SUControls.SUMask
        Me.trgMaterial = New SUControls.SUGrid
        Me.txtTotalMaterial = New SUControls.SUMask
        Me.lbldtMovimento = New SUControls.SULabel
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(560, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.Location = New System.Drawing.Point(6, 43)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(548, 13)
        Me.lbldaMaterial.TabIndex = 1
        Me.lbldaMaterial.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTipo
        '
        Me.lblTipo.Location = New System.Drawing.Point(6, 60)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(32, 13)
        Me.lblTipo.TabIndex = 2
        Me.lblTipo.Visible = False
        '
        'txtTipo
        '
        Me.txtTipo.Location = New System.Drawing.Point(40, 60)
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(100, 20)
        Me.txtTipo.TabIndex = 3
        Me.txtTipo.Visible = False
        '
        'mskLote
        '
        Me.mskLote.Caption = "Lote:"
        Me.mskLote.HelpButton = True
        Me.mskLote.Location = New System.Drawing.Point(6, 84)
        Me.mskLote.Name = "mskLote"
        Me.mskLote.Size = New System.Drawing.Size(250, 20)
        Me.mskLote.TabIndex = 4
        '
        'mskdtValidade
        '
        Me.mskdtValidade.Caption = "Data de Validade:"
        Me.mskdtValidade.DataType = SUControls.SUMaskDataType.Date
        Me.mskdtValidade.Location = New System.Drawing.Point(270, 84)
        Me.mskdtValidade.Mask = "DD/MM/YYYY"
        Me.mskdtValidade.Name = "mskdtValidade"
        Me.mskdtValidade.Size = New System.Drawing.Size(192, 20)
        Me.mskdtValidade.TabIndex = 5
        '
        'txtsldQuantidade
        '
        Me.txtsldQuantidade.Caption = "Saldo:"
        Me.txtsldQuantidade.Location = New System.Drawing.Point(6, 110)
        Me.txtsldQuantidade.Name = "txtsldQuantidade"
        Me.txtsldQuantidade.Size = New System.Drawing.Size(200, 20)
        Me.txtsldQuantidade.TabIndex = 6
        '
        'txtqtdeMaterial
        '
        Me.txtqtdeMaterial.Caption = "Quantidade:"
        Me.txtqtdeMaterial.Location = New System.Drawing.Point(270, 110)
        Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
        Me.txtqtdeMaterial.Size = New System.Drawing.Size(200, 20)
        Me.txtqtdeMaterial.TabIndex = 7
        '
        'trgMaterial
        '
        SuGridColumn1.Header = "Lote"
        SuGridColumn1.Width = 33
        SuGridColumn2.Header = "Data de Validade"
        SuGridColumn2.Width = 17
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn3.Header = "Quantidade"
        SuGridColumn3.Width = 16
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn4.Header = "Saldo"
        SuGridColumn4.Width = 16
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        Me.trgMaterial.Layouts.Add(SuGridLayout1)
        Me.trgMaterial.Location = New System.Drawing.Point(6, 138)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.Size = New System.Drawing.Size(548, 142)
        Me.trgMaterial.TabIndex = 8
        Me.trgMaterial.TabStop = False
        '
        'txtTotalMaterial
        '
        Me.txtTotalMaterial.Caption = "Quantidade do Movimento:"
        Me.txtTotalMaterial.Location = New System.Drawing.Point(270, 288)
        Me.txtTotalMaterial.Name = "txtTotalMaterial"
        Me.txtTotalMaterial.Size = New System.Drawing.Size(284, 20)
        Me.txtTotalMaterial.TabIndex = 9
        '
        'lbldtMovimento
        '
        Me.lbldtMovimento.AutoSize = True
        Me.lbldtMovimento.Location = New System.Drawing.Point(6, 290)
        Me.lbldtMovimento.Name = "lbldtMovimento"
        Me.lbldtMovimento.Size = New System.Drawing.Size(115, 20)
        Me.lbldtMovimento.TabIndex = 10
        '
        'frmMaterialVencimento
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(560, 318)
        Me.Controls.Add(Me.lbldtMovimento)
        Me.Controls.Add(Me.txtTotalMaterial)
        Me.Controls.Add(Me.trgMaterial)
        Me.Controls.Add(Me.txtqtdeMaterial)
        Me.Controls.Add(Me.txtsldQuantidade)
        Me.Controls.Add(Me.mskdtValidade)
        Me.Controls.Add(Me.mskLote)
        Me.Controls.Add(Me.txtTipo)
        Me.Controls.Add(Me.lblTipo)
        Me.Controls.Add(Me.lbldaMaterial)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Name = "frmMaterialVencimento"
        Me.Text = "Materiais com Vencimento"
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents lblTipo As SUControls.SULabel
    Public WithEvents txtTipo As SUControls.SUMask
    Public WithEvents mskLote As SUControls.SUMask
    Public WithEvents mskdtValidade As SUControls.SUMask
    Public WithEvents txtsldQuantidade As SUControls.SUMask
    Public WithEvents txtqtdeMaterial As SUControls.SUMask
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public WithEvents txtTotalMaterial As SUControls.SUMask
    Public WithEvents lbldtMovimento As SUControls.SULabel
End Class
