<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaTabelas
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim sbbButtonBar_Button2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_Button3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim trgConsulta_Layout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgConsulta_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaTabelas))
        Me.picAno = New SUControls.SUPictureBox()
        Me.mskDtAno = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.PicPercentual = New SUControls.SUPictureBox()
        Me.chkClassificacao0 = New SUControls.SUOptionButton()
        Me.chkClassificacao1 = New SUControls.SUOptionButton()
        Me.trgConsulta = New SUControls.SUGrid()
        Me.cmbTabelas = New SUControls.SUComboBox()
        Me.picUnidadeGestora = New SUControls.SUFrame()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.lblClassificar = New SUControls.SULabel()
        Me.lbltabela = New SUControls.SULabel()
        CType(Me.picAno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picAno.SuspendLayout()
        CType(Me.mskDtAno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicPercentual, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicPercentual.SuspendLayout()
        CType(Me.trgConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picUnidadeGestora.SuspendLayout()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picAno
        '
        Me.picAno.BackColor = System.Drawing.SystemColors.Control
        Me.picAno.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picAno.Controls.Add(Me.mskDtAno)
        Me.picAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picAno.ForeColor = System.Drawing.SystemColors.Control
        Me.picAno.Location = New System.Drawing.Point(4, 81)
        Me.picAno.Name = "picAno"
        Me.picAno.Size = New System.Drawing.Size(165, 21)
        Me.picAno.TabIndex = 2
        '
        'mskDtAno
        '
        Me.mskDtAno.Caption = "Ano para Consulta:"
        Me.mskDtAno.ConsiderNullAsZero = False
        Me.mskDtAno.DataType = SUControls.SUMaskDataType.sudtNumeric
        Me.mskDtAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtAno.KeyPreview = True
        Me.mskDtAno.Location = New System.Drawing.Point(4, 0)
        Me.mskDtAno.Mask = "####"
        Me.mskDtAno.Name = "mskDtAno"
        Me.mskDtAno.Scrollbars = SUControls.SUMaskScrollbars.sumOnNone
        Me.mskDtAno.Size = New System.Drawing.Size(145, 20)
        Me.mskDtAno.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_Button2.AccessKey = "O"
        sbbButtonBar_Button2.[Default] = True
        sbbButtonBar_Button2.Text = "Consulta"
        sbbButtonBar_Button3.AccessKey = "L"
        sbbButtonBar_Button3.CausesValidation = False
        sbbButtonBar_Button3.[Default] = True
        sbbButtonBar_Button3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button2)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(794, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'PicPercentual
        '
        Me.PicPercentual.BackColor = System.Drawing.SystemColors.Control
        Me.PicPercentual.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.PicPercentual.Controls.Add(Me.chkClassificacao0)
        Me.PicPercentual.Controls.Add(Me.chkClassificacao1)
        Me.PicPercentual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicPercentual.ForeColor = System.Drawing.SystemColors.Control
        Me.PicPercentual.Location = New System.Drawing.Point(248, 83)
        Me.PicPercentual.Name = "PicPercentual"
        Me.PicPercentual.Size = New System.Drawing.Size(157, 16)
        Me.PicPercentual.TabIndex = 2
        Me.PicPercentual.TabStop = False
        '
        'chkClassificacao0
        '
        Me.chkClassificacao0.BackColor = System.Drawing.SystemColors.Control
        Me.chkClassificacao0.Checked = True
        Me.chkClassificacao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClassificacao0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClassificacao0.Location = New System.Drawing.Point(0, 0)
        Me.chkClassificacao0.Name = "chkClassificacao0"
        Me.chkClassificacao0.Size = New System.Drawing.Size(75, 18)
        Me.chkClassificacao0.TabIndex = 0
        Me.chkClassificacao0.TabStop = True
        Me.chkClassificacao0.Text = "&Código"
        Me.chkClassificacao0.UseVisualStyleBackColor = False
        '
        'chkClassificacao1
        '
        Me.chkClassificacao1.BackColor = System.Drawing.SystemColors.Control
        Me.chkClassificacao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClassificacao1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClassificacao1.Location = New System.Drawing.Point(77, 0)
        Me.chkClassificacao1.Name = "chkClassificacao1"
        Me.chkClassificacao1.Size = New System.Drawing.Size(91, 18)
        Me.chkClassificacao1.TabIndex = 1
        Me.chkClassificacao1.Text = "&Descrição"
        Me.chkClassificacao1.UseVisualStyleBackColor = False
        '
        'trgConsulta
        '
        Me.trgConsulta.AutoRedraw = True
        Me.trgConsulta.DataMode = SUControls.SUGridDataMode.DataModeKey
        Me.trgConsulta.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgConsulta.KeyPreview = True
        trgConsulta_L01C01.Mask = "&&&&&"
        trgConsulta_L01C01.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        trgConsulta_L01C01.VListStyle = 0
        trgConsulta_L01C01.ZeroIsValid = False
        trgConsulta_Layout1.Columns.Add(trgConsulta_L01C01)
        Me.trgConsulta.Layouts.Add(trgConsulta_Layout1)
        Me.trgConsulta.LineInsertType = SUControls.SUGridLineInsertType.sugltAsPrevious
        Me.trgConsulta.Location = New System.Drawing.Point(4, 107)
        Me.trgConsulta.Name = "trgConsulta"
        Me.trgConsulta.RemoveEmptyRowOnExit = True
        Me.trgConsulta.Size = New System.Drawing.Size(787, 466)
        Me.trgConsulta.TabIndex = 6
        Me.trgConsulta.TabStop = False
        '
        'cmbTabelas
        '
        Me.cmbTabelas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTabelas.Enabled = False
        Me.cmbTabelas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTabelas.Location = New System.Drawing.Point(468, 79)
        Me.cmbTabelas.Name = "cmbTabelas"
        Me.cmbTabelas.Size = New System.Drawing.Size(125, 21)
        Me.cmbTabelas.Sorted = True
        Me.cmbTabelas.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cmbTabelas.TabIndex = 5
        Me.cmbTabelas.TabStop = False
        Me.cmbTabelas.Visible = False
        '
        'picUnidadeGestora
        '
        Me.picUnidadeGestora.BackColor = System.Drawing.SystemColors.Control
        Me.picUnidadeGestora.Controls.Add(Me.mskUnidadeGestora)
        Me.picUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picUnidadeGestora.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picUnidadeGestora.Location = New System.Drawing.Point(4, 44)
        Me.picUnidadeGestora.Name = "picUnidadeGestora"
        Me.picUnidadeGestora.Size = New System.Drawing.Size(785, 33)
        Me.picUnidadeGestora.TabIndex = 1
        Me.picUnidadeGestora.TabStop = False
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.sumRight
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.sudtNumeric
        Me.mskUnidadeGestora.DescriptionLength = 34
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(2, 10)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(532, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'lblClassificar
        '
        Me.lblClassificar.BackColor = System.Drawing.SystemColors.Control
        Me.lblClassificar.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblClassificar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClassificar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblClassificar.Location = New System.Drawing.Point(160, 83)
        Me.lblClassificar.Name = "lblClassificar"
        Me.lblClassificar.Size = New System.Drawing.Size(85, 13)
        Me.lblClassificar.TabIndex = 3
        Me.lblClassificar.Text = "Classificar por:"
        Me.lblClassificar.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbltabela
        '
        Me.lbltabela.BackColor = System.Drawing.SystemColors.Control
        Me.lbltabela.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lbltabela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltabela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbltabela.Location = New System.Drawing.Point(416, 83)
        Me.lbltabela.Name = "lbltabela"
        Me.lbltabela.Size = New System.Drawing.Size(49, 13)
        Me.lbltabela.TabIndex = 4
        Me.lbltabela.Text = "Tabela:"
        Me.lbltabela.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lbltabela.Visible = False
        '
        'frmConsultaTabelas
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(794, 577)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picAno)
        Me.Controls.Add(Me.PicPercentual)
        Me.Controls.Add(Me.trgConsulta)
        Me.Controls.Add(Me.cmbTabelas)
        Me.Controls.Add(Me.picUnidadeGestora)
        Me.Controls.Add(Me.lblClassificar)
        Me.Controls.Add(Me.lbltabela)
        Me.HelpContextID = 16
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(360, 75)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaTabelas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tabelas"
        CType(Me.picAno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picAno.ResumeLayout(False)
        CType(Me.mskDtAno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicPercentual, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicPercentual.ResumeLayout(False)
        CType(Me.trgConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picUnidadeGestora.ResumeLayout(False)
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents picAno As SUControls.SUPictureBox
    Public WithEvents mskDtAno As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents PicPercentual As SUControls.SUPictureBox
    Public WithEvents chkClassificacao0 As SUControls.SUOptionButton
    Public WithEvents chkClassificacao1 As SUControls.SUOptionButton
    Public WithEvents trgConsulta As SUControls.SUGrid
    Public trgConsulta_L01 As SUControls.SUGridLayout
    Public trgConsulta_L01C01 As SUControls.SUGridColumn
    Public WithEvents cmbTabelas As SUControls.SUComboBox
    Public WithEvents picUnidadeGestora As SUControls.SUFrame
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lblClassificar As SUControls.SULabel
    Public WithEvents lbltabela As SUControls.SULabel
End Class
