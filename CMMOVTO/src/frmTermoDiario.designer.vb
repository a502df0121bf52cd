<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTermoDiario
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
        Dim SbIb_0 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbIb_1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTermoDiario))
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.msknrLivro = New SUControls.SUMask()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskNrPagina = New SUControls.SUMask()
        Me.Label5 = New SUControls.SULabel()
        Me.Label10 = New SUControls.SULabel()
        Me.Label8 = New SUControls.SULabel()
        Me.Label4 = New SUControls.SULabel()
        Me.Label3 = New SUControls.SULabel()
        Me.Label2 = New SUControls.SULabel()
        Me.Label1 = New SUControls.SULabel()
        Me.fraTermoEncerramento = New SUControls.SUFrame()
        Me.txtTermoEncerramento = New SUControls.SUMask()
        Me.fraTermoAbertura = New SUControls.SUFrame()
        Me.txtTermoAbertura = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrLivro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskNrPagina, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTermoEncerramento.SuspendLayout()
        CType(Me.txtTermoEncerramento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTermoAbertura.SuspendLayout()
        CType(Me.txtTermoAbertura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpContextID = 2
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(189, 400)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(121, 20)
        Me.mskcdAlmoxarifado.TabIndex = 3
        '
        'msknrLivro
        '
        Me.msknrLivro.Caption = "Número do Livro:"
        Me.msknrLivro.ConsiderNullAsZero = False
        Me.msknrLivro.DataType = SUControls.SUMaskDataType.Int
        Me.msknrLivro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrLivro.HelpContextID = 1
        Me.msknrLivro.KeyPreview = True
        Me.msknrLivro.Location = New System.Drawing.Point(30, 401)
        Me.msknrLivro.Mask = "####"
        Me.msknrLivro.Name = "msknrLivro"
        Me.msknrLivro.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.msknrLivro.Size = New System.Drawing.Size(129, 20)
        Me.msknrLivro.TabIndex = 4
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskNrPagina)
        Me.Frame3D1.Controls.Add(Me.Label5)
        Me.Frame3D1.Controls.Add(Me.Label10)
        Me.Frame3D1.Controls.Add(Me.Label8)
        Me.Frame3D1.Controls.Add(Me.Label4)
        Me.Frame3D1.Controls.Add(Me.Label3)
        Me.Frame3D1.Controls.Add(Me.Label2)
        Me.Frame3D1.Controls.Add(Me.Label1)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(12, 43)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(517, 77)
        Me.Frame3D1.TabIndex = 11
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Campos Variáveis"
        '
        'mskNrPagina
        '
        Me.mskNrPagina.Caption = "Número de Páginas:"
        Me.mskNrPagina.ConsiderNullAsZero = False
        Me.mskNrPagina.DataType = SUControls.SUMaskDataType.Int
        Me.mskNrPagina.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrPagina.HelpContextID = 1
        Me.mskNrPagina.KeyPreview = True
        Me.mskNrPagina.Location = New System.Drawing.Point(368, 20)
        Me.mskNrPagina.Mask = "####"
        Me.mskNrPagina.Name = "mskNrPagina"
        Me.mskNrPagina.Scrollbars = SUControls.SUMaskScrollbars.None
        Me.mskNrPagina.Size = New System.Drawing.Size(141, 20)
        Me.mskNrPagina.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Lime
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(156, 45)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(209, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "@7 - Número do Inventário"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Lime
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(156, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(209, 13)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "@6 - Responsável"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Lime
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(156, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(209, 13)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "@5 - Almoxarifado do Inventário"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Lime
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(12, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(137, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "@2 - Número do Livro"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Lime
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(12, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(137, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "@4 - Folha Final"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Lime
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(137, 13)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "@3 - Folha Inicial"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Lime
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 13)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "@1 - Número de Folhas"
        '
        'fraTermoEncerramento
        '
        Me.fraTermoEncerramento.BackColor = System.Drawing.SystemColors.Control
        Me.fraTermoEncerramento.Controls.Add(Me.txtTermoEncerramento)
        Me.fraTermoEncerramento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTermoEncerramento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTermoEncerramento.Location = New System.Drawing.Point(12, 231)
        Me.fraTermoEncerramento.Name = "fraTermoEncerramento"
        Me.fraTermoEncerramento.Size = New System.Drawing.Size(501, 97)
        Me.fraTermoEncerramento.TabIndex = 8
        Me.fraTermoEncerramento.TabStop = False
        Me.fraTermoEncerramento.Text = "Termo de Encerramento"
        '
        'txtTermoEncerramento
        '
        Me.txtTermoEncerramento.ConsiderNullAsZero = False
        Me.txtTermoEncerramento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTermoEncerramento.HelpContextID = 3
        Me.txtTermoEncerramento.KeyPreview = True
        Me.txtTermoEncerramento.Location = New System.Drawing.Point(12, 20)
        Me.txtTermoEncerramento.MaxLength = 1000
        Me.txtTermoEncerramento.MultiLine = True
        Me.txtTermoEncerramento.Name = "txtTermoEncerramento"
        Me.txtTermoEncerramento.Size = New System.Drawing.Size(473, 65)
        Me.txtTermoEncerramento.TabIndex = 2
        '
        'fraTermoAbertura
        '
        Me.fraTermoAbertura.BackColor = System.Drawing.SystemColors.Control
        Me.fraTermoAbertura.Controls.Add(Me.txtTermoAbertura)
        Me.fraTermoAbertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTermoAbertura.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTermoAbertura.Location = New System.Drawing.Point(12, 127)
        Me.fraTermoAbertura.Name = "fraTermoAbertura"
        Me.fraTermoAbertura.Size = New System.Drawing.Size(501, 97)
        Me.fraTermoAbertura.TabIndex = 9
        Me.fraTermoAbertura.TabStop = False
        Me.fraTermoAbertura.Text = "Termo de Abertura"
        '
        'txtTermoAbertura
        '
        Me.txtTermoAbertura.ConsiderNullAsZero = False
        Me.txtTermoAbertura.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTermoAbertura.HelpContextID = 2
        Me.txtTermoAbertura.KeyPreview = True
        Me.txtTermoAbertura.Location = New System.Drawing.Point(12, 20)
        Me.txtTermoAbertura.MaxLength = 1000
        Me.txtTermoAbertura.MultiLine = True
        Me.txtTermoAbertura.Name = "txtTermoAbertura"
        Me.txtTermoAbertura.Size = New System.Drawing.Size(473, 65)
        Me.txtTermoAbertura.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbIb_0.AccessKey = "G"
        SbIb_0.Default = True
        SbIb_0.Text = "Grava"
        SbIb_1.AccessKey = "L"
        SbIb_1.CausesValidation = False
        SbIb_1.Default = True
        SbIb_1.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbIb_0)
        Me.sbbButtonBar.Buttons.Add(SbIb_1)
        Me.sbbButtonBar.ClosingMessage = False
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(529, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'frmTermoDiario
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(529, 342)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.msknrLivro)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.fraTermoEncerramento)
        Me.Controls.Add(Me.fraTermoAbertura)
        Me.HelpContextID = 207000100
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(51, 123)
        Me.MaxButton = False
        Me.Name = "frmTermoDiario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Termos de Abertura e Encerramento de Inventário"
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrLivro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskNrPagina, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTermoEncerramento.ResumeLayout(False)
        CType(Me.txtTermoEncerramento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTermoAbertura.ResumeLayout(False)
        CType(Me.txtTermoAbertura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents msknrLivro As SUControls.SUMask
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskNrPagina As SUControls.SUMask
    Public WithEvents Label5 As SUControls.SULabel
    Public WithEvents Label10 As SUControls.SULabel
    Public WithEvents Label8 As SUControls.SULabel
    Public WithEvents Label4 As SUControls.SULabel
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
    Public WithEvents fraTermoEncerramento As SUControls.SUFrame
    Public WithEvents txtTermoEncerramento As SUControls.SUMask
    Public WithEvents fraTermoAbertura As SUControls.SUFrame
    Public WithEvents txtTermoAbertura As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
End Class
