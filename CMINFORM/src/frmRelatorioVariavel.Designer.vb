Imports SUControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmRelatorioVariavel
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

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
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioVariavel))
        Me.cboTipoDocumento = New SUControls.SUComboBox()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskAno = New SUControls.SUMask()
        Me.picNumero = New SUControls.SUPictureBox()
        Me.txtnrDocumento1 = New SUControls.SUMask()
        Me.txtnrDocumento0 = New SUControls.SUMask()
        Me.optPeriodo = New SUControls.SUOptionButton()
        Me.optNumero = New SUControls.SUOptionButton()
        Me.picPeriodo = New SUControls.SUPictureBox()
        Me.mskPeriodo0 = New SUControls.SUMask()
        Me.mskPeriodo1 = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.lblTipoDocumento = New SUControls.SULabel()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskAno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNumero, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picNumero.SuspendLayout()
        CType(Me.txtnrDocumento1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrDocumento0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPeriodo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPeriodo.SuspendLayout()
        CType(Me.mskPeriodo0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPeriodo1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboTipoDocumento
        '
        Me.cboTipoDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTipoDocumento.Location = New System.Drawing.Point(130, 92)
        Me.cboTipoDocumento.Name = "cboTipoDocumento"
        Me.cboTipoDocumento.Size = New System.Drawing.Size(267, 21)
        Me.cboTipoDocumento.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboTipoDocumento.TabIndex = 3
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskAno)
        Me.Frame3D1.Controls.Add(Me.picNumero)
        Me.Frame3D1.Controls.Add(Me.optPeriodo)
        Me.Frame3D1.Controls.Add(Me.optNumero)
        Me.Frame3D1.Controls.Add(Me.picPeriodo)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(18, 118)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(486, 80)
        Me.Frame3D1.TabIndex = 9
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Seleção para impressão"
        '
        'mskAno
        '
        Me.mskAno.Caption = "Ano :"
        Me.mskAno.ConsiderNullAsZero = False
        Me.mskAno.DataType = SUControls.SUMaskDataType.Integer
        Me.mskAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAno.KeyPreview = True
        Me.mskAno.Location = New System.Drawing.Point(388, 20)
        Me.mskAno.Mask = "####"
        Me.mskAno.Name = "mskAno"
        Me.mskAno.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskAno.Size = New System.Drawing.Size(75, 20)
        Me.mskAno.TabIndex = 6
        Me.mskAno.Visible = False
        '
        'picNumero
        '
        Me.picNumero.AutoRedraw = True
        Me.picNumero.BackColor = System.Drawing.SystemColors.Control
        Me.picNumero.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb_Fixed_Single
        Me.picNumero.Controls.Add(Me.txtnrDocumento1)
        Me.picNumero.Controls.Add(Me.txtnrDocumento0)
        Me.picNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picNumero.ForeColor = System.Drawing.SystemColors.Control
        Me.picNumero.Location = New System.Drawing.Point(8, 40)
        Me.picNumero.Name = "picNumero"
        Me.picNumero.Size = New System.Drawing.Size(471, 33)
        Me.picNumero.TabIndex = 12
        '
        'txtnrDocumento1
        '
        Me.txtnrDocumento1.Caption = "Até:"
        Me.txtnrDocumento1.ConsiderNullAsZero = False
        Me.txtnrDocumento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrDocumento1.HelpButton = True
        Me.txtnrDocumento1.KeyPreview = True
        Me.txtnrDocumento1.Location = New System.Drawing.Point(252, 6)
        Me.txtnrDocumento1.MaxLength = 15
        Me.txtnrDocumento1.Name = "txtnrDocumento_001"
        Me.txtnrDocumento1.Size = New System.Drawing.Size(189, 20)
        Me.txtnrDocumento1.TabIndex = 8
        '
        'txtnrDocumento0
        '
        Me.txtnrDocumento0.Caption = "De:"
        Me.txtnrDocumento0.ConsiderNullAsZero = False
        Me.txtnrDocumento0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrDocumento0.HelpButton = True
        Me.txtnrDocumento0.KeyPreview = True
        Me.txtnrDocumento0.Location = New System.Drawing.Point(14, 6)
        Me.txtnrDocumento0.MaxLength = 15
        Me.txtnrDocumento0.Name = "txtnrDocumento_000"
        Me.txtnrDocumento0.Size = New System.Drawing.Size(189, 20)
        Me.txtnrDocumento0.TabIndex = 7
        '
        'optPeriodo
        '
        Me.optPeriodo.BackColor = System.Drawing.SystemColors.Control
        Me.optPeriodo.Checked = True
        Me.optPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPeriodo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPeriodo.Location = New System.Drawing.Point(98, 22)
        Me.optPeriodo.Name = "optPeriodo"
        Me.optPeriodo.Size = New System.Drawing.Size(68, 18)
        Me.optPeriodo.TabIndex = 4
        Me.optPeriodo.TabStop = True
        Me.optPeriodo.Text = "&Período"
        Me.optPeriodo.UseVisualStyleBackColor = False
        '
        'optNumero
        '
        Me.optNumero.BackColor = System.Drawing.SystemColors.Control
        Me.optNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNumero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optNumero.Location = New System.Drawing.Point(272, 22)
        Me.optNumero.Name = "optNumero"
        Me.optNumero.Size = New System.Drawing.Size(67, 18)
        Me.optNumero.TabIndex = 5
        Me.optNumero.Text = "&Número"
        Me.optNumero.UseVisualStyleBackColor = False
        '
        'picPeriodo
        '
        Me.picPeriodo.BackColor = System.Drawing.SystemColors.Control
        Me.picPeriodo.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb_Fixed_Single
        Me.picPeriodo.Controls.Add(Me.mskPeriodo0)
        Me.picPeriodo.Controls.Add(Me.mskPeriodo1)
        Me.picPeriodo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPeriodo.ForeColor = System.Drawing.SystemColors.Control
        Me.picPeriodo.Location = New System.Drawing.Point(100, 13)
        Me.picPeriodo.Name = "picPeriodo"
        Me.picPeriodo.Size = New System.Drawing.Size(471, 27)
        Me.picPeriodo.TabIndex = 13
        '
        'mskPeriodo0
        '
        Me.mskPeriodo0.Caption = "De:"
        Me.mskPeriodo0.ConsiderNullAsZero = False
        Me.mskPeriodo0.DataType = SUControls.SUMaskDataType.[Date]
        Me.mskPeriodo0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPeriodo0.HelpContextID = 3
        Me.mskPeriodo0.KeyPreview = True
        Me.mskPeriodo0.Location = New System.Drawing.Point(74, 2)
        Me.mskPeriodo0.Mask = "DD/MM/YYYY"
        Me.mskPeriodo0.Name = "mskPeriodo_000"
        Me.mskPeriodo0.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskPeriodo0.Size = New System.Drawing.Size(107, 20)
        Me.mskPeriodo0.TabIndex = 10
        '
        'mskPeriodo1
        '
        Me.mskPeriodo1.Caption = "Até:"
        Me.mskPeriodo1.ConsiderNullAsZero = False
        Me.mskPeriodo1.DataType = SUControls.SUMaskDataType.[Date]
        Me.mskPeriodo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPeriodo1.HelpContextID = 4
        Me.mskPeriodo1.KeyPreview = True
        Me.mskPeriodo1.Location = New System.Drawing.Point(234, 3)
        Me.mskPeriodo1.Mask = "DD/MM/YYYY"
        Me.mskPeriodo1.Name = "mskPeriodo_001"
        Me.mskPeriodo1.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskPeriodo1.Size = New System.Drawing.Size(107, 20)
        Me.mskPeriodo1.TabIndex = 11
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Código do Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Integer
        Me.mskcdAlmoxarifado.DescriptionLength = 30
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(6, 68)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(517, 20)
        Me.mskcdAlmoxarifado.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "I"
        SuButtonBarButton1.[Default] = True
        SuButtonBarButton1.Text = "Imprime"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.[Default] = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(531, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Integer
        Me.mskUnidadeGestora.DescriptionLength = 27
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(38, 44)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(448, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'lblTipoDocumento
        '
        Me.lblTipoDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.lblTipoDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoDocumento.Location = New System.Drawing.Point(18, 96)
        Me.lblTipoDocumento.Name = "lblTipoDocumento"
        Me.lblTipoDocumento.Size = New System.Drawing.Size(105, 15)
        Me.lblTipoDocumento.TabIndex = 14
        Me.lblTipoDocumento.Text = "Tipo de Documento:"
        Me.lblTipoDocumento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrmRelatorioVariavel
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.Fixed3DSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(531, 204)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.cboTipoDocumento)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.lblTipoDocumento)
        Me.HelpContextID = 12
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(411, 208)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "FrmRelatorioVariavel"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Reimpressão de Documentos"
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskAno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNumero, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picNumero.ResumeLayout(False)
        CType(Me.txtnrDocumento1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrDocumento0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPeriodo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPeriodo.ResumeLayout(False)
        CType(Me.mskPeriodo0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPeriodo1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cboTipoDocumento As SUControls.SUComboBox
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskAno As SUControls.SUMask
    Public WithEvents picNumero As SUControls.SUPictureBox
    Public WithEvents txtnrDocumento1 As SUControls.SUMask
    Public WithEvents txtnrDocumento0 As SUControls.SUMask
    Public WithEvents optPeriodo As SUControls.SUOptionButton
    Public WithEvents optNumero As SUControls.SUOptionButton
    Public WithEvents picPeriodo As SUControls.SUPictureBox
    Public WithEvents mskPeriodo0 As SUControls.SUMask
    Public WithEvents mskPeriodo1 As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lblTipoDocumento As SUControls.SULabel
End Class
