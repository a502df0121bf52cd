<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBloqueio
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
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBloqueio))
        Me.Picture1 = New SUControls.SUPictureBox()
        Me.optBloqueio = New SUControls.SUOptionButton()
        Me.optDesbloqueio = New SUControls.SUOptionButton()
        Me.mskdtBloqueio = New SUControls.SUMask()
        Me.txtdsMotivo = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Label6 = New SUControls.SULabel()
        Me.lblDsAlmoxarifado = New SUControls.SULabel()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        CType(Me.mskdtBloqueio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtdsMotivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.Picture1.Controls.Add(Me.optBloqueio)
        Me.Picture1.Controls.Add(Me.optDesbloqueio)
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.Control
        Me.Picture1.Location = New System.Drawing.Point(100, 67)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(285, 17)
        Me.Picture1.TabIndex = 5
        '
        'optBloqueio
        '
        Me.optBloqueio.BackColor = System.Drawing.SystemColors.Control
        Me.optBloqueio.Checked = True
        Me.optBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optBloqueio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optBloqueio.HelpContextID = 4
        Me.optBloqueio.Location = New System.Drawing.Point(0, 0)
        Me.optBloqueio.Name = "optBloqueio"
        Me.optBloqueio.Size = New System.Drawing.Size(95, 18)
        Me.optBloqueio.TabIndex = 1
        Me.optBloqueio.TabStop = True
        Me.optBloqueio.Text = "&Bloqueio"
        Me.optBloqueio.UseVisualStyleBackColor = False
        '
        'optDesbloqueio
        '
        Me.optDesbloqueio.BackColor = System.Drawing.SystemColors.Control
        Me.optDesbloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDesbloqueio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDesbloqueio.HelpContextID = 4
        Me.optDesbloqueio.Location = New System.Drawing.Point(101, 0)
        Me.optDesbloqueio.Name = "optDesbloqueio"
        Me.optDesbloqueio.Size = New System.Drawing.Size(111, 18)
        Me.optDesbloqueio.TabIndex = 2
        Me.optDesbloqueio.Text = "&Desbloqueio"
        Me.optDesbloqueio.UseVisualStyleBackColor = False
        '
        'mskdtBloqueio
        '
        Me.mskdtBloqueio.Caption = "Data do Bloqueio:"
        Me.mskdtBloqueio.ConsiderNullAsZero = False
        Me.mskdtBloqueio.DataType = SUControls.SUMaskDataType.Char
        Me.mskdtBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtBloqueio.HelpContextID = 2
        Me.mskdtBloqueio.KeyPreview = True
        Me.mskdtBloqueio.Location = New System.Drawing.Point(4, 91)
        Me.mskdtBloqueio.Mask = "00/0000"
        Me.mskdtBloqueio.Name = "mskdtBloqueio"
        Me.mskdtBloqueio.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtBloqueio.Size = New System.Drawing.Size(154, 20)
        Me.mskdtBloqueio.TabIndex = 3
        '
        'txtdsMotivo
        '
        Me.txtdsMotivo.Caption = "Motivo:"
        Me.txtdsMotivo.ConsiderNullAsZero = False
        Me.txtdsMotivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdsMotivo.HelpContextID = 3
        Me.txtdsMotivo.KeyPreview = True
        Me.txtdsMotivo.Location = New System.Drawing.Point(56, 115)
        Me.txtdsMotivo.MaxLength = 255
        Me.txtdsMotivo.MultiLine = True
        Me.txtdsMotivo.Name = "txtdsMotivo"
        Me.txtdsMotivo.Size = New System.Drawing.Size(369, 45)
        Me.txtdsMotivo.TabIndex = 4
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Char
        Me.mskcdAlmoxarifado.DescriptionLength = 23
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(28, 43)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(391, 20)
        Me.mskcdAlmoxarifado.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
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
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(431, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(4, 67)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 15)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Movimento:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDsAlmoxarifado
        '
        Me.lblDsAlmoxarifado.BackColor = System.Drawing.SystemColors.Control
        Me.lblDsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsAlmoxarifado.Location = New System.Drawing.Point(164, 44)
        Me.lblDsAlmoxarifado.Name = "lblDsAlmoxarifado"
        Me.lblDsAlmoxarifado.Size = New System.Drawing.Size(257, 15)
        Me.lblDsAlmoxarifado.TabIndex = 8
        '
        'frmBloqueio
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(431, 172)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.mskdtBloqueio)
        Me.Controls.Add(Me.txtdsMotivo)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblDsAlmoxarifado)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 510000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(250, 197)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmBloqueio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "MNESTILO"
        Me.Text = "Bloqueio de Movimentação"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        CType(Me.mskdtBloqueio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtdsMotivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Picture1 As SUControls.SUPictureBox
    Public WithEvents optBloqueio As SUControls.SUOptionButton
    Public WithEvents optDesbloqueio As SUControls.SUOptionButton
    Public WithEvents mskdtBloqueio As SUControls.SUMask
    Public WithEvents txtdsMotivo As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Label6 As SUControls.SULabel
    Public WithEvents lblDsAlmoxarifado As SUControls.SULabel
End Class
