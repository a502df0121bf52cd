<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmConsultaBens
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaBens))
        Me.Picture1 = New SUControls.SUPictureBox()
        Me.chkBloqueio = New SUControls.SUCheckBox()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdProduto = New SUControls.SUMask()
        Me.lbldsProduto = New SUControls.SULabel()
        Me.lbldaProduto = New SUControls.SULabel()
        Me.lbldsClassificacao = New SUControls.SULabel()
        Me.lbldsUnidadeMedida = New SUControls.SULabel()
        Me.Label5 = New SUControls.SULabel()
        Me.Label4 = New SUControls.SULabel()
        Me.Label3 = New SUControls.SULabel()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Picture1.Controls.Add(Me.chkBloqueio)
        Me.Picture1.Enabled = False
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.Control
        Me.Picture1.Location = New System.Drawing.Point(432, 128)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(115, 19)
        Me.Picture1.TabIndex = 11
        '
        'chkBloqueio
        '
        Me.chkBloqueio.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueio.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueio.Location = New System.Drawing.Point(14, 4)
        Me.chkBloqueio.Name = "chkBloqueio"
        Me.chkBloqueio.Size = New System.Drawing.Size(95, 18)
        Me.chkBloqueio.TabIndex = 12
        Me.chkBloqueio.Text = "Bloqueado"
        Me.chkBloqueio.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "O"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Consulta"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(548, 39)
        Me.sbbButtonBar.TabIndex = 1
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Caption = "Código:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.Numerico
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 1
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(9, 45)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.Nenhuma
        Me.mskcdProduto.Size = New System.Drawing.Size(120, 20)
        Me.mskcdProduto.TabIndex = 0
        '
        'lbldsProduto
        '
        Me.lbldsProduto.BackColor = System.Drawing.Color.White
        Me.lbldsProduto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lbldsProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsProduto.Location = New System.Drawing.Point(132, 43)
        Me.lbldsProduto.Name = "lbldsProduto"
        Me.lbldsProduto.Size = New System.Drawing.Size(409, 29)
        Me.lbldsProduto.TabIndex = 9
        '
        'lbldaProduto
        '
        Me.lbldaProduto.BackColor = System.Drawing.Color.White
        Me.lbldaProduto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lbldaProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaProduto.Location = New System.Drawing.Point(132, 84)
        Me.lbldaProduto.Name = "lbldaProduto"
        Me.lbldaProduto.Size = New System.Drawing.Size(409, 17)
        Me.lbldaProduto.TabIndex = 2
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.White
        Me.lbldsClassificacao.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(132, 107)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(409, 17)
        Me.lbldsClassificacao.TabIndex = 3
        '
        'lbldsUnidadeMedida
        '
        Me.lbldsUnidadeMedida.BackColor = System.Drawing.Color.White
        Me.lbldsUnidadeMedida.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.lbldsUnidadeMedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsUnidadeMedida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsUnidadeMedida.Location = New System.Drawing.Point(132, 131)
        Me.lbldsUnidadeMedida.Name = "lbldsUnidadeMedida"
        Me.lbldsUnidadeMedida.Size = New System.Drawing.Size(138, 17)
        Me.lbldsUnidadeMedida.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(28, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(103, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Unidade de Medida:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(58, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Classificação:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(42, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Nome Abreviado:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmConsultaBens
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(548, 156)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.mskcdProduto)
        Me.Controls.Add(Me.lbldsProduto)
        Me.Controls.Add(Me.lbldaProduto)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldsUnidadeMedida)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 301100200
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(238, 130)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaBens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "MNESTILO"
        Me.Text = "Consulta Bens Patrimoniais"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents Picture1 As SUControls.SUPictureBox
    Public WithEvents chkBloqueio As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents lbldsProduto As SUControls.SULabel
    Public WithEvents lbldaProduto As SUControls.SULabel
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldsUnidadeMedida As SUControls.SULabel
    Public WithEvents Label5 As SUControls.SULabel
    Public WithEvents Label4 As SUControls.SULabel
    Public WithEvents Label3 As SUControls.SULabel

End Class
