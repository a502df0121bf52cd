<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmUsuarioOrgao

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUsuarioOrgao))
		Me.cmdBloquearDesbloquear = New SUControls.SUCommandButton
		Me.mskExercicioFiscal = New SUControls.SUMask
		Me.chkConsultaTotal = New SUControls.SUCheckBox
		Me.chkImpressaoTotal = New SUControls.SUCheckBox
		Me.mskcdUsuario = New SUControls.SUMask
		Me.sbbButtonBar = New SUControls.SUButtonBar
		Me.sbbButtonBar_B01 = New SUControls.SUButtonBarButton
		Me.sbbButtonBar_B02 = New SUControls.SUButtonBarButton
		Me.sbbButtonBar_B03 = New SUControls.SUButtonBarButton
		Me.trgOrgaos = New SUControls.SUGrid
		Me.trgOrgaos_L01 = New SUControls.SUGridLayout
		Me.trgOrgaos_L01C01 = New SUControls.SUGridColumn
		Me.trgOrgaos_L01C02 = New SUControls.SUGridColumn
		Me.trgOrgaos_L01C03 = New SUControls.SUGridColumn
		Me.trgOrgaos_L01C04 = New SUControls.SUGridColumn
		CType(Me.mskExercicioFiscal, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.sbbButtonBar.SuspendLayout()
		CType(Me.trgOrgaos, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.trgOrgaos.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdBloquearDesbloquear
		'
		Me.cmdBloquearDesbloquear.BackColor = System.Drawing.SystemColors.Control
		Me.cmdBloquearDesbloquear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBloquearDesbloquear.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdBloquearDesbloquear.Location = New System.Drawing.Point(150, 386)
		Me.cmdBloquearDesbloquear.Name = "cmdBloquearDesbloquear"
		Me.cmdBloquearDesbloquear.Size = New System.Drawing.Size(363, 23)
		Me.cmdBloquearDesbloquear.TabIndex = 6
		Me.cmdBloquearDesbloquear.Text = "Liberar/Bloquear todos os Órgãos"
		'
		'mskExercicioFiscal
		'
		Me.mskExercicioFiscal.Caption = "Exercício Fiscal:"
		Me.mskExercicioFiscal.ConsiderNullAsZero = False
		Me.mskExercicioFiscal.DataType = SUControls.SUMaskDataType.String
		Me.mskExercicioFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskExercicioFiscal.HelpButton = True
		Me.mskExercicioFiscal.Location = New System.Drawing.Point(6, 68)
		Me.mskExercicioFiscal.Mask = "####"
		Me.mskExercicioFiscal.Name = "mskExercicioFiscal"
		Me.mskExercicioFiscal.Size = New System.Drawing.Size(147, 19)
		Me.mskExercicioFiscal.TabIndex = 2
		Me.mskExercicioFiscal.Text = ""
		'
		'chkConsultaTotal
		'
		Me.chkConsultaTotal.BackColor = System.Drawing.SystemColors.Control
		Me.chkConsultaTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkConsultaTotal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkConsultaTotal.Location = New System.Drawing.Point(544, 72)
		Me.chkConsultaTotal.Name = "chkConsultaTotal"
		Me.chkConsultaTotal.Size = New System.Drawing.Size(121, 18)
		Me.chkConsultaTotal.TabIndex = 4
		Me.chkConsultaTotal.Text = "Cons&ulta Total"
		'
		'chkImpressaoTotal
		'
		Me.chkImpressaoTotal.BackColor = System.Drawing.SystemColors.Control
		Me.chkImpressaoTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkImpressaoTotal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkImpressaoTotal.Location = New System.Drawing.Point(544, 44)
		Me.chkImpressaoTotal.Name = "chkImpressaoTotal"
		Me.chkImpressaoTotal.Size = New System.Drawing.Size(121, 18)
		Me.chkImpressaoTotal.TabIndex = 3
		Me.chkImpressaoTotal.Text = "Impre&ssão Total"
		'
		'mskcdUsuario
		'
		Me.mskcdUsuario.Caption = "Usuário:"
		Me.mskcdUsuario.ConsiderNullAsZero = False
		Me.mskcdUsuario.DataType = SUControls.SUMaskDataType.String
		Me.mskcdUsuario.DescriptionLength = 30
		Me.mskcdUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskcdUsuario.HelpButton = True
		Me.mskcdUsuario.Location = New System.Drawing.Point(46, 44)
		Me.mskcdUsuario.Mask = "#####"
		Me.mskcdUsuario.Name = "mskcdUsuario"
		Me.mskcdUsuario.Size = New System.Drawing.Size(457, 19)
		Me.mskcdUsuario.TabIndex = 1
		Me.mskcdUsuario.Text = ""
		'
		'sbbButtonBar
		'
		Me.CancelButton = Me.sbbButtonBar
		Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
		Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
		Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
		Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B03)
		Me.sbbButtonBar.CausesValidation = False
		Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
		Me.sbbButtonBar.Name = "sbbButtonBar"
		Me.sbbButtonBar.Size = New System.Drawing.Size(662, 39)
		Me.sbbButtonBar.TabIndex = 0
		'
		'sbbButtonBar_B01
		'
		Me.sbbButtonBar_B01.AccessKey = "G"
		Me.sbbButtonBar_B01.CausesValidation = True
		Me.sbbButtonBar_B01.Default = True
		Me.sbbButtonBar_B01.Enabled = False
		Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
		Me.sbbButtonBar_B01.SeparatorAfter = False
		Me.sbbButtonBar_B01.Tag = ""
		Me.sbbButtonBar_B01.Text = "Grava"
		Me.sbbButtonBar_B01.Visible = True
		'
		'sbbButtonBar_B02
		'
		Me.sbbButtonBar_B02.AccessKey = "C"
		Me.sbbButtonBar_B02.CausesValidation = False
		Me.sbbButtonBar_B02.Default = False
		Me.sbbButtonBar_B02.Enabled = True
		Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
		Me.sbbButtonBar_B02.Picture = CType(resources.GetObject("sbbButtonBar_B02.Picture"), System.Drawing.Image)
		Me.sbbButtonBar_B02.SeparatorAfter = False
		Me.sbbButtonBar_B02.Tag = ""
		Me.sbbButtonBar_B02.Text = "Copia"
		Me.sbbButtonBar_B02.Visible = True
		'
		'sbbButtonBar_B03
		'
		Me.sbbButtonBar_B03.AccessKey = "L"
		Me.sbbButtonBar_B03.CausesValidation = False
		Me.sbbButtonBar_B03.Default = True
		Me.sbbButtonBar_B03.Enabled = True
		Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
		Me.sbbButtonBar_B03.SeparatorAfter = False
		Me.sbbButtonBar_B03.Tag = ""
		Me.sbbButtonBar_B03.Text = "Limpa"
		Me.sbbButtonBar_B03.Visible = True
		'
		'trgOrgaos
		'
		Me.trgOrgaos.BackColor = System.Drawing.Color.White
		Me.trgOrgaos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.trgOrgaos.ForeColor = System.Drawing.Color.Black
		Me.trgOrgaos.InsertEmptyRowOnEnter = True
		Me.trgOrgaos.Layouts.Add(Me.trgOrgaos_L01)
		Me.trgOrgaos.LineInsertType = SUControls.SUGridLineInsertType.Invert
		Me.trgOrgaos.Location = New System.Drawing.Point(8, 94)
		Me.trgOrgaos.MarqueeStyle = SUControls.SUGridMarqueeStyle.DottedCellBorder
		Me.trgOrgaos.Name = "trgOrgaos"
		Me.trgOrgaos.RemoveEmptyRowOnExit = True
		Me.trgOrgaos.SelectedBackColor = System.Drawing.SystemColors.InactiveCaption
		Me.trgOrgaos.SelectedForeColor = System.Drawing.SystemColors.InactiveCaptionText
		Me.trgOrgaos.Size = New System.Drawing.Size(645, 286)
		Me.trgOrgaos.TabIndex = 5
		Me.trgOrgaos.UserLayout = False
		'
		'trgOrgaos_L01
		'
		Me.trgOrgaos_L01.Columns.Add(Me.trgOrgaos_L01C01)
		Me.trgOrgaos_L01.Columns.Add(Me.trgOrgaos_L01C02)
		Me.trgOrgaos_L01.Columns.Add(Me.trgOrgaos_L01C03)
		Me.trgOrgaos_L01.Columns.Add(Me.trgOrgaos_L01C04)
		'
		'trgOrgaos_L01C01
		'
		Me.trgOrgaos_L01C01.Alignment = SUControls.SUGridAlignment.Left
		Me.trgOrgaos_L01C01.ColumnType = SUControls.SUGridColumnType.Descriptor
		Me.trgOrgaos_L01C01.DataType = SUControls.SUGridColumnDataType.String
		Me.trgOrgaos_L01C01.Editable = False
		Me.trgOrgaos_L01C01.FetchAttributes = False
		Me.trgOrgaos_L01C01.Field = ""
		Me.trgOrgaos_L01C01.FontStyle = SUControls.SUGridFontStyle.Regular
		Me.trgOrgaos_L01C01.Header = "Código"
		Me.trgOrgaos_L01C01.HeaderAlign = SUControls.SUGridAlignment.Right
		Me.trgOrgaos_L01C01.HeaderFontStyle = SUControls.SUGridFontStyle.Regular
		Me.trgOrgaos_L01C01.HelpButton = False
		Me.trgOrgaos_L01C01.HelpContextID = 0
		Me.trgOrgaos_L01C01.LeaveIfEmpty = True
		Me.trgOrgaos_L01C01.LeaveIfZero = False
		Me.trgOrgaos_L01C01.Length = 5
		Me.trgOrgaos_L01C01.Mask = "&&&&&"
		Me.trgOrgaos_L01C01.Required = False
		Me.trgOrgaos_L01C01.ToolTipType = SUControls.SUGridToolTipType.Both
		Me.trgOrgaos_L01C01.VListType = SUControls.SUGridVListType.Relation
		Me.trgOrgaos_L01C01.Visible = True
		Me.trgOrgaos_L01C01.Width = 12
		'
		'trgOrgaos_L01C02
		'
		Me.trgOrgaos_L01C02.Alignment = SUControls.SUGridAlignment.Right
		Me.trgOrgaos_L01C02.ColumnType = SUControls.SUGridColumnType.Descriptor
		Me.trgOrgaos_L01C02.DataType = SUControls.SUGridColumnDataType.String
		Me.trgOrgaos_L01C02.Editable = False
		Me.trgOrgaos_L01C02.FetchAttributes = False
		Me.trgOrgaos_L01C02.Field = ""
		Me.trgOrgaos_L01C02.FontStyle = SUControls.SUGridFontStyle.Regular
		Me.trgOrgaos_L01C02.Header = "Reduzido"
		Me.trgOrgaos_L01C02.HeaderAlign = SUControls.SUGridAlignment.Right
		Me.trgOrgaos_L01C02.HeaderFontStyle = SUControls.SUGridFontStyle.Regular
		Me.trgOrgaos_L01C02.HelpButton = False
		Me.trgOrgaos_L01C02.HelpContextID = 0
		Me.trgOrgaos_L01C02.LeaveIfEmpty = False
		Me.trgOrgaos_L01C02.LeaveIfZero = False
		Me.trgOrgaos_L01C02.Length = 8
		Me.trgOrgaos_L01C02.Mask = "&&&&&&&&"
		Me.trgOrgaos_L01C02.Required = False
		Me.trgOrgaos_L01C02.VListType = SUControls.SUGridVListType.Relation
		Me.trgOrgaos_L01C02.Visible = True
		Me.trgOrgaos_L01C02.Width = 12
		'
		'trgOrgaos_L01C03
		'
		Me.trgOrgaos_L01C03.Alignment = SUControls.SUGridAlignment.Left
		Me.trgOrgaos_L01C03.ColumnType = SUControls.SUGridColumnType.Descriptor
		Me.trgOrgaos_L01C03.DataType = SUControls.SUGridColumnDataType.String
		Me.trgOrgaos_L01C03.Editable = False
		Me.trgOrgaos_L01C03.FetchAttributes = False
		Me.trgOrgaos_L01C03.Field = ""
		Me.trgOrgaos_L01C03.FontStyle = SUControls.SUGridFontStyle.Regular
		Me.trgOrgaos_L01C03.Header = "Nome"
		Me.trgOrgaos_L01C03.HeaderAlign = SUControls.SUGridAlignment.Left
		Me.trgOrgaos_L01C03.HeaderFontStyle = SUControls.SUGridFontStyle.Regular
		Me.trgOrgaos_L01C03.HelpButton = False
		Me.trgOrgaos_L01C03.HelpContextID = 0
		Me.trgOrgaos_L01C03.LeaveIfEmpty = False
		Me.trgOrgaos_L01C03.LeaveIfZero = False
		Me.trgOrgaos_L01C03.Length = 8
		Me.trgOrgaos_L01C03.Mask = "&&&&&&&&"
		Me.trgOrgaos_L01C03.Required = False
		Me.trgOrgaos_L01C03.VListType = SUControls.SUGridVListType.Relation
		Me.trgOrgaos_L01C03.Visible = True
		Me.trgOrgaos_L01C03.Width = 70
		'
		'trgOrgaos_L01C04
		'
		Me.trgOrgaos_L01C04.Alignment = SUControls.SUGridAlignment.Right
		Me.trgOrgaos_L01C04.ColumnType = SUControls.SUGridColumnType.Descriptor
		Me.trgOrgaos_L01C04.DataType = SUControls.SUGridColumnDataType.String
		Me.trgOrgaos_L01C04.Editable = False
		Me.trgOrgaos_L01C04.FetchAttributes = False
		Me.trgOrgaos_L01C04.Field = ""
		Me.trgOrgaos_L01C04.FontStyle = SUControls.SUGridFontStyle.Regular
		Me.trgOrgaos_L01C04.Header = "Liberado"
		Me.trgOrgaos_L01C04.HeaderAlign = SUControls.SUGridAlignment.Right
		Me.trgOrgaos_L01C04.HeaderFontStyle = SUControls.SUGridFontStyle.Regular
		Me.trgOrgaos_L01C04.HelpButton = False
		Me.trgOrgaos_L01C04.HelpContextID = 0
		Me.trgOrgaos_L01C04.LeaveIfEmpty = False
		Me.trgOrgaos_L01C04.LeaveIfZero = False
		Me.trgOrgaos_L01C04.Length = 8
		Me.trgOrgaos_L01C04.Mask = "&&&&&&&&"
		Me.trgOrgaos_L01C04.Required = False
		Me.trgOrgaos_L01C04.VListType = SUControls.SUGridVListType.Relation
		Me.trgOrgaos_L01C04.Visible = True
		Me.trgOrgaos_L01C04.Width = 7
		'
		'frmUsuarioOrgao
		'
		Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
		Me.ClientSize = New System.Drawing.Size(662, 414)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(273, 86)
		Me.MDIChild = True
		Me.MaxButton = False
		Me.Name = "frmUsuarioOrgao"
		Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
		Me.Text = "Usuário X Órgão Requisitante"
		Me.Controls.Add(Me.cmdBloquearDesbloquear)
		Me.Controls.Add(Me.mskExercicioFiscal)
		Me.Controls.Add(Me.chkConsultaTotal)
		Me.Controls.Add(Me.chkImpressaoTotal)
		Me.Controls.Add(Me.mskcdUsuario)
		Me.Controls.Add(Me.sbbButtonBar)
		Me.Controls.Add(Me.trgOrgaos)
		Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
		CType(Me.mskExercicioFiscal, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
		Me.sbbButtonBar.ResumeLayout(False)
		CType(Me.trgOrgaos, System.ComponentModel.ISupportInitialize).EndInit()
		Me.trgOrgaos.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

#Region "Windows Form Designer generated code "
    Public WithEvents cmdBloquearDesbloquear As SUControls.SUCommandButton
    Public WithEvents mskExercicioFiscal As SUControls.SUMask
    Public WithEvents chkConsultaTotal As SUControls.SUCheckBox
    Public WithEvents chkImpressaoTotal As SUControls.SUCheckBox
    Public WithEvents mskcdUsuario As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents trgOrgaos As SUControls.SUGrid
    Public trgOrgaos_L01 As SUControls.SUGridLayout
    Public trgOrgaos_L01C01 As SUControls.SUGridColumn
    Public trgOrgaos_L01C02 As SUControls.SUGridColumn
    Public trgOrgaos_L01C03 As SUControls.SUGridColumn
    Public trgOrgaos_L01C04 As SUControls.SUGridColumn
#End Region
End Class
