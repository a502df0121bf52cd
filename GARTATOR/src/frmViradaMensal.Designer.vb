<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmViradaMensal
    Inherits SUControls.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim sbbButtonBar_Button1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_Button2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_Button3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViradaMensal))
        Me.picCopiaOrgaoAno = New SUControls.SUPictureBox()
        Me.mskDtAnoDestino = New SUControls.SUMask()
        Me.mskDtAnoOrigem = New SUControls.SUMask()
        Me.picViradaMensal = New SUControls.SUPictureBox()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.picCopiaOrgaoAno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picCopiaOrgaoAno.SuspendLayout()
        CType(Me.mskDtAnoDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtAnoOrigem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picViradaMensal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picViradaMensal.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picCopiaOrgaoAno
        '
        Me.picCopiaOrgaoAno.BackColor = System.Drawing.SystemColors.Control
        Me.picCopiaOrgaoAno.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picCopiaOrgaoAno.Controls.Add(Me.mskDtAnoDestino)
        Me.picCopiaOrgaoAno.Controls.Add(Me.mskDtAnoOrigem)
        Me.picCopiaOrgaoAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCopiaOrgaoAno.ForeColor = System.Drawing.SystemColors.Control
        Me.picCopiaOrgaoAno.Location = New System.Drawing.Point(4, 107)
        Me.picCopiaOrgaoAno.Name = "picCopiaOrgaoAno"
        Me.picCopiaOrgaoAno.Size = New System.Drawing.Size(473, 61)
        Me.picCopiaOrgaoAno.TabIndex = 1
        '
        'mskDtAnoDestino
        '
        Me.mskDtAnoDestino.Caption = "Ano de destino:"
        Me.mskDtAnoDestino.ConsiderNullAsZero = False
        Me.mskDtAnoDestino.DataType = SUControls.SUMaskDataType.Numero
        Me.mskDtAnoDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtAnoDestino.HelpContextID = 2
        Me.mskDtAnoDestino.KeyPreview = True
        Me.mskDtAnoDestino.Location = New System.Drawing.Point(176, 12)
        Me.mskDtAnoDestino.Mask = "####"
        Me.mskDtAnoDestino.Name = "mskDtAnoDestino"
        Me.mskDtAnoDestino.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskDtAnoDestino.Size = New System.Drawing.Size(129, 20)
        Me.mskDtAnoDestino.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.mskDtAnoDestino, "Informe o ano de destino, para o qual será copiado")
        '
        'mskDtAnoOrigem
        '
        Me.mskDtAnoOrigem.Caption = "Ano de origem:"
        Me.mskDtAnoOrigem.ConsiderNullAsZero = False
        Me.mskDtAnoOrigem.DataType = SUControls.SUMaskDataType.Numero
        Me.mskDtAnoOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtAnoOrigem.HelpContextID = 1
        Me.mskDtAnoOrigem.KeyPreview = True
        Me.mskDtAnoOrigem.Location = New System.Drawing.Point(20, 12)
        Me.mskDtAnoOrigem.Mask = "####"
        Me.mskDtAnoOrigem.Name = "mskDtAnoOrigem"
        Me.mskDtAnoOrigem.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskDtAnoOrigem.Size = New System.Drawing.Size(125, 20)
        Me.mskDtAnoOrigem.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.mskDtAnoOrigem, "Informe o ano de origem, o qual será copiado")
        '
        'picViradaMensal
        '
        Me.picViradaMensal.BackColor = System.Drawing.SystemColors.Control
        Me.picViradaMensal.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picViradaMensal.Controls.Add(Me.mskcdAlmoxarifado)
        Me.picViradaMensal.Controls.Add(Me.mskdtMovimento)
        Me.picViradaMensal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picViradaMensal.ForeColor = System.Drawing.SystemColors.Control
        Me.picViradaMensal.Location = New System.Drawing.Point(4, 44)
        Me.picViradaMensal.Name = "picViradaMensal"
        Me.picViradaMensal.Size = New System.Drawing.Size(473, 57)
        Me.picViradaMensal.TabIndex = 5
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numero
        Me.mskcdAlmoxarifado.DescriptionLength = 25
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(39, 4)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(409, 20)
        Me.mskcdAlmoxarifado.TabIndex = 0
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.Data
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 2
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(7, 28)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtMovimento.Size = New System.Drawing.Size(183, 20)
        Me.mskdtMovimento.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_Button1.AccessKey = "G"
        sbbButtonBar_Button1.Default = True
        sbbButtonBar_Button1.Enabled = False
        sbbButtonBar_Button1.Text = "Grava"
        sbbButtonBar_Button2.AccessKey = "E"
        sbbButtonBar_Button2.CausesValidation = False
        sbbButtonBar_Button2.Default = True
        sbbButtonBar_Button2.Text = "Exclui"
        sbbButtonBar_Button3.AccessKey = "L"
        sbbButtonBar_Button3.CausesValidation = False
        sbbButtonBar_Button3.Default = True
        sbbButtonBar_Button3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button1)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button2)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(480, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'frmViradaMensal
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(480, 100)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picCopiaOrgaoAno)
        Me.Controls.Add(Me.picViradaMensal)
        Me.HelpContextID = 511000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(166, 202)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmViradaMensal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Virada Mensal"
        CType(Me.picCopiaOrgaoAno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picCopiaOrgaoAno.ResumeLayout(False)
        CType(Me.mskDtAnoDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtAnoOrigem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picViradaMensal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picViradaMensal.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picCopiaOrgaoAno As SUControls.SUPictureBox
    Public WithEvents mskDtAnoDestino As SUControls.SUMask
    Public WithEvents mskDtAnoOrigem As SUControls.SUMask
    Public WithEvents picViradaMensal As SUControls.SUPictureBox
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
End Class
