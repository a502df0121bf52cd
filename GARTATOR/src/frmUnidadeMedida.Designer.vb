<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUnidadeMedida
    Inherits SUControls.SUForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents cboTipoDeslocamentoTCE As SUControls.SUComboBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents txtsgUnidadeMedida As SUControls.SUMask
    Public WithEvents txtdsUnidadeMedida As SUControls.SUMask
    Public WithEvents mskcdUnidadeMedida As SUControls.SUMask
    Public WithEvents mskSGUnidadeMedidaTCE As SUControls.SUMask
    Public WithEvents lblTipoDeslocamentoTCE As SUControls.SULabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Me.cboTipoDeslocamentoTCE = New SUControls.SUComboBox
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.txtsgUnidadeMedida = New SUControls.SUMask
        Me.txtdsUnidadeMedida = New SUControls.SUMask
        Me.mskcdUnidadeMedida = New SUControls.SUMask
        Me.mskSGUnidadeMedidaTCE = New SUControls.SUMask
        Me.lblTipoDeslocamentoTCE = New SUControls.SULabel
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsgUnidadeMedida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtdsUnidadeMedida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdUnidadeMedida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskSGUnidadeMedidaTCE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboTipoDeslocamentoTCE
        '
        Me.cboTipoDeslocamentoTCE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoDeslocamentoTCE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTipoDeslocamentoTCE.HelpContextID = 3
        Me.cboTipoDeslocamentoTCE.Location = New System.Drawing.Point(169, 121)
        Me.cboTipoDeslocamentoTCE.Name = "cboTipoDeslocamentoTCE"
        Me.cboTipoDeslocamentoTCE.Size = New System.Drawing.Size(160, 21)
        Me.cboTipoDeslocamentoTCE.Style = 2
        Me.cboTipoDeslocamentoTCE.TabIndex = 4
        Me.cboTipoDeslocamentoTCE.Visible = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = 1
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = False
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(539, 39)
        Me.sbbButtonBar.TabIndex = 3
        '
        'txtsgUnidadeMedida
        '
        Me.txtsgUnidadeMedida.Caption = "Abreviatura:"
        Me.txtsgUnidadeMedida.ConsiderNullAsZero = False
        Me.txtsgUnidadeMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsgUnidadeMedida.KeyPreview = True
        Me.txtsgUnidadeMedida.Location = New System.Drawing.Point(100, 96)
        Me.txtsgUnidadeMedida.MaxLength = 3
        Me.txtsgUnidadeMedida.Name = "txtsgUnidadeMedida"
        Me.txtsgUnidadeMedida.Size = New System.Drawing.Size(126, 20)
        Me.txtsgUnidadeMedida.TabIndex = 2
        '
        'txtdsUnidadeMedida
        '
        Me.txtdsUnidadeMedida.Caption = "Nome:"
        Me.txtdsUnidadeMedida.ConsiderNullAsZero = False
        Me.txtdsUnidadeMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdsUnidadeMedida.KeyPreview = True
        Me.txtdsUnidadeMedida.Location = New System.Drawing.Point(128, 71)
        Me.txtdsUnidadeMedida.MaxLength = 15
        Me.txtdsUnidadeMedida.Name = "txtdsUnidadeMedida"
        Me.txtdsUnidadeMedida.Size = New System.Drawing.Size(329, 20)
        Me.txtdsUnidadeMedida.TabIndex = 1
        '
        'mskcdUnidadeMedida
        '
        Me.mskcdUnidadeMedida.Alignment = 1
        Me.mskcdUnidadeMedida.Caption = "Código:"
        Me.mskcdUnidadeMedida.ConsiderNullAsZero = False
        Me.mskcdUnidadeMedida.DataType = 1
        Me.mskcdUnidadeMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdUnidadeMedida.HelpButton = True
        Me.mskcdUnidadeMedida.KeyPreview = True
        Me.mskcdUnidadeMedida.Location = New System.Drawing.Point(124, 47)
        Me.mskcdUnidadeMedida.Mask = "####"
        Me.mskcdUnidadeMedida.Name = "mskcdUnidadeMedida"
        Me.mskcdUnidadeMedida.Scrollbars = 4
        Me.mskcdUnidadeMedida.Size = New System.Drawing.Size(101, 20)
        Me.mskcdUnidadeMedida.TabIndex = 0
        '
        'mskSGUnidadeMedidaTCE
        '
        Me.mskSGUnidadeMedidaTCE.Alignment = 1
        Me.mskSGUnidadeMedidaTCE.Caption = "Unidade de Medida - TCE/:"
        Me.mskSGUnidadeMedidaTCE.ConsiderNullAsZero = False
        Me.mskSGUnidadeMedidaTCE.DescriptionLength = 25
        Me.mskSGUnidadeMedidaTCE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskSGUnidadeMedidaTCE.HelpButton = True
        Me.mskSGUnidadeMedidaTCE.KeyPreview = True
        Me.mskSGUnidadeMedidaTCE.Location = New System.Drawing.Point(27, 152)
        Me.mskSGUnidadeMedidaTCE.MaxLength = 10
        Me.mskSGUnidadeMedidaTCE.Name = "mskSGUnidadeMedidaTCE"
        Me.mskSGUnidadeMedidaTCE.Scrollbars = 4
        Me.mskSGUnidadeMedidaTCE.Size = New System.Drawing.Size(500, 20)
        Me.mskSGUnidadeMedidaTCE.TabIndex = 6
        '
        'lblTipoDeslocamentoTCE
        '
        Me.lblTipoDeslocamentoTCE.AutoSize = True
        Me.lblTipoDeslocamentoTCE.BackColor = System.Drawing.SystemColors.Control
        Me.lblTipoDeslocamentoTCE.BackStyle = 0
        Me.lblTipoDeslocamentoTCE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDeslocamentoTCE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoDeslocamentoTCE.Location = New System.Drawing.Point(6, 125)
        Me.lblTipoDeslocamentoTCE.Name = "lblTipoDeslocamentoTCE"
        Me.lblTipoDeslocamentoTCE.Size = New System.Drawing.Size(163, 13)
        Me.lblTipoDeslocamentoTCE.TabIndex = 5
        Me.lblTipoDeslocamentoTCE.Text = "Tipo de Deslocamento TCE/MG:"
        Me.lblTipoDeslocamentoTCE.Visible = False
        '
        'frmUnidadeMedida
        '
        Me.BorderStyle = 1
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(539, 180)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.cboTipoDeslocamentoTCE)
        Me.Controls.Add(Me.txtsgUnidadeMedida)
        Me.Controls.Add(Me.txtdsUnidadeMedida)
        Me.Controls.Add(Me.mskcdUnidadeMedida)
        Me.Controls.Add(Me.mskSGUnidadeMedidaTCE)
        Me.Controls.Add(Me.lblTipoDeslocamentoTCE)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(354, 143)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmUnidadeMedida"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Unidade de Medida"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsgUnidadeMedida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtdsUnidadeMedida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdUnidadeMedida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskSGUnidadeMedidaTCE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
