<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImprimeTabelas
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Substitui Dispose para limpar a lista de componentes.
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
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImprimeTabelas))
        Me.picAno = New SUControls.SUPictureBox()
        Me.mskDtAno = New SUControls.SUMask()
        Me.Picture1 = New SUControls.SUPictureBox()
        Me.chkClassificacao0 = New SUControls.SUOptionButton()
        Me.chkClassificacao1 = New SUControls.SUOptionButton()
        Me.cmbTabelas = New SUControls.SUComboBox()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Label2 = New SUControls.SULabel()
        Me.Label1 = New SUControls.SULabel()
        CType(Me.picAno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picAno.SuspendLayout()
        CType(Me.mskDtAno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picAno
        '
        Me.picAno.BackColor = System.Drawing.SystemColors.Control
        Me.picAno.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picAno.Controls.Add(Me.mskDtAno)
        Me.picAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.24!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picAno.ForeColor = System.Drawing.SystemColors.Control
        Me.picAno.Location = New System.Drawing.Point(8, 39)
        Me.picAno.Name = "picAno"
        Me.picAno.Size = New System.Drawing.Size(273, 21)
        Me.picAno.TabIndex = 4
        '
        'mskDtAno
        '
        Me.mskDtAno.Caption = "Ano para Consulta:"
        Me.mskDtAno.ConsiderNullAsZero = False
        Me.mskDtAno.DataType = SUControls.SUMaskDataType.suInteger
        Me.mskDtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtAno.HelpContextID = 1
        Me.mskDtAno.KeyPreview = True
        Me.mskDtAno.Location = New System.Drawing.Point(4, 0)
        Me.mskDtAno.Mask = "####"
        Me.mskDtAno.Name = "mskDtAno"
        Me.mskDtAno.Scrollbars = SUControls.SUMaskScrollbars.suNone
        Me.mskDtAno.Size = New System.Drawing.Size(145, 20)
        Me.mskDtAno.TabIndex = 0
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Picture1.Controls.Add(Me.chkClassificacao0)
        Me.Picture1.Controls.Add(Me.chkClassificacao1)
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.Control
        Me.Picture1.HelpContextID = 2
        Me.Picture1.Location = New System.Drawing.Point(108, 63)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(177, 38)
        Me.Picture1.TabIndex = 5
        '
        'chkClassificacao0
        '
        Me.chkClassificacao0.BackColor = System.Drawing.SystemColors.Control
        Me.chkClassificacao0.Checked = True
        Me.chkClassificacao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClassificacao0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClassificacao0.HelpContextID = 2
        Me.chkClassificacao0.Location = New System.Drawing.Point(4, 0)
        Me.chkClassificacao0.Name = "chkClassificacao0"
        Me.chkClassificacao0.Size = New System.Drawing.Size(75, 18)
        Me.chkClassificacao0.TabIndex = 2
        Me.chkClassificacao0.TabStop = True
        Me.chkClassificacao0.Text = "&Código"
        Me.chkClassificacao0.UseVisualStyleBackColor = False
        '
        'chkClassificacao1
        '
        Me.chkClassificacao1.BackColor = System.Drawing.SystemColors.Control
        Me.chkClassificacao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClassificacao1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClassificacao1.HelpContextID = 2
        Me.chkClassificacao1.Location = New System.Drawing.Point(4, 20)
        Me.chkClassificacao1.Name = "chkClassificacao1"
        Me.chkClassificacao1.Size = New System.Drawing.Size(87, 18)
        Me.chkClassificacao1.TabIndex = 3
        Me.chkClassificacao1.Text = "&Descrição"
        Me.chkClassificacao1.UseVisualStyleBackColor = False
        '
        'cmbTabelas
        '
        Me.cmbTabelas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTabelas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTabelas.HelpContextID = 1
        Me.cmbTabelas.Location = New System.Drawing.Point(76, 103)
        Me.cmbTabelas.Name = "cmbTabelas"
        Me.cmbTabelas.Size = New System.Drawing.Size(217, 21)
        Me.cmbTabelas.Sorted = True
        Me.cmbTabelas.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbTabelas.TabIndex = 1
        Me.cmbTabelas.Visible = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "I"
        sbbButtonBar_B01.[Default] = True
        sbbButtonBar_B01.Text = "Imprime"
        sbbButtonBar_B02.AccessKey = "L"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.[Default] = True
        sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(326, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(20, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Classificar por:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Tabela:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Visible = False
        '
        'frmImprimeTabelas
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(326, 129)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picAno)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.cmbTabelas)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.HelpContextID = 16
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(204, 100)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmImprimeTabelas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tabelas"
        CType(Me.picAno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picAno.ResumeLayout(False)
        CType(Me.mskDtAno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picAno As SUControls.SUPictureBox
    Public WithEvents mskDtAno As SUControls.SUMask
    Public WithEvents Picture1 As SUControls.SUPictureBox
    Public WithEvents chkClassificacao0 As SUControls.SUOptionButton
    Public WithEvents chkClassificacao1 As SUControls.SUOptionButton
    Public WithEvents cmbTabelas As SUControls.SUComboBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
End Class
