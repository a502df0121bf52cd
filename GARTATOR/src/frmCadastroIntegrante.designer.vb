<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCadastroIntegrante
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
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.mskCdIntegrante = New SUControls.SUMask()
        Me.txtNome = New SUControls.SUMask()
        Me.mskNrCPF = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.mskCdIntegrante, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCPF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskCdIntegrante
        '
        Me.mskCdIntegrante.Alignment = SUControls.SUMaskAlignment.umaAlignmentRight
        Me.mskCdIntegrante.Caption = "Código:"
        Me.mskCdIntegrante.ConsiderNullAsZero = False
        Me.mskCdIntegrante.DataType = SUControls.SUMaskDataType.umzmsNumeric
        Me.mskCdIntegrante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdIntegrante.HelpButton = True
        Me.mskCdIntegrante.KeyPreview = True
        Me.mskCdIntegrante.Location = New System.Drawing.Point(28, 45)
        Me.mskCdIntegrante.Mask = "0000"
        Me.mskCdIntegrante.Name = "mskCdIntegrante"
        Me.mskCdIntegrante.Scrollbars = SUControls.SUMaskScrollbars.umsNone
        Me.mskCdIntegrante.Size = New System.Drawing.Size(101, 20)
        Me.mskCdIntegrante.TabIndex = 8
        '
        'txtNome
        '
        Me.txtNome.Caption = "Nome:"
        Me.txtNome.ConsiderNullAsZero = False
        Me.txtNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNome.KeyPreview = True
        Me.txtNome.Location = New System.Drawing.Point(32, 71)
        Me.txtNome.MaxLength = 100
        Me.txtNome.Name = "txtNome"
        Me.txtNome.Size = New System.Drawing.Size(587, 20)
        Me.txtNome.TabIndex = 9
        '
        'mskNrCPF
        '
        Me.mskNrCPF.Alignment = SUControls.SUMaskAlignment.umaAlignmentRight
        Me.mskNrCPF.Caption = "CPF:"
        Me.mskNrCPF.DataType = SUControls.SUMaskDataType.umzmsNumeric
        Me.mskNrCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCPF.KeyPreview = True
        Me.mskNrCPF.Location = New System.Drawing.Point(40, 93)
        Me.mskNrCPF.Mask = "000.000.###-##"
        Me.mskNrCPF.Name = "mskNrCPF"
        Me.mskNrCPF.Scrollbars = SUControls.SUMaskScrollbars.umsNone
        Me.mskNrCPF.Size = New System.Drawing.Size(121, 20)
        Me.mskNrCPF.TabIndex = 10
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.[Default] = True
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.[Default] = True
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.[Default] = True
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(644, 39)
        Me.sbbButtonBar.TabIndex = 19
        '
        'frmCadastroIntegrante
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(644, 150)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskNrCPF)
        Me.Controls.Add(Me.mskCdIntegrante)
        Me.Controls.Add(Me.txtNome)
        Me.HelpContextID = 994000007
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmCadastroIntegrante"
        Me.Text = "Cadastro de Integrante"
        CType(Me.mskCdIntegrante, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCPF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskCdIntegrante As SUControls.SUMask
    Public WithEvents txtNome As SUControls.SUMask
    Public WithEvents mskNrCPF As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
End Class
