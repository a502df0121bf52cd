<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSolicitaTransferencia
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
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSolicitaTransferencia))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.mskDtSolicitacao = New SUControls.SUMask()
        Me.mskNrSolicitacao = New SUControls.SUMask()
        Me.mskSolicitado = New SUControls.SUMask()
        Me.mskSolicitante = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtSolicitacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrSolicitacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSolicitado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSolicitante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.Editable = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.InsertEmptyRowOnEnter = True
        Me.trgMaterial.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn1.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Código"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn1.HelpButton = True
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.LeaveIfZero = True
        SuGridColumn1.Length = 0
        SuGridColumn1.Mask = "######"
        SuGridColumn1.Required = True
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 10
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn2.Header = "Descrição"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Length = 0
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 55
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Header = "Unidade"
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 9
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn4.DataType = SUControls.SUGridColumnDataType.Numeric
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Quant. Solicitada"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn4.Length = 0
        SuGridColumn4.Mask = "###,##0.00"
        SuGridColumn4.Required = True
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 17
        SuGridColumn4.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        Me.trgMaterial.Layouts.Add(SuGridLayout1)
        Me.trgMaterial.Location = New System.Drawing.Point(8, 124)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(566, 466)
        Me.trgMaterial.TabIndex = 4
        '
        'mskDtSolicitacao
        '
        Me.mskDtSolicitacao.Caption = "Data da Solicitação:"
        Me.mskDtSolicitacao.ConsiderNullAsZero = False
        Me.mskDtSolicitacao.DataType = SUControls.SUMaskDataType.DateTime
        Me.mskDtSolicitacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtSolicitacao.KeyPreview = True
        Me.mskDtSolicitacao.Location = New System.Drawing.Point(384, 68)
        Me.mskDtSolicitacao.Mask = "DD/MM/YYYY"
        Me.mskDtSolicitacao.Name = "mskDtSolicitacao"
        Me.mskDtSolicitacao.Size = New System.Drawing.Size(185, 20)
        Me.mskDtSolicitacao.TabIndex = 2
        '
        'mskNrSolicitacao
        '
        Me.mskNrSolicitacao.Caption = "Número da Solicitação:"
        Me.mskNrSolicitacao.ConsiderNullAsZero = False
        Me.mskNrSolicitacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrSolicitacao.HelpButton = True
        Me.mskNrSolicitacao.KeyPreview = True
        Me.mskNrSolicitacao.Location = New System.Drawing.Point(12, 68)
        Me.mskNrSolicitacao.MaxLength = 15
        Me.mskNrSolicitacao.Name = "mskNrSolicitacao"
        Me.mskNrSolicitacao.Size = New System.Drawing.Size(245, 20)
        Me.mskNrSolicitacao.TabIndex = 1
        '
        'mskSolicitado
        '
        Me.mskSolicitado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskSolicitado.Caption = "Almoxarifado Solicitado:"
        Me.mskSolicitado.ConsiderNullAsZero = False
        Me.mskSolicitado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskSolicitado.DescriptionLength = 30
        Me.mskSolicitado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSolicitado.HelpButton = True
        Me.mskSolicitado.KeyPreview = True
        Me.mskSolicitado.Location = New System.Drawing.Point(12, 96)
        Me.mskSolicitado.Mask = "####"
        Me.mskSolicitado.Name = "mskSolicitado"
        Me.mskSolicitado.Size = New System.Drawing.Size(512, 20)
        Me.mskSolicitado.TabIndex = 3
        '
        'mskSolicitante
        '
        Me.mskSolicitante.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskSolicitante.Caption = "Almoxarifado Solicitante:"
        Me.mskSolicitante.ConsiderNullAsZero = False
        Me.mskSolicitante.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskSolicitante.DescriptionLength = 30
        Me.mskSolicitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSolicitante.HelpButton = True
        Me.mskSolicitante.KeyPreview = True
        Me.mskSolicitante.Location = New System.Drawing.Point(8, 40)
        Me.mskSolicitante.Mask = "####"
        Me.mskSolicitante.Name = "mskSolicitante"
        Me.mskSolicitante.Size = New System.Drawing.Size(517, 20)
        Me.mskSolicitante.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Estorna"
        SuButtonBarButton3.AccessKey = "I"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Imprime"
        SuButtonBarButton4.AccessKey = "L"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(583, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'frmSolicitaTransferencia
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(583, 596)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgMaterial)
        Me.Controls.Add(Me.mskDtSolicitacao)
        Me.Controls.Add(Me.mskNrSolicitacao)
        Me.Controls.Add(Me.mskSolicitado)
        Me.Controls.Add(Me.mskSolicitante)
        Me.HelpContextID = 204010000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(241, 139)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmSolicitaTransferencia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Solicitação de Transferência"
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtSolicitacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrSolicitacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSolicitado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSolicitante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public WithEvents mskDtSolicitacao As SUControls.SUMask
    Public WithEvents mskNrSolicitacao As SUControls.SUMask
    Public WithEvents mskSolicitado As SUControls.SUMask
    Public WithEvents mskSolicitante As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
End Class
