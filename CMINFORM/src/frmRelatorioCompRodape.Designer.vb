<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioCompRodape
    Inherits SUControls.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PanModelo21 = New SUControls.SUPictureBox()
        Me.fraAlmoxarifado = New SUControls.SUFrame()
        Me.mskElaNome21 = New SUControls.SUMask()
        Me.mskElaCargo21 = New SUControls.SUMask()
        Me.mskElaMatricula21 = New SUControls.SUMask()
        Me.fraConferencia = New SUControls.SUFrame()
        Me.mskConfNome21 = New SUControls.SUMask()
        Me.mskConfCargo21 = New SUControls.SUMask()
        Me.mskConfMatricula21 = New SUControls.SUMask()
        Me.fraVisto21 = New SUControls.SUFrame()
        Me.mskVistoNome21 = New SUControls.SUMask()
        Me.mskVistoCargo21 = New SUControls.SUMask()
        Me.mskVistoMatricula21 = New SUControls.SUMask()
        Me.PanModelo20 = New SUControls.SUPictureBox()
        Me.fraElaborado = New SUControls.SUFrame()
        Me.mskElaMatricula20 = New SUControls.SUMask()
        Me.mskElaNome20 = New SUControls.SUMask()
        Me.fraConferido = New SUControls.SUFrame()
        Me.mskConfNome20 = New SUControls.SUMask()
        Me.mskConfMatricula20 = New SUControls.SUMask()
        Me.fraVisto20 = New SUControls.SUFrame()
        Me.mskVistoNome20 = New SUControls.SUMask()
        Me.mskVistoMatricula20 = New SUControls.SUMask()
        Me.cmdOk = New SUControls.SUCommandButton()
        Me.fraData = New SUControls.SUFrame()
        Me.mskData = New SUControls.SUMask()
        CType(Me.PanModelo21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanModelo21.SuspendLayout()
        Me.fraAlmoxarifado.SuspendLayout()
        CType(Me.mskElaNome21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskElaCargo21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskElaMatricula21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraConferencia.SuspendLayout()
        CType(Me.mskConfNome21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskConfCargo21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskConfMatricula21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraVisto21.SuspendLayout()
        CType(Me.mskVistoNome21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskVistoCargo21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskVistoMatricula21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanModelo20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanModelo20.SuspendLayout()
        Me.fraElaborado.SuspendLayout()
        CType(Me.mskElaMatricula20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskElaNome20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraConferido.SuspendLayout()
        CType(Me.mskConfNome20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskConfMatricula20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraVisto20.SuspendLayout()
        CType(Me.mskVistoNome20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskVistoMatricula20, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraData.SuspendLayout()
        CType(Me.mskData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanModelo21
        '
        Me.PanModelo21.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.PanModelo21.BackColor = System.Drawing.SystemColors.Control
        Me.PanModelo21.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanModelo21.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6None
        Me.PanModelo21.Enabled = False
        Me.PanModelo21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanModelo21.Location = New System.Drawing.Point(612, 18)
        Me.PanModelo21.Name = "PanModelo21"
        Me.PanModelo21.Size = New System.Drawing.Size(529, 373)
        Me.PanModelo21.TabIndex = 23
        '
        'fraAlmoxarifado
        '
        Me.fraAlmoxarifado.BackColor = System.Drawing.SystemColors.Control
        Me.fraAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAlmoxarifado.Location = New System.Drawing.Point(2, 4)
        Me.fraAlmoxarifado.Name = "fraAlmoxarifado"
        Me.fraAlmoxarifado.Size = New System.Drawing.Size(525, 115)
        Me.fraAlmoxarifado.TabIndex = 18
        Me.fraAlmoxarifado.Text = "Responsável pelos Bens em Almoxarifado"
        '
        'mskElaNome21
        '
        Me.mskElaNome21.Caption = "Nome:"
        Me.mskElaNome21.ConsiderNullAsZero = False
        Me.mskElaNome21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskElaNome21.Location = New System.Drawing.Point(24, 22)
        Me.mskElaNome21.MaxLength = 40
        Me.mskElaNome21.Name = "mskElaNome21"
        Me.mskElaNome21.Size = New System.Drawing.Size(489, 19)
        Me.mskElaNome21.TabIndex = 7
        Me.mskElaNome21.Text = ""
        '
        'mskElaCargo21
        '
        Me.mskElaCargo21.Caption = "Cargo:"
        Me.mskElaCargo21.ConsiderNullAsZero = False
        Me.mskElaCargo21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskElaCargo21.Location = New System.Drawing.Point(24, 54)
        Me.mskElaCargo21.MaxLength = 30
        Me.mskElaCargo21.Name = "mskElaCargo21"
        Me.mskElaCargo21.Size = New System.Drawing.Size(343, 19)
        Me.mskElaCargo21.TabIndex = 8
        Me.mskElaCargo21.Text = ""
        '
        'mskElaMatricula21
        '
        Me.mskElaMatricula21.Caption = "Matrícula:"
        Me.mskElaMatricula21.ConsiderNullAsZero = False
        Me.mskElaMatricula21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskElaMatricula21.Location = New System.Drawing.Point(8, 86)
        Me.mskElaMatricula21.MaxLength = 15
        Me.mskElaMatricula21.Name = "mskElaMatricula21"
        Me.mskElaMatricula21.Size = New System.Drawing.Size(229, 19)
        Me.mskElaMatricula21.TabIndex = 9
        Me.mskElaMatricula21.Text = ""
        '
        'fraConferencia
        '
        Me.fraConferencia.BackColor = System.Drawing.SystemColors.Control
        Me.fraConferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraConferencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraConferencia.Location = New System.Drawing.Point(2, 130)
        Me.fraConferencia.Name = "fraConferencia"
        Me.fraConferencia.Size = New System.Drawing.Size(525, 115)
        Me.fraConferencia.TabIndex = 24
        Me.fraConferencia.Text = "Responsável pela Conferência"
        '
        'mskConfNome21
        '
        Me.mskConfNome21.Caption = "Nome:"
        Me.mskConfNome21.ConsiderNullAsZero = False
        Me.mskConfNome21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConfNome21.Location = New System.Drawing.Point(24, 22)
        Me.mskConfNome21.MaxLength = 40
        Me.mskConfNome21.Name = "mskConfNome21"
        Me.mskConfNome21.Size = New System.Drawing.Size(489, 19)
        Me.mskConfNome21.TabIndex = 10
        Me.mskConfNome21.Text = ""
        '
        'mskConfCargo21
        '
        Me.mskConfCargo21.Caption = "Cargo:"
        Me.mskConfCargo21.ConsiderNullAsZero = False
        Me.mskConfCargo21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConfCargo21.Location = New System.Drawing.Point(24, 54)
        Me.mskConfCargo21.MaxLength = 30
        Me.mskConfCargo21.Name = "mskConfCargo21"
        Me.mskConfCargo21.Size = New System.Drawing.Size(343, 19)
        Me.mskConfCargo21.TabIndex = 11
        Me.mskConfCargo21.Text = ""
        '
        'mskConfMatricula21
        '
        Me.mskConfMatricula21.Caption = "Matrícula:"
        Me.mskConfMatricula21.ConsiderNullAsZero = False
        Me.mskConfMatricula21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConfMatricula21.Location = New System.Drawing.Point(8, 86)
        Me.mskConfMatricula21.MaxLength = 15
        Me.mskConfMatricula21.Name = "mskConfMatricula21"
        Me.mskConfMatricula21.Size = New System.Drawing.Size(229, 19)
        Me.mskConfMatricula21.TabIndex = 12
        Me.mskConfMatricula21.Text = ""
        '
        'fraVisto21
        '
        Me.fraVisto21.BackColor = System.Drawing.SystemColors.Control
        Me.fraVisto21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraVisto21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraVisto21.Location = New System.Drawing.Point(2, 256)
        Me.fraVisto21.Name = "fraVisto21"
        Me.fraVisto21.Size = New System.Drawing.Size(525, 115)
        Me.fraVisto21.TabIndex = 25
        Me.fraVisto21.Text = "Responsável pelo Visto"
        '
        'mskVistoNome21
        '
        Me.mskVistoNome21.Caption = "Nome:"
        Me.mskVistoNome21.ConsiderNullAsZero = False
        Me.mskVistoNome21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskVistoNome21.Location = New System.Drawing.Point(24, 24)
        Me.mskVistoNome21.MaxLength = 40
        Me.mskVistoNome21.Name = "mskVistoNome21"
        Me.mskVistoNome21.Size = New System.Drawing.Size(489, 19)
        Me.mskVistoNome21.TabIndex = 13
        Me.mskVistoNome21.Text = ""
        '
        'mskVistoCargo21
        '
        Me.mskVistoCargo21.Caption = "Cargo:"
        Me.mskVistoCargo21.ConsiderNullAsZero = False
        Me.mskVistoCargo21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskVistoCargo21.Location = New System.Drawing.Point(24, 56)
        Me.mskVistoCargo21.MaxLength = 30
        Me.mskVistoCargo21.Name = "mskVistoCargo21"
        Me.mskVistoCargo21.Size = New System.Drawing.Size(343, 19)
        Me.mskVistoCargo21.TabIndex = 14
        Me.mskVistoCargo21.Text = ""
        '
        'mskVistoMatricula21
        '
        Me.mskVistoMatricula21.Caption = "Matrícula:"
        Me.mskVistoMatricula21.ConsiderNullAsZero = False
        Me.mskVistoMatricula21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskVistoMatricula21.Location = New System.Drawing.Point(8, 88)
        Me.mskVistoMatricula21.MaxLength = 15
        Me.mskVistoMatricula21.Name = "mskVistoMatricula21"
        Me.mskVistoMatricula21.Size = New System.Drawing.Size(229, 19)
        Me.mskVistoMatricula21.TabIndex = 15
        Me.mskVistoMatricula21.Text = ""
        '
        'PanModelo20
        '
        Me.PanModelo20.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.PanModelo20.BackColor = System.Drawing.SystemColors.Control
        Me.PanModelo20.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PanModelo20.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6None
        Me.PanModelo20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PanModelo20.Location = New System.Drawing.Point(10, 14)
        Me.PanModelo20.Name = "PanModelo20"
        Me.PanModelo20.Size = New System.Drawing.Size(529, 285)
        Me.PanModelo20.TabIndex = 19
        '
        'fraElaborado
        '
        Me.fraElaborado.BackColor = System.Drawing.SystemColors.Control
        Me.fraElaborado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraElaborado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraElaborado.Location = New System.Drawing.Point(2, 0)
        Me.fraElaborado.Name = "fraElaborado"
        Me.fraElaborado.Size = New System.Drawing.Size(525, 85)
        Me.fraElaborado.TabIndex = 20
        Me.fraElaborado.Text = "Elaborado por"
        '
        'mskElaMatricula20
        '
        Me.mskElaMatricula20.Caption = "Matrícula:"
        Me.mskElaMatricula20.ConsiderNullAsZero = False
        Me.mskElaMatricula20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskElaMatricula20.Location = New System.Drawing.Point(10, 56)
        Me.mskElaMatricula20.MaxLength = 15
        Me.mskElaMatricula20.Name = "mskElaMatricula20"
        Me.mskElaMatricula20.Size = New System.Drawing.Size(229, 19)
        Me.mskElaMatricula20.TabIndex = 2
        Me.mskElaMatricula20.Text = ""
        '
        'mskElaNome20
        '
        Me.mskElaNome20.Caption = "Nome:"
        Me.mskElaNome20.ConsiderNullAsZero = False
        Me.mskElaNome20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskElaNome20.Location = New System.Drawing.Point(26, 24)
        Me.mskElaNome20.MaxLength = 40
        Me.mskElaNome20.Name = "mskElaNome20"
        Me.mskElaNome20.Size = New System.Drawing.Size(489, 19)
        Me.mskElaNome20.TabIndex = 1
        Me.mskElaNome20.Text = ""
        '
        'fraConferido
        '
        Me.fraConferido.BackColor = System.Drawing.SystemColors.Control
        Me.fraConferido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraConferido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraConferido.Location = New System.Drawing.Point(2, 98)
        Me.fraConferido.Name = "fraConferido"
        Me.fraConferido.Size = New System.Drawing.Size(525, 85)
        Me.fraConferido.TabIndex = 21
        Me.fraConferido.Text = "Conferido por"
        '
        'mskConfNome20
        '
        Me.mskConfNome20.Caption = "Nome:"
        Me.mskConfNome20.ConsiderNullAsZero = False
        Me.mskConfNome20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConfNome20.Location = New System.Drawing.Point(26, 24)
        Me.mskConfNome20.MaxLength = 40
        Me.mskConfNome20.Name = "mskConfNome20"
        Me.mskConfNome20.Size = New System.Drawing.Size(489, 19)
        Me.mskConfNome20.TabIndex = 3
        Me.mskConfNome20.Text = ""
        '
        'mskConfMatricula20
        '
        Me.mskConfMatricula20.Caption = "Matrícula:"
        Me.mskConfMatricula20.ConsiderNullAsZero = False
        Me.mskConfMatricula20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskConfMatricula20.Location = New System.Drawing.Point(10, 58)
        Me.mskConfMatricula20.MaxLength = 15
        Me.mskConfMatricula20.Name = "mskConfMatricula20"
        Me.mskConfMatricula20.Size = New System.Drawing.Size(229, 19)
        Me.mskConfMatricula20.TabIndex = 4
        Me.mskConfMatricula20.Text = ""
        '
        'fraVisto20
        '
        Me.fraVisto20.BackColor = System.Drawing.SystemColors.Control
        Me.fraVisto20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraVisto20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraVisto20.Location = New System.Drawing.Point(0, 198)
        Me.fraVisto20.Name = "fraVisto20"
        Me.fraVisto20.Size = New System.Drawing.Size(527, 85)
        Me.fraVisto20.TabIndex = 22
        Me.fraVisto20.Text = "Visto"
        '
        'mskVistoNome20
        '
        Me.mskVistoNome20.Caption = "Nome:"
        Me.mskVistoNome20.ConsiderNullAsZero = False
        Me.mskVistoNome20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskVistoNome20.Location = New System.Drawing.Point(26, 20)
        Me.mskVistoNome20.MaxLength = 40
        Me.mskVistoNome20.Name = "mskVistoNome20"
        Me.mskVistoNome20.Size = New System.Drawing.Size(489, 19)
        Me.mskVistoNome20.TabIndex = 5
        Me.mskVistoNome20.Text = ""
        '
        'mskVistoMatricula20
        '
        Me.mskVistoMatricula20.Caption = "Matrícula:"
        Me.mskVistoMatricula20.ConsiderNullAsZero = False
        Me.mskVistoMatricula20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskVistoMatricula20.Location = New System.Drawing.Point(10, 54)
        Me.mskVistoMatricula20.MaxLength = 15
        Me.mskVistoMatricula20.Name = "mskVistoMatricula20"
        Me.mskVistoMatricula20.Size = New System.Drawing.Size(229, 19)
        Me.mskVistoMatricula20.TabIndex = 6
        Me.mskVistoMatricula20.Text = ""
        '
        'cmdOk
        '
        Me.cmdOk.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOk.Location = New System.Drawing.Point(234, 382)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(85, 21)
        Me.cmdOk.TabIndex = 17
        Me.cmdOk.Text = "&OK"
        '
        'fraData
        '
        Me.fraData.BackColor = System.Drawing.SystemColors.Control
        Me.fraData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraData.Location = New System.Drawing.Point(12, 312)
        Me.fraData.Name = "fraData"
        Me.fraData.Size = New System.Drawing.Size(527, 53)
        Me.fraData.TabIndex = 0
        Me.fraData.Text = "Data"
        '
        'mskData
        '
        Me.mskData.Caption = "Data:"
        Me.mskData.ConsiderNullAsZero = False
        Me.mskData.DataType = SUControls.SUMaskDataType.sudtDate
        Me.mskData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskData.Location = New System.Drawing.Point(28, 22)
        Me.mskData.Mask = "DD/MM/YYYY"
        Me.mskData.Name = "mskData"
        Me.mskData.Size = New System.Drawing.Size(115, 19)
        Me.mskData.TabIndex = 16
        Me.mskData.Text = ""
        '
        'frmRelatorioCompRodape
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(549, 419)
        Me.HelpContextID = 413010000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(364, 118)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmRelatorioCompRodape"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Dados para Composição do Rodapé do Relatório - Modelo 20 TCE/RJ"
        Me.Controls.Add(Me.PanModelo21)
        Me.PanModelo21.Controls.Add(Me.fraAlmoxarifado)
        Me.fraAlmoxarifado.Controls.Add(Me.mskElaNome21)
        Me.fraAlmoxarifado.Controls.Add(Me.mskElaCargo21)
        Me.fraAlmoxarifado.Controls.Add(Me.mskElaMatricula21)
        Me.PanModelo21.Controls.Add(Me.fraConferencia)
        Me.fraConferencia.Controls.Add(Me.mskConfNome21)
        Me.fraConferencia.Controls.Add(Me.mskConfCargo21)
        Me.fraConferencia.Controls.Add(Me.mskConfMatricula21)
        Me.PanModelo21.Controls.Add(Me.fraVisto21)
        Me.fraVisto21.Controls.Add(Me.mskVistoNome21)
        Me.fraVisto21.Controls.Add(Me.mskVistoCargo21)
        Me.fraVisto21.Controls.Add(Me.mskVistoMatricula21)
        Me.Controls.Add(Me.PanModelo20)
        Me.PanModelo20.Controls.Add(Me.fraElaborado)
        Me.fraElaborado.Controls.Add(Me.mskElaMatricula20)
        Me.fraElaborado.Controls.Add(Me.mskElaNome20)
        Me.PanModelo20.Controls.Add(Me.fraConferido)
        Me.fraConferido.Controls.Add(Me.mskConfNome20)
        Me.fraConferido.Controls.Add(Me.mskConfMatricula20)
        Me.PanModelo20.Controls.Add(Me.fraVisto20)
        Me.fraVisto20.Controls.Add(Me.mskVistoNome20)
        Me.fraVisto20.Controls.Add(Me.mskVistoMatricula20)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.fraData)
        Me.fraData.Controls.Add(Me.mskData)
        CType(Me.PanModelo21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanModelo21.ResumeLayout(False)
        Me.fraAlmoxarifado.ResumeLayout(False)
        CType(Me.mskElaNome21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskElaCargo21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskElaMatricula21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraConferencia.ResumeLayout(False)
        CType(Me.mskConfNome21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskConfCargo21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskConfMatricula21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraVisto21.ResumeLayout(False)
        CType(Me.mskVistoNome21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskVistoCargo21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskVistoMatricula21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanModelo20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanModelo20.ResumeLayout(False)
        Me.fraElaborado.ResumeLayout(False)
        CType(Me.mskElaMatricula20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskElaNome20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraConferido.ResumeLayout(False)
        CType(Me.mskConfNome20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskConfMatricula20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraVisto20.ResumeLayout(False)
        CType(Me.mskVistoNome20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskVistoMatricula20, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraData.ResumeLayout(False)
        CType(Me.mskData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents PanModelo21 As SUControls.SUPictureBox
    Public WithEvents fraAlmoxarifado As SUControls.SUFrame
    Public WithEvents mskElaNome21 As SUControls.SUMask
    Public WithEvents mskElaCargo21 As SUControls.SUMask
    Public WithEvents mskElaMatricula21 As SUControls.SUMask
    Public WithEvents fraConferencia As SUControls.SUFrame
    Public WithEvents mskConfNome21 As SUControls.SUMask
    Public WithEvents mskConfCargo21 As SUControls.SUMask
    Public WithEvents mskConfMatricula21 As SUControls.SUMask
    Public WithEvents fraVisto21 As SUControls.SUFrame
    Public WithEvents mskVistoNome21 As SUControls.SUMask
    Public WithEvents mskVistoCargo21 As SUControls.SUMask
    Public WithEvents mskVistoMatricula21 As SUControls.SUMask
    Public WithEvents PanModelo20 As SUControls.SUPictureBox
    Public WithEvents fraElaborado As SUControls.SUFrame
    Public WithEvents mskElaMatricula20 As SUControls.SUMask
    Public WithEvents mskElaNome20 As SUControls.SUMask
    Public WithEvents fraConferido As SUControls.SUFrame
    Public WithEvents mskConfNome20 As SUControls.SUMask
    Public WithEvents mskConfMatricula20 As SUControls.SUMask
    Public WithEvents fraVisto20 As SUControls.SUFrame
    Public WithEvents mskVistoNome20 As SUControls.SUMask
    Public WithEvents mskVistoMatricula20 As SUControls.SUMask
    Public WithEvents cmdOk As SUControls.SUCommandButton
    Public WithEvents fraData As SUControls.SUFrame
    Public WithEvents mskData As SUControls.SUMask
End Class
