<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLocalizacao
    Inherits SUControls.SUForm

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

    'Requerido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

	Public WithEvents mskDtAno As SUControls.SUMask
	Public WithEvents txtdsResponsavel As SUControls.SUMask
	Public WithEvents txtSigla As SUControls.SUMask
    Public WithEvents txtcdLocalizacao As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
	Public WithEvents txtdsLocalizacao As SUControls.SUMask
    Public WithEvents lblCodigoReduzido As SUControls.SULabel
    Public WithEvents lblReduzido As SUControls.SULabel
    Public WithEvents mskCdCentroCusto As SUControls.SUMask
    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim sbbButtonBar_Button7 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_Button8 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_Button9 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLocalizacao))
        Me.mskDtAno = New SUControls.SUMask()
        Me.txtdsResponsavel = New SUControls.SUMask()
        Me.txtSigla = New SUControls.SUMask()
        Me.txtcdLocalizacao = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.txtdsLocalizacao = New SUControls.SUMask()
        Me.lblCodigoReduzido = New SUControls.SULabel()
        Me.lblReduzido = New SUControls.SULabel()
        Me.mskCdCentroCusto = New SUControls.SUMask()
        CType(Me.mskDtAno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtdsResponsavel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSigla, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtcdLocalizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtdsLocalizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdCentroCusto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskDtAno
        '
        Me.mskDtAno.Alignment = SUControls.SUMaskAlignment.RightAligment
        Me.mskDtAno.Caption = "Ano do Órgão:"
        Me.mskDtAno.ConsiderNullAsZero = False
        Me.mskDtAno.DataType = SUControls.SUMaskDataType.Text
        Me.mskDtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtAno.KeyPreview = True
        Me.mskDtAno.Location = New System.Drawing.Point(16, 47)
        Me.mskDtAno.Mask = "####"
        Me.mskDtAno.Name = "mskDtAno"
        Me.mskDtAno.Scrollbars = SUControls.SUMaskScrollbars.SeeNothing
        Me.mskDtAno.Size = New System.Drawing.Size(114, 20)
        Me.mskDtAno.TabIndex = 0
        '
        'txtdsResponsavel
        '
        Me.txtdsResponsavel.Caption = "Responsável:"
        Me.txtdsResponsavel.ConsiderNullAsZero = False
        Me.txtdsResponsavel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdsResponsavel.KeyPreview = True
        Me.txtdsResponsavel.Location = New System.Drawing.Point(20, 119)
        Me.txtdsResponsavel.MaxLength = 40
        Me.txtdsResponsavel.Name = "txtdsResponsavel"
        Me.txtdsResponsavel.Size = New System.Drawing.Size(437, 20)
        Me.txtdsResponsavel.TabIndex = 4
        '
        'txtSigla
        '
        Me.txtSigla.Caption = "Sigla:"
        Me.txtSigla.ConsiderNullAsZero = False
        Me.txtSigla.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSigla.KeyPreview = True
        Me.txtSigla.Location = New System.Drawing.Point(60, 143)
        Me.txtSigla.MaxLength = 10
        Me.txtSigla.Name = "txtSigla"
        Me.txtSigla.Size = New System.Drawing.Size(115, 20)
        Me.txtSigla.TabIndex = 5
        '
        'txtcdLocalizacao
        '
        Me.txtcdLocalizacao.Caption = "Código:"
        Me.txtcdLocalizacao.ConsiderNullAsZero = False
        Me.txtcdLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcdLocalizacao.HelpButton = True
        Me.txtcdLocalizacao.KeyPreview = True
        Me.txtcdLocalizacao.Location = New System.Drawing.Point(52, 71)
        Me.txtcdLocalizacao.MaxLength = 40
        Me.txtcdLocalizacao.Name = "txtcdLocalizacao"
        Me.txtcdLocalizacao.Size = New System.Drawing.Size(232, 20)
        Me.txtcdLocalizacao.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_Button7.AccessKey = "G"
        sbbButtonBar_Button7.Default = True
        sbbButtonBar_Button7.Enabled = False
        sbbButtonBar_Button7.Text = "Grava"
        sbbButtonBar_Button8.AccessKey = "E"
        sbbButtonBar_Button8.Default = True
        sbbButtonBar_Button8.Enabled = False
        sbbButtonBar_Button8.Text = "Exclui"
        sbbButtonBar_Button9.AccessKey = "L"
        sbbButtonBar_Button9.CausesValidation = False
        sbbButtonBar_Button9.Default = True
        sbbButtonBar_Button9.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button7)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button8)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button9)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(476, 39)
        Me.sbbButtonBar.TabIndex = 2
        '
        'txtdsLocalizacao
        '
        Me.txtdsLocalizacao.Caption = "Descrição:"
        Me.txtdsLocalizacao.ConsiderNullAsZero = False
        Me.txtdsLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdsLocalizacao.KeyPreview = True
        Me.txtdsLocalizacao.Location = New System.Drawing.Point(36, 95)
        Me.txtdsLocalizacao.MaxLength = 40
        Me.txtdsLocalizacao.Name = "txtdsLocalizacao"
        Me.txtdsLocalizacao.Size = New System.Drawing.Size(421, 20)
        Me.txtdsLocalizacao.TabIndex = 3
        '
        'lblCodigoReduzido
        '
        Me.lblCodigoReduzido.BackColor = System.Drawing.Color.LightYellow
        Me.lblCodigoReduzido.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblCodigoReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoReduzido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCodigoReduzido.Location = New System.Drawing.Point(360, 73)
        Me.lblCodigoReduzido.Name = "lblCodigoReduzido"
        Me.lblCodigoReduzido.Size = New System.Drawing.Size(97, 13)
        Me.lblCodigoReduzido.TabIndex = 6
        Me.lblCodigoReduzido.Visible = False
        '
        'lblReduzido
        '
        Me.lblReduzido.BackColor = System.Drawing.SystemColors.Control
        Me.lblReduzido.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReduzido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReduzido.Location = New System.Drawing.Point(292, 73)
        Me.lblReduzido.Name = "lblReduzido"
        Me.lblReduzido.Size = New System.Drawing.Size(65, 13)
        Me.lblReduzido.TabIndex = 7
        Me.lblReduzido.Text = "Reduzido:"
        Me.lblReduzido.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblReduzido.Visible = False
        '
        'mskCdCentroCusto
        '
        Me.mskCdCentroCusto.Caption = "Centro de Custo:"
        Me.mskCdCentroCusto.ConsiderNullAsZero = False
        Me.mskCdCentroCusto.DescriptionLength = 15
        Me.mskCdCentroCusto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdCentroCusto.HelpButton = True
        Me.mskCdCentroCusto.KeyPreview = True
        Me.mskCdCentroCusto.Location = New System.Drawing.Point(8, 169)
        Me.mskCdCentroCusto.MaxLength = 32767
        Me.mskCdCentroCusto.Name = "mskCdCentroCusto"
        Me.mskCdCentroCusto.Size = New System.Drawing.Size(455, 20)
        Me.mskCdCentroCusto.TabIndex = 8
        '
        'frmLocalizacao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(476, 193)
        Me.Controls.Add(Me.mskCdCentroCusto)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskDtAno)
        Me.Controls.Add(Me.txtdsResponsavel)
        Me.Controls.Add(Me.txtSigla)
        Me.Controls.Add(Me.txtcdLocalizacao)
        Me.Controls.Add(Me.txtdsLocalizacao)
        Me.Controls.Add(Me.lblCodigoReduzido)
        Me.Controls.Add(Me.lblReduzido)
        Me.HelpContextID = 103000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(118, 189)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmLocalizacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Órgão Requisitante"
        CType(Me.mskDtAno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtdsResponsavel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSigla, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtcdLocalizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtdsLocalizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdCentroCusto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
