<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPermissaoAcesso
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        Call InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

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
        Me.components = New System.ComponentModel.Container
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPermissaoAcesso))
        Me.chkUsuarioAlmoxarife = New SUControls.SUCheckBox
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.mskcdUsuario = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.lblnmUnidadeGestora = New SUControls.SULabel
        Me.Label1 = New SUControls.SULabel
        Me.trgAlmoxarife = New SUControls.SUGrid
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgAlmoxarife, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkUsuarioAlmoxarife
        '
        Me.chkUsuarioAlmoxarife.BackColor = System.Drawing.SystemColors.Control
        Me.chkUsuarioAlmoxarife.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUsuarioAlmoxarife.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkUsuarioAlmoxarife.HelpContextID = 3
        Me.chkUsuarioAlmoxarife.Location = New System.Drawing.Point(104, 114)
        Me.chkUsuarioAlmoxarife.Name = "chkUsuarioAlmoxarife"
        Me.chkUsuarioAlmoxarife.Size = New System.Drawing.Size(147, 18)
        Me.chkUsuarioAlmoxarife.TabIndex = 2
        Me.chkUsuarioAlmoxarife.Text = "&Usuário Almoxarife"
        Me.chkUsuarioAlmoxarife.UseVisualStyleBackColor = False
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.vbLeftJustify
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.SUInteger
        Me.mskcdAlmoxarifado.DescriptionLength = 25
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 2
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(28, 67)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.vbBoth
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(410, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'mskcdUsuario
        '
        Me.mskcdUsuario.Alignment = SUControls.SUMaskAlignment.vbLeftJustify
        Me.mskcdUsuario.Caption = "Usuário:"
        Me.mskcdUsuario.ConsiderNullAsZero = False
        Me.mskcdUsuario.DataType = SUControls.SUMaskDataType.SUInteger
        Me.mskcdUsuario.DescriptionLength = 25
        Me.mskcdUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdUsuario.HelpButton = True
        Me.mskcdUsuario.HelpContextID = 1
        Me.mskcdUsuario.KeyPreview = True
        Me.mskcdUsuario.Location = New System.Drawing.Point(52, 43)
        Me.mskcdUsuario.Mask = "###"
        Me.mskcdUsuario.Name = "mskcdUsuario"
        Me.mskcdUsuario.Scrollbars = SUControls.SUMaskScrollbars.vbBoth
        Me.mskcdUsuario.Size = New System.Drawing.Size(385, 20)
        Me.mskcdUsuario.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(457, 39)
        Me.sbbButtonBar.TabIndex = 4
        '
        'lblnmUnidadeGestora
        '
        Me.lblnmUnidadeGestora.BackColor = System.Drawing.Color.LightYellow
        Me.lblnmUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmUnidadeGestora.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmUnidadeGestora.Location = New System.Drawing.Point(96, 93)
        Me.lblnmUnidadeGestora.Name = "lblnmUnidadeGestora"
        Me.lblnmUnidadeGestora.Size = New System.Drawing.Size(351, 13)
        Me.lblnmUnidadeGestora.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 15)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Unidade Gestora:"
        '
        'trgAlmoxarife
        '
        Me.trgAlmoxarife.AutoRedraw = True
        Me.trgAlmoxarife.Editable = True
        Me.trgAlmoxarife.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgAlmoxarife.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgAlmoxarife.HelpContextID = 4
        Me.trgAlmoxarife.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.vbLeftJustifyGrid
        SUGridColumn1.DataType = SUControls.SUGridColumnDataType.SUInteger
        SUGridColumn1.Header = "Código"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.vbLeftJustifyGrid
        SUGridColumn1.LeaveIfEmpty = True
        SUGridColumn1.LeaveIfZero = True
        SUGridColumn1.Length = 6
        SUGridColumn1.Mask = "######"
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 10
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.vbLeftJustifyGrid
        SUGridColumn2.Header = "Descrição"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.vbLeftJustifyGrid
        SUGridColumn2.LeaveIfEmpty = True
        SUGridColumn2.Length = 0
        SUGridColumn2.Required = True
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 50
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.vbLeftJustifyGrid
        SUGridColumn3.Header = "Almoxarife"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.vbLeftJustifyGrid
        SUGridColumn3.Length = 14
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn3.ToolTipType = SUControls.SUGridToolTipType.SUHeader
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 10
        SUGridColumn3.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        Me.trgAlmoxarife.Layouts.Add(SUGridLayout1)
        Me.trgAlmoxarife.LineInsertType = SUControls.SUGridLineInsertType.LineUp
        Me.trgAlmoxarife.Location = New System.Drawing.Point(5, 136)
        Me.trgAlmoxarife.Name = "trgAlmoxarife"
        Me.trgAlmoxarife.Size = New System.Drawing.Size(447, 286)
        Me.trgAlmoxarife.TabIndex = 9
        '
        'frmPermissaoAcesso
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(457, 428)
        Me.Controls.Add(Me.trgAlmoxarife)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkUsuarioAlmoxarife)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskcdUsuario)
        Me.Controls.Add(Me.lblnmUnidadeGestora)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.HelpContextID = 507000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(166, 148)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbArrow
        Me.Name = "frmPermissaoAcesso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Permissão de Acesso aos Almoxarifados"
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgAlmoxarife, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents chkUsuarioAlmoxarife As SUControls.SUCheckBox
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdUsuario As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents lblnmUnidadeGestora As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
    Public WithEvents trgAlmoxarife As SUControls.SUGrid
End Class
