<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelConsumoLote
#Region " Windows Form Designer generated code "

    'O Form substitui o Dispose para limpar a lista de componentes.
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
    Private components As System.ComponentModel.IContainer
    Public WithEvents mskCdUnidadeGestora As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents msknrLote As SUControls.SUMask
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents chkinVencido As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents Panel3D1 As SUControls.SUPictureBox
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents optMaterialAlfaNumerico As SUControls.SUOptionButton
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelConsumoLote))
        Me.mskCdUnidadeGestora = New SUControls.SUMask
        Me.mskcdMaterial = New SUControls.SUMask
        Me.msknrLote = New SUControls.SUMask
        Me.Frame3D4 = New SUControls.SUFrame
        Me.chkinVencido = New SUControls.SUCheckBox
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.Frame3D3 = New SUControls.SUFrame
        Me.mskdtInicial = New SUControls.SUMask
        Me.mskdtFinal = New SUControls.SUMask
        Me.Panel3D1 = New SUControls.SUPictureBox
        Me.Frame3D1 = New SUControls.SUFrame
        Me.optMaterialNumerico = New SUControls.SUOptionButton
        Me.optMaterialAlfaNumerico = New SUControls.SUOptionButton
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        CType(Me.mskCdUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrLote, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D4.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskCdUnidadeGestora
        '
        Me.mskCdUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskCdUnidadeGestora.ConsiderNullAsZero = False
        Me.mskCdUnidadeGestora.DataType = SUControls.SUMaskDataType.Caracter
        Me.mskCdUnidadeGestora.DescriptionLength = 30
        Me.mskCdUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdUnidadeGestora.HelpButton = True
        CType(Me.mskCdUnidadeGestora, VBLibrary.VB6UserControl).KeyPreview = True
        Me.mskCdUnidadeGestora.Location = New System.Drawing.Point(2, 44)
        Me.mskCdUnidadeGestora.Mask = "0000"
        CType(Me.mskCdUnidadeGestora, VBLibrary.VB6UserControl).Name = "mskCdUnidadeGestora"
        Me.mskCdUnidadeGestora.Size = New System.Drawing.Size(487, 20)
        Me.mskCdUnidadeGestora.TabIndex = 0
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Caracter
        Me.mskcdMaterial.DescriptionLength = 28
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        CType(Me.mskcdMaterial, VBLibrary.VB6UserControl).KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(47, 93)
        Me.mskcdMaterial.Mask = "#######"
        CType(Me.mskcdMaterial, VBLibrary.VB6UserControl).Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(440, 20)
        Me.mskcdMaterial.TabIndex = 2
        '
        'msknrLote
        '
        Me.msknrLote.Caption = "Lote:"
        Me.msknrLote.ConsiderNullAsZero = False
        Me.msknrLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrLote.HelpButton = True
        CType(Me.msknrLote, VBLibrary.VB6UserControl).KeyPreview = True
        Me.msknrLote.Location = New System.Drawing.Point(63, 117)
        Me.msknrLote.MaxLength = 20
        CType(Me.msknrLote, VBLibrary.VB6UserControl).Name = "msknrLote"
        Me.msknrLote.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.msknrLote.Size = New System.Drawing.Size(279, 20)
        Me.msknrLote.TabIndex = 3
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.chkinVencido)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(12, 139)
        CType(Me.Frame3D4, VBLibrary.VB6Frame).Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(230, 35)
        Me.Frame3D4.TabIndex = 4
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Listar"
        '
        'chkinVencido
        '
        CType(Me.chkinVencido, VBLibrary.VB6CheckBox).BackColor = System.Drawing.SystemColors.Control
        Me.chkinVencido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinVencido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinVencido.Location = New System.Drawing.Point(29, 14)
        CType(Me.chkinVencido, VBLibrary.VB6CheckBox).Name = "chkinVencido"
        Me.chkinVencido.Size = New System.Drawing.Size(163, 16)
        Me.chkinVencido.TabIndex = 6
        Me.chkinVencido.Text = "&Somente Lotes Vencidos"
        Me.chkinVencido.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        CType(Me.sbbButtonBar, VBLibrary.VB6UserControl).Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        CType(Me.sbbButtonBar, VBLibrary.VB6UserControl).BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "I"
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Text = "Imprime"
        sbbButtonBar_B02.AccessKey = "L"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        CType(Me.sbbButtonBar, VBLibrary.VB6UserControl).Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.sbbButtonBar, VBLibrary.VB6UserControl).KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        CType(Me.sbbButtonBar, VBLibrary.VB6UserControl).Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(503, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.mskdtInicial)
        Me.Frame3D3.Controls.Add(Me.mskdtFinal)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(11, 177)
        CType(Me.Frame3D3, VBLibrary.VB6Frame).Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(230, 45)
        Me.Frame3D3.TabIndex = 11
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Período"
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.Data
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.mskdtInicial, VBLibrary.VB6UserControl).KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(2, 17)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        CType(Me.mskdtInicial, VBLibrary.VB6UserControl).Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 7
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.Data
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.mskdtFinal, VBLibrary.VB6UserControl).KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(114, 17)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        CType(Me.mskdtFinal, VBLibrary.VB6UserControl).Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.mskdtFinal.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFinal.TabIndex = 8
        '
        'Panel3D1
        '
        CType(Me.Panel3D1, VBLibrary.VB6PictureBox).BackColor = System.Drawing.SystemColors.Control
        CType(Me.Panel3D1, VBLibrary.VB6PictureBox).BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Panel3D1.Controls.Add(Me.Frame3D1)
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        CType(Me.Panel3D1, VBLibrary.VB6PictureBox).ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.Location = New System.Drawing.Point(270, 146)
        CType(Me.Panel3D1, VBLibrary.VB6PictureBox).Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(220, 70)
        Me.Panel3D1.TabIndex = 12
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optMaterialNumerico)
        Me.Frame3D1.Controls.Add(Me.optMaterialAlfaNumerico)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(15, 25)
        CType(Me.Frame3D1, VBLibrary.VB6Frame).Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(201, 46)
        Me.Frame3D1.TabIndex = 13
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Material"
        '
        'optMaterialNumerico
        '
        CType(Me.optMaterialNumerico, VBLibrary.VB6OptionButton).BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialNumerico.Checked = True
        Me.optMaterialNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialNumerico.Location = New System.Drawing.Point(13, 19)
        CType(Me.optMaterialNumerico, VBLibrary.VB6OptionButton).Name = "optMaterialNumerico"
        Me.optMaterialNumerico.Size = New System.Drawing.Size(76, 20)
        Me.optMaterialNumerico.TabIndex = 9
        Me.optMaterialNumerico.TabStop = True
        Me.optMaterialNumerico.Text = "&Numérico"
        Me.optMaterialNumerico.UseVisualStyleBackColor = False
        '
        'optMaterialAlfaNumerico
        '
        CType(Me.optMaterialAlfaNumerico, VBLibrary.VB6OptionButton).BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialAlfaNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialAlfaNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialAlfaNumerico.Location = New System.Drawing.Point(104, 19)
        CType(Me.optMaterialAlfaNumerico, VBLibrary.VB6OptionButton).Name = "optMaterialAlfaNumerico"
        Me.optMaterialAlfaNumerico.Size = New System.Drawing.Size(92, 20)
        Me.optMaterialAlfaNumerico.TabIndex = 10
        Me.optMaterialAlfaNumerico.TabStop = True
        Me.optMaterialAlfaNumerico.Text = "Alfa&bético"
        Me.optMaterialAlfaNumerico.UseVisualStyleBackColor = False
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Caracter
        Me.mskcdAlmoxarifado.DescriptionLength = 30
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        CType(Me.mskcdAlmoxarifado, VBLibrary.VB6UserControl).KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(23, 69)
        Me.mskcdAlmoxarifado.Mask = "####"
        CType(Me.mskcdAlmoxarifado, VBLibrary.VB6UserControl).Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.muHorizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(466, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'frmRelConsumoLote
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(503, 230)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskCdUnidadeGestora)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.msknrLote)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.Panel3D1)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.HelpContextID = 403030000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(407, 223)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelConsumoLote"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "CMR00036"
        Me.Text = "Consumo por Lote"
        CType(Me.mskCdUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrLote, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
