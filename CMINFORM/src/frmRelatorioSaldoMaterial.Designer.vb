<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioSaldoMaterial
    Inherits SUControls.SUForm

#Region "Código gerado pelo Windows Form Designer"
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents Panel3D1 As SUControls.SUPictureBox
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents chkBloqueio As SUControls.SUCheckBox
    Public WithEvents chkSomenteSaldoZero As SUControls.SUCheckBox
    Public WithEvents chkinSaldoZero As SUControls.SUCheckBox
    Public WithEvents fraMaterial As SUControls.SUFrame
    Public WithEvents optDescricaoMaterial1 As SUControls.SUOptionButton
    Public WithEvents optDescricaoMaterial0 As SUControls.SUOptionButton
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents optTipoRelatorio0 As SUControls.SUOptionButton
    Public WithEvents optTipoRelatorio1 As SUControls.SUOptionButton
    Public WithEvents optTipoRelatorio2 As SUControls.SUOptionButton
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskcdMaterial As SUControls.SUMask

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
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
        Dim SbbButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbbButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioSaldoMaterial))
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.Panel3D1 = New SUControls.SUPictureBox()
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.chkBloqueio = New SUControls.SUCheckBox()
        Me.chkSomenteSaldoZero = New SUControls.SUCheckBox()
        Me.chkinSaldoZero = New SUControls.SUCheckBox()
        Me.fraMaterial = New SUControls.SUFrame()
        Me.optDescricaoMaterial1 = New SUControls.SUOptionButton()
        Me.optDescricaoMaterial0 = New SUControls.SUOptionButton()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.optTipoRelatorio0 = New SUControls.SUOptionButton()
        Me.optTipoRelatorio1 = New SUControls.SUOptionButton()
        Me.optTipoRelatorio2 = New SUControls.SUOptionButton()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.optMaterialNumerico = New SUControls.SUOptionButton()
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdMaterial = New SUControls.SUMask()
        DirectCast(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        Me.Frame3D6.SuspendLayout()
        Me.fraMaterial.SuspendLayout()
        Me.Frame3D4.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        DirectCast(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        DirectCast(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.stmInteger
        Me.mskcdClasseReduzido.DescriptionLength = 33
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 402010001
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(16, 43)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.csNoneHorizontal
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(527, 20)
        Me.mskcdClasseReduzido.TabIndex = 0
        '
        'Panel3D1
        '
        Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.Panel3D1.Controls.Add(Me.Frame3D6)
        Me.Panel3D1.Controls.Add(Me.fraMaterial)
        Me.Panel3D1.Controls.Add(Me.Frame3D4)
        Me.Panel3D1.Controls.Add(Me.Frame3D2)
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D1.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.Location = New System.Drawing.Point(8, 95)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(545, 129)
        Me.Panel3D1.TabIndex = 2
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.chkBloqueio)
        Me.Frame3D6.Controls.Add(Me.chkSomenteSaldoZero)
        Me.Frame3D6.Controls.Add(Me.chkinSaldoZero)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(360, 16)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(177, 101)
        Me.Frame3D6.TabIndex = 3
        Me.Frame3D6.TabStop = False
        '
        'chkBloqueio
        '
        Me.chkBloqueio.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueio.HelpContextID = 402010006
        Me.chkBloqueio.Location = New System.Drawing.Point(8, 70)
        Me.chkBloqueio.Name = "chkBloqueio"
        Me.chkBloqueio.Size = New System.Drawing.Size(137, 18)
        Me.chkBloqueio.TabIndex = 2
        Me.chkBloqueio.Text = "Incluir Bl&oqueados"
        Me.chkBloqueio.UseVisualStyleBackColor = False
        '
        'chkSomenteSaldoZero
        '
        Me.chkSomenteSaldoZero.BackColor = System.Drawing.SystemColors.Control
        Me.chkSomenteSaldoZero.Enabled = False
        Me.chkSomenteSaldoZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSomenteSaldoZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSomenteSaldoZero.HelpContextID = 402010006
        Me.chkSomenteSaldoZero.Location = New System.Drawing.Point(8, 42)
        Me.chkSomenteSaldoZero.Name = "chkSomenteSaldoZero"
        Me.chkSomenteSaldoZero.Size = New System.Drawing.Size(147, 18)
        Me.chkSomenteSaldoZero.TabIndex = 1
        Me.chkSomenteSaldoZero.Text = "Somente &Saldo Zero"
        Me.chkSomenteSaldoZero.UseVisualStyleBackColor = False
        '
        'chkinSaldoZero
        '
        Me.chkinSaldoZero.BackColor = System.Drawing.SystemColors.Control
        Me.chkinSaldoZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinSaldoZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinSaldoZero.HelpContextID = 402010006
        Me.chkinSaldoZero.Location = New System.Drawing.Point(8, 16)
        Me.chkinSaldoZero.Name = "chkinSaldoZero"
        Me.chkinSaldoZero.Size = New System.Drawing.Size(168, 18)
        Me.chkinSaldoZero.TabIndex = 0
        Me.chkinSaldoZero.Text = "Incluir Saldo &Zero"
        Me.chkinSaldoZero.UseVisualStyleBackColor = False
        '
        'fraMaterial
        '
        Me.fraMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial1)
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial0)
        Me.fraMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMaterial.Location = New System.Drawing.Point(8, 76)
        Me.fraMaterial.Name = "fraMaterial"
        Me.fraMaterial.Size = New System.Drawing.Size(161, 41)
        Me.fraMaterial.TabIndex = 1
        Me.fraMaterial.TabStop = False
        Me.fraMaterial.Text = "Descrição do material"
        '
        'optDescricaoMaterial1
        '
        Me.optDescricaoMaterial1.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricaoMaterial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricaoMaterial1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricaoMaterial1.HelpContextID = 402010005
        Me.optDescricaoMaterial1.Location = New System.Drawing.Point(7, 17)
        Me.optDescricaoMaterial1.Name = "optDescricaoMaterial1"
        Me.optDescricaoMaterial1.Size = New System.Drawing.Size(81, 18)
        Me.optDescricaoMaterial1.TabIndex = 0
        Me.optDescricaoMaterial1.TabStop = True
        Me.optDescricaoMaterial1.Text = "Abre&viada"
        Me.optDescricaoMaterial1.UseVisualStyleBackColor = False
        '
        'optDescricaoMaterial0
        '
        Me.optDescricaoMaterial0.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricaoMaterial0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricaoMaterial0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricaoMaterial0.HelpContextID = 402010005
        Me.optDescricaoMaterial0.Location = New System.Drawing.Point(90, 16)
        Me.optDescricaoMaterial0.Name = "optDescricaoMaterial0"
        Me.optDescricaoMaterial0.Size = New System.Drawing.Size(70, 18)
        Me.optDescricaoMaterial0.TabIndex = 1
        Me.optDescricaoMaterial0.TabStop = True
        Me.optDescricaoMaterial0.Text = "Co&mpleta"
        Me.optDescricaoMaterial0.UseVisualStyleBackColor = False
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.optTipoRelatorio0)
        Me.Frame3D4.Controls.Add(Me.optTipoRelatorio1)
        Me.Frame3D4.Controls.Add(Me.optTipoRelatorio2)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(176, 16)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(177, 101)
        Me.Frame3D4.TabIndex = 2
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Listar"
        '
        'optTipoRelatorio0
        '
        Me.optTipoRelatorio0.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio0.HelpContextID = 402010004
        Me.optTipoRelatorio0.Location = New System.Drawing.Point(8, 20)
        Me.optTipoRelatorio0.Name = "optTipoRelatorio0"
        Me.optTipoRelatorio0.Size = New System.Drawing.Size(107, 18)
        Me.optTipoRelatorio0.TabIndex = 0
        Me.optTipoRelatorio0.TabStop = True
        Me.optTipoRelatorio0.Text = "Mate&rial"
        Me.optTipoRelatorio0.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio1
        '
        Me.optTipoRelatorio1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio1.HelpContextID = 402010004
        Me.optTipoRelatorio1.Location = New System.Drawing.Point(8, 44)
        Me.optTipoRelatorio1.Name = "optTipoRelatorio1"
        Me.optTipoRelatorio1.Size = New System.Drawing.Size(127, 18)
        Me.optTipoRelatorio1.TabIndex = 1
        Me.optTipoRelatorio1.TabStop = True
        Me.optTipoRelatorio1.Text = "&Classificação"
        Me.optTipoRelatorio1.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio2
        '
        Me.optTipoRelatorio2.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio2.HelpContextID = 402010004
        Me.optTipoRelatorio2.Location = New System.Drawing.Point(8, 72)
        Me.optTipoRelatorio2.Name = "optTipoRelatorio2"
        Me.optTipoRelatorio2.Size = New System.Drawing.Size(152, 18)
        Me.optTipoRelatorio2.TabIndex = 2
        Me.optTipoRelatorio2.TabStop = True
        Me.optTipoRelatorio2.Text = "Ma&terial por classificação"
        Me.optTipoRelatorio2.UseVisualStyleBackColor = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optMaterialNumerico)
        Me.Frame3D2.Controls.Add(Me.optMaterialAlfabetico)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(8, 16)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(161, 59)
        Me.Frame3D2.TabIndex = 0
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Material"
        '
        'optMaterialNumerico
        '
        Me.optMaterialNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialNumerico.Checked = True
        Me.optMaterialNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialNumerico.HelpContextID = 402010003
        Me.optMaterialNumerico.Location = New System.Drawing.Point(20, 16)
        Me.optMaterialNumerico.Name = "optMaterialNumerico"
        Me.optMaterialNumerico.Size = New System.Drawing.Size(87, 20)
        Me.optMaterialNumerico.TabIndex = 0
        Me.optMaterialNumerico.TabStop = True
        Me.optMaterialNumerico.Text = "&Numérico"
        Me.optMaterialNumerico.UseVisualStyleBackColor = False
        '
        'optMaterialAlfabetico
        '
        Me.optMaterialAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialAlfabetico.HelpContextID = 402010003
        Me.optMaterialAlfabetico.Location = New System.Drawing.Point(20, 36)
        Me.optMaterialAlfabetico.Name = "optMaterialAlfabetico"
        Me.optMaterialAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optMaterialAlfabetico.TabIndex = 1
        Me.optMaterialAlfabetico.TabStop = True
        Me.optMaterialAlfabetico.Text = "Alfa&bético"
        Me.optMaterialAlfabetico.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBarButton1.AccessKey = "I"
        SbbButtonBarButton1.Default = True
        SbbButtonBarButton1.Text = "Imprime"
        SbbButtonBarButton2.AccessKey = "L"
        SbbButtonBarButton2.CausesValidation = False
        SbbButtonBarButton2.Default = True
        SbbButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(560, 39)
        Me.sbbButtonBar.TabIndex = 3
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Código Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.stmInteger
        Me.mskcdMaterial.DescriptionLength = 33
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 402010002
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(8, 68)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.csNoneHorizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(535, 20)
        Me.mskcdMaterial.TabIndex = 1
        '
        'frmRelatorioSaldoMaterial
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(560, 228)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.Panel3D1)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.HelpContextID = 402010000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(187, 157)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioSaldoMaterial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Saldo de Materiais"
        DirectCast(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        Me.Frame3D6.ResumeLayout(False)
        Me.fraMaterial.ResumeLayout(False)
        Me.Frame3D4.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        DirectCast(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        DirectCast(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
