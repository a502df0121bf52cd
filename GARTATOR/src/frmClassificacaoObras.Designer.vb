<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClassificacaoObras
    Inherits SUControls.SUForm

    Implements SULibrary.ISUFormControlado(Of clrClassificacaoObras)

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
        Dim SmartButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SmartButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SmartButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClassificacaoObras))
        Me.TxtCdClassificacao = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.TxtDsClassificacao = New SUControls.SUMask()
        Me.lblReduzido = New SUControls.SULabel()
        Me.lblCodigoReduzido = New SUControls.SULabel()
        CType(Me.TxtCdClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDsClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtCdClassificacao
        '
        Me.TxtCdClassificacao.Caption = "Código:"
        Me.TxtCdClassificacao.ConsiderNullAsZero = False
        Me.TxtCdClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCdClassificacao.HelpButton = True
        Me.TxtCdClassificacao.KeyPreview = True
        Me.TxtCdClassificacao.Location = New System.Drawing.Point(21, 47)
        Me.TxtCdClassificacao.MaxLength = 40
        Me.TxtCdClassificacao.Name = "TxtCdClassificacao"
        Me.TxtCdClassificacao.Size = New System.Drawing.Size(232, 20)
        Me.TxtCdClassificacao.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, VBLibrary.VBRUN.AlignConstants)
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SmartButtonBarButton1.AccessKey = "G"
        SmartButtonBarButton1.Default = True
        SmartButtonBarButton1.Enabled = False
        SmartButtonBarButton1.Text = "Grava"
        SmartButtonBarButton2.AccessKey = "E"
        SmartButtonBarButton2.Default = True
        SmartButtonBarButton2.Enabled = False
        SmartButtonBarButton2.Text = "Exclui"
        SmartButtonBarButton3.AccessKey = "L"
        SmartButtonBarButton3.CausesValidation = False
        SmartButtonBarButton3.Default = True
        SmartButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SmartButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SmartButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SmartButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(536, 39)
        Me.sbbButtonBar.TabIndex = 1
        '
        'TxtDsClassificacao
        '
        Me.TxtDsClassificacao.Caption = "Descrição:"
        Me.TxtDsClassificacao.ConsiderNullAsZero = False
        Me.TxtDsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDsClassificacao.KeyPreview = True
        Me.TxtDsClassificacao.Location = New System.Drawing.Point(5, 71)
        Me.TxtDsClassificacao.MaxLength = 60
        Me.TxtDsClassificacao.Name = "TxtDsClassificacao"
        Me.TxtDsClassificacao.Size = New System.Drawing.Size(525, 20)
        Me.TxtDsClassificacao.TabIndex = 2
        '
        'lblReduzido
        '
        Me.lblReduzido.BackColor = System.Drawing.SystemColors.Control
        Me.lblReduzido.BackStyle = VBLibrary.VB6BackStyleConstants.OpaqueTransparent
        Me.lblReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReduzido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReduzido.Location = New System.Drawing.Point(252, 50)
        Me.lblReduzido.Name = "lblReduzido"
        Me.lblReduzido.Size = New System.Drawing.Size(65, 13)
        Me.lblReduzido.TabIndex = 3
        Me.lblReduzido.Text = "Reduzido:"
        Me.lblReduzido.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblReduzido.Visible = False
        '
        'lblCodigoReduzido
        '
        Me.lblCodigoReduzido.BackColor = System.Drawing.Color.LightYellow
        Me.lblCodigoReduzido.BackStyle = VBLibrary.VB6BackStyleConstants.OpaqueTransparent
        Me.lblCodigoReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoReduzido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCodigoReduzido.Location = New System.Drawing.Point(324, 50)
        Me.lblCodigoReduzido.Name = "lblCodigoReduzido"
        Me.lblCodigoReduzido.Size = New System.Drawing.Size(73, 13)
        Me.lblCodigoReduzido.TabIndex = 4
        Me.lblCodigoReduzido.Visible = False
        '
        'frmClassificacaoObras
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(536, 98)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.TxtCdClassificacao)
        Me.Controls.Add(Me.TxtDsClassificacao)
        Me.Controls.Add(Me.lblReduzido)
        Me.Controls.Add(Me.lblCodigoReduzido)
        Me.HelpContextID = 102030000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(331, 360)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmClassificacaoObras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Classificação (Obras e Serviços)"
        CType(Me.TxtCdClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDsClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents TxtCdClassificacao As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents TxtDsClassificacao As SUControls.SUMask
    Public WithEvents lblReduzido As SUControls.SULabel
    Public WithEvents lblCodigoReduzido As SUControls.SULabel
End Class
