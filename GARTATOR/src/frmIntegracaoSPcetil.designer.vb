<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIntegracaoSPcetil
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
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIntegracaoSPcetil))
        Me.fraUtilizaIntegracao = New SUControls.SUFrame()
        Me.txtdsCaminho = New SUControls.SUMask()
        Me.chkUtilizaIntegracao = New SUControls.SUCheckBox()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.fraUtilizaIntegracao.SuspendLayout()
        CType(Me.txtdsCaminho, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fraUtilizaIntegracao
        '
        Me.fraUtilizaIntegracao.BackColor = System.Drawing.SystemColors.Control
        Me.fraUtilizaIntegracao.Controls.Add(Me.txtdsCaminho)
        Me.fraUtilizaIntegracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraUtilizaIntegracao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraUtilizaIntegracao.Location = New System.Drawing.Point(16, 71)
        Me.fraUtilizaIntegracao.Name = "fraUtilizaIntegracao"
        Me.fraUtilizaIntegracao.Size = New System.Drawing.Size(453, 57)
        Me.fraUtilizaIntegracao.TabIndex = 3
        Me.fraUtilizaIntegracao.TabStop = False
        '
        'txtdsCaminho
        '
        Me.txtdsCaminho.Caption = "Caminho:"
        Me.txtdsCaminho.ConsiderNullAsZero = False
        Me.txtdsCaminho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdsCaminho.HelpButton = True
        Me.txtdsCaminho.HelpContextID = 2
        Me.txtdsCaminho.KeyPreview = True
        Me.txtdsCaminho.Location = New System.Drawing.Point(8, 21)
        Me.txtdsCaminho.MaxLength = 40
        Me.txtdsCaminho.Name = "txtdsCaminho"
        Me.txtdsCaminho.Size = New System.Drawing.Size(440, 20)
        Me.txtdsCaminho.TabIndex = 1
        '
        'chkUtilizaIntegracao
        '
        Me.chkUtilizaIntegracao.BackColor = System.Drawing.SystemColors.Control
        Me.chkUtilizaIntegracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUtilizaIntegracao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUtilizaIntegracao.HelpContextID = 1
        Me.chkUtilizaIntegracao.Location = New System.Drawing.Point(20, 51)
        Me.chkUtilizaIntegracao.Name = "chkUtilizaIntegracao"
        Me.chkUtilizaIntegracao.Size = New System.Drawing.Size(419, 18)
        Me.chkUtilizaIntegracao.TabIndex = 0
        Me.chkUtilizaIntegracao.Text = "&Utiliza integração com o sistema {0} SP"
        Me.chkUtilizaIntegracao.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Grava"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(479, 39)
        Me.sbbButtonBar.TabIndex = 4
        '
        'frmIntegracaoSPcetil
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(479, 136)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.fraUtilizaIntegracao)
        Me.Controls.Add(Me.chkUtilizaIntegracao)
        Me.HelpContextID = 513000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(181, 165)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmIntegracaoSPcetil"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Integração com o Sistema {0} SP"
        Me.fraUtilizaIntegracao.ResumeLayout(False)
        CType(Me.txtdsCaminho, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents fraUtilizaIntegracao As SUControls.SUFrame
    Public WithEvents txtdsCaminho As SUControls.SUMask
    Public WithEvents chkUtilizaIntegracao As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
End Class
