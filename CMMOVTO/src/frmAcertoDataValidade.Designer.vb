<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAcertoDataValidade
    Inherits SUControls.SUForm

#Region " VB6 Inheritance "
    ''' <summary>
    ''' Dispose method to clean up (Do not modify manually)
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' -----------------------------------------------------------------
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
#End Region

    Private components As System.ComponentModel.IContainer

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAcertoDataValidade))
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.ocxButtonInfo = New SUControls.SUFocuslessButton()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskdtValidade = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskLote = New SUControls.SUMask()
        Me.mskNovoLote = New SUControls.SUMask()
        Me.mskData = New SUControls.SUMask()
        Me.mskDataFabricacaoNova = New SUControls.SUMask()
        Me.mskDataFabricacao = New SUControls.SUMask()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtValidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNovoLote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDataFabricacaoNova, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDataFabricacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ocxButtonInfo
        '
        Me.ocxButtonInfo.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.ocxButtonInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.ocxButtonInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxButtonInfo.Image = CType(resources.GetObject("ocxButtonInfo.Image"), System.Drawing.Image)
        Me.ocxButtonInfo.Location = New System.Drawing.Point(692, 90)
        Me.ocxButtonInfo.Name = "ocxButtonInfo"
        Me.ocxButtonInfo.Picture = CType(resources.GetObject("ocxButtonInfo.Picture"), System.Drawing.Image)
        Me.ocxButtonInfo.Size = New System.Drawing.Size(17, 18)
        Me.ocxButtonInfo.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.ocxButtonInfo.TabIndex = 0
        Me.ocxButtonInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ocxButtonInfo.UseVisualStyleBackColor = False
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.CaptionLeft
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdMaterial.DescriptionLength = 41
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(68, 47)
        Me.mskcdMaterial.Mask = "##############"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskcdMaterial.Size = New System.Drawing.Size(632, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'mskdtValidade
        '
        Me.mskdtValidade.Caption = "Alterar Data de Validade:"
        Me.mskdtValidade.ConsiderNullAsZero = False
        Me.mskdtValidade.DataType = SUControls.SUMaskDataType.Data
        Me.mskdtValidade.Enabled = False
        Me.mskdtValidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtValidade.KeyPreview = True
        Me.mskdtValidade.Location = New System.Drawing.Point(328, 118)
        Me.mskdtValidade.Mask = "DD/MM/YYYY"
        Me.mskdtValidade.Name = "mskdtValidade"
        Me.mskdtValidade.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskdtValidade.Size = New System.Drawing.Size(206, 20)
        Me.mskdtValidade.TabIndex = 3
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Text = "Grava"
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(712, 39)
        Me.sbbButtonBar.TabIndex = 4
        '
        'mskLote
        '
        Me.mskLote.Caption = "Lote:"
        Me.mskLote.ConsiderNullAsZero = False
        Me.mskLote.Enabled = False
        Me.mskLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLote.HelpButton = True
        Me.mskLote.KeyPreview = True
        Me.mskLote.Location = New System.Drawing.Point(84, 88)
        Me.mskLote.MaxLength = 20
        Me.mskLote.Name = "mskLote"
        Me.mskLote.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskLote.Size = New System.Drawing.Size(280, 20)
        Me.mskLote.StringCase = SUControls.SUMaskStringCase.Capitalized
        Me.mskLote.TabIndex = 1
        '
        'mskNovoLote
        '
        Me.mskNovoLote.Caption = "Renomear Lote:"
        Me.mskNovoLote.ConsiderNullAsZero = False
        Me.mskNovoLote.Enabled = False
        Me.mskNovoLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNovoLote.KeyPreview = True
        Me.mskNovoLote.Location = New System.Drawing.Point(372, 88)
        Me.mskNovoLote.MaxLength = 20
        Me.mskNovoLote.Name = "mskNovoLote"
        Me.mskNovoLote.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskNovoLote.Size = New System.Drawing.Size(313, 20)
        Me.mskNovoLote.StringCase = SUControls.SUMaskStringCase.Capitalized
        Me.mskNovoLote.TabIndex = 2
        '
        'mskData
        '
        Me.mskData.Caption = "Data de Validade:"
        Me.mskData.ConsiderNullAsZero = False
        Me.mskData.DataType = SUControls.SUMaskDataType.Data
        Me.mskData.Enabled = False
        Me.mskData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData.KeyPreview = True
        Me.mskData.Location = New System.Drawing.Point(20, 118)
        Me.mskData.Mask = "DD/MM/YYYY"
        Me.mskData.Name = "mskData"
        Me.mskData.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskData.Size = New System.Drawing.Size(175, 20)
        Me.mskData.TabIndex = 5
        '
        'mskDataFabricacaoNova
        '
        Me.mskDataFabricacaoNova.Caption = "Alterar Data de Fabricação:"
        Me.mskDataFabricacaoNova.ConsiderNullAsZero = False
        Me.mskDataFabricacaoNova.DataType = SUControls.SUMaskDataType.Data
        Me.mskDataFabricacaoNova.Enabled = False
        Me.mskDataFabricacaoNova.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataFabricacaoNova.KeyPreview = True
        Me.mskDataFabricacaoNova.Location = New System.Drawing.Point(316, 146)
        Me.mskDataFabricacaoNova.Mask = "DD/MM/YYYY"
        Me.mskDataFabricacaoNova.Name = "mskDataFabricacaoNova"
        Me.mskDataFabricacaoNova.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskDataFabricacaoNova.Size = New System.Drawing.Size(218, 20)
        Me.mskDataFabricacaoNova.TabIndex = 6
        '
        'mskDataFabricacao
        '
        Me.mskDataFabricacao.Caption = "Data de Fabricação:"
        Me.mskDataFabricacao.ConsiderNullAsZero = False
        Me.mskDataFabricacao.DataType = SUControls.SUMaskDataType.Data
        Me.mskDataFabricacao.Enabled = False
        Me.mskDataFabricacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataFabricacao.KeyPreview = True
        Me.mskDataFabricacao.Location = New System.Drawing.Point(8, 146)
        Me.mskDataFabricacao.Mask = "DD/MM/YYYY"
        Me.mskDataFabricacao.Name = "mskDataFabricacao"
        Me.mskDataFabricacao.Scrollbars = SUControls.SUMaskScrollbars.Both
        Me.mskDataFabricacao.Size = New System.Drawing.Size(187, 20)
        Me.mskDataFabricacao.TabIndex = 7
        '
        'frmAcertoDataValidade
        '
        Me.AutoRedraw = True
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(712, 182)
        Me.Controls.Add(Me.mskDataFabricacaoNova)
        Me.Controls.Add(Me.mskDataFabricacao)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.ocxButtonInfo)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.mskdtValidade)
        Me.Controls.Add(Me.mskLote)
        Me.Controls.Add(Me.mskNovoLote)
        Me.Controls.Add(Me.mskData)
        Me.HelpContextID = 211000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(156, 262)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmAcertoDataValidade"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Manutenção de Lote"
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtValidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNovoLote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDataFabricacaoNova, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDataFabricacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
    Public WithEvents ocxButtonInfo As SUControls.SUFocuslessButton
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskdtValidade As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskLote As SUControls.SUMask
    Public WithEvents mskNovoLote As SUControls.SUMask
    Public WithEvents mskData As SUControls.SUMask
    Public WithEvents mskDataFabricacaoNova As SUControls.SUMask
    Public WithEvents mskDataFabricacao As SUControls.SUMask

End Class
