<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmParametroRelCadastroCampo
    Inherits SUControls.SUForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParametroRelCadastroCampo))
        trgCampoBoletim = New SUControls.SUGrid()
        trgCampoBoletim_L01 = New SUControls.SUGridLayout()
        trgCampoBoletim_L01C01 = New SUControls.SUGridColumn()
        trgCampoBoletim_L01C02 = New SUControls.SUGridColumn()
        trgCampoBoletim_L01C03 = New SUControls.SUGridColumn()
        trgCampoBoletim_L01C04 = New SUControls.SUGridColumn()
        trgCampoBoletim_L01C05 = New SUControls.SUGridColumn()
        CType(trgCampoBoletim, System.ComponentModel.ISupportInitialize).BeginInit()
        trgCampoBoletim.SuspendLayout()
        Me.SuspendLayout()
        '
        'trgCampoBoletim
        '
        Me.trgCampoBoletim.DragIcon = CType(resources.GetObject("trgCampoBoletim.DragIcon"), System.Drawing.Bitmap)
        Me.trgCampoBoletim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCampoBoletim.HeaderBackColor = System.Drawing.SystemColors.Control
        Me.trgCampoBoletim.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.trgCampoBoletim.HelpContextID = 504019800
        Me.trgCampoBoletim.Layouts.Add(Me.trgCampoBoletim_L01)
        Me.trgCampoBoletim.LineInsertType = SUControls.SUGridLineInsertType.NoInsert
        Me.trgCampoBoletim.Location = New System.Drawing.Point(8, 8)
        Me.trgCampoBoletim.MarqueeStyle = SUControls.SUGridMarqueeStyle.HighlightRowOnly
        Me.trgCampoBoletim.Name = "trgCampoBoletim"
        Me.trgCampoBoletim.RemoveEmptyRowOnExit = True
        Me.trgCampoBoletim.Size = New System.Drawing.Size(393, 160)
        Me.trgCampoBoletim.TabIndex = 0
        '
        'trgCampoBoletim_L01
        '
        Me.trgCampoBoletim_L01.Columns.Add(Me.trgCampoBoletim_L01C01)
        Me.trgCampoBoletim_L01.Columns.Add(Me.trgCampoBoletim_L01C02)
        Me.trgCampoBoletim_L01.Columns.Add(Me.trgCampoBoletim_L01C03)
        Me.trgCampoBoletim_L01.Columns.Add(Me.trgCampoBoletim_L01C04)
        Me.trgCampoBoletim_L01.Columns.Add(Me.trgCampoBoletim_L01C05)
        '
        'trgCampoBoletim_L01C01
        '
        Me.trgCampoBoletim_L01C01.Alignment = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C01.ColumnType = SUControls.SUGridColumnType.ColumnLabel
        Me.trgCampoBoletim_L01C01.DataType = SUControls.SUGridColumnDataType.String
        Me.trgCampoBoletim_L01C01.Editable = False
        Me.trgCampoBoletim_L01C01.FetchAttributes = False
        Me.trgCampoBoletim_L01C01.Field = "nrCampoBoletim"
        Me.trgCampoBoletim_L01C01.FontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C01.Header = "Código"
        Me.trgCampoBoletim_L01C01.HeaderAlign = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C01.HeaderFontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C01.HelpButton = False
        Me.trgCampoBoletim_L01C01.HelpContextID = 0
        Me.trgCampoBoletim_L01C01.LeaveIfEmpty = False
        Me.trgCampoBoletim_L01C01.LeaveIfZero = False
        Me.trgCampoBoletim_L01C01.Length = 0
        Me.trgCampoBoletim_L01C01.Mask = ""
        Me.trgCampoBoletim_L01C01.Required = False
        Me.trgCampoBoletim_L01C01.VListType = SUControls.SUGridVListType.NoVList
        Me.trgCampoBoletim_L01C01.Visible = True
        Me.trgCampoBoletim_L01C01.Width = 7
        '
        'trgCampoBoletim_L01C02
        '
        Me.trgCampoBoletim_L01C02.Alignment = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C02.ColumnType = SUControls.SUGridColumnType.ColumnLabel
        Me.trgCampoBoletim_L01C02.DataType = SUControls.SUGridColumnDataType.String
        Me.trgCampoBoletim_L01C02.Editable = False
        Me.trgCampoBoletim_L01C02.FetchAttributes = False
        Me.trgCampoBoletim_L01C02.Field = "dsLabelTela"
        Me.trgCampoBoletim_L01C02.FontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C02.Header = "Nome"
        Me.trgCampoBoletim_L01C02.HeaderAlign = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C02.HeaderFontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C02.HelpButton = False
        Me.trgCampoBoletim_L01C02.HelpContextID = 0
        Me.trgCampoBoletim_L01C02.LeaveIfEmpty = False
        Me.trgCampoBoletim_L01C02.LeaveIfZero = False
        Me.trgCampoBoletim_L01C02.Length = 0
        Me.trgCampoBoletim_L01C02.Mask = ""
        Me.trgCampoBoletim_L01C02.Required = False
        Me.trgCampoBoletim_L01C02.VListType = SUControls.SUGridVListType.NoVList
        Me.trgCampoBoletim_L01C02.Visible = True
        Me.trgCampoBoletim_L01C02.Width = 36
        '
        'trgCampoBoletim_L01C03
        '
        Me.trgCampoBoletim_L01C03.Alignment = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C03.ColumnType = SUControls.SUGridColumnType.ColumnLabel
        Me.trgCampoBoletim_L01C03.DataType = SUControls.SUGridColumnDataType.String
        Me.trgCampoBoletim_L01C03.Editable = False
        Me.trgCampoBoletim_L01C03.FetchAttributes = False
        Me.trgCampoBoletim_L01C03.Field = "tpCampo"
        Me.trgCampoBoletim_L01C03.FontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C03.Header = "Tipo"
        Me.trgCampoBoletim_L01C03.HeaderAlign = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C03.HeaderFontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C03.HelpButton = False
        Me.trgCampoBoletim_L01C03.HelpContextID = 0
        Me.trgCampoBoletim_L01C03.LeaveIfEmpty = False
        Me.trgCampoBoletim_L01C03.LeaveIfZero = False
        Me.trgCampoBoletim_L01C03.Length = 0
        Me.trgCampoBoletim_L01C03.Mask = ""
        Me.trgCampoBoletim_L01C03.Required = False
        Me.trgCampoBoletim_L01C03.VListType = SUControls.SUGridVListType.NoVList
        Me.trgCampoBoletim_L01C03.Visible = True
        Me.trgCampoBoletim_L01C03.Width = 5
        '
        'trgCampoBoletim_L01C04
        '
        Me.trgCampoBoletim_L01C04.Alignment = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C04.ColumnType = SUControls.SUGridColumnType.ColumnLabel
        Me.trgCampoBoletim_L01C04.DataType = SUControls.SUGridColumnDataType.String
        Me.trgCampoBoletim_L01C04.Editable = False
        Me.trgCampoBoletim_L01C04.FetchAttributes = False
        Me.trgCampoBoletim_L01C04.Field = "vlTamanhoCampo"
        Me.trgCampoBoletim_L01C04.FontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C04.Header = "Tam"
        Me.trgCampoBoletim_L01C04.HeaderAlign = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C04.HeaderFontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C04.HelpButton = False
        Me.trgCampoBoletim_L01C04.HelpContextID = 0
        Me.trgCampoBoletim_L01C04.LeaveIfEmpty = False
        Me.trgCampoBoletim_L01C04.LeaveIfZero = False
        Me.trgCampoBoletim_L01C04.Length = 0
        Me.trgCampoBoletim_L01C04.Mask = ""
        Me.trgCampoBoletim_L01C04.Required = False
        Me.trgCampoBoletim_L01C04.VListType = SUControls.SUGridVListType.NoVList
        Me.trgCampoBoletim_L01C04.Visible = True
        Me.trgCampoBoletim_L01C04.Width = 5
        '
        'trgCampoBoletim_L01C05
        '
        Me.trgCampoBoletim_L01C05.Alignment = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C05.ColumnType = SUControls.SUGridColumnType.ColumnLabel
        Me.trgCampoBoletim_L01C05.DataType = SUControls.SUGridColumnDataType.String
        Me.trgCampoBoletim_L01C05.Editable = False
        Me.trgCampoBoletim_L01C05.FetchAttributes = False
        Me.trgCampoBoletim_L01C05.Field = "vlDecimaisCampo"
        Me.trgCampoBoletim_L01C05.FontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C05.Header = "Dec"
        Me.trgCampoBoletim_L01C05.HeaderAlign = SUControls.SUGridAlignment.Left
        Me.trgCampoBoletim_L01C05.HeaderFontStyle = SUControls.SUGridFontStyle.Regular
        Me.trgCampoBoletim_L01C05.HelpButton = False
        Me.trgCampoBoletim_L01C05.HelpContextID = 0
        Me.trgCampoBoletim_L01C05.LeaveIfEmpty = False
        Me.trgCampoBoletim_L01C05.LeaveIfZero = False
        Me.trgCampoBoletim_L01C05.Length = 0
        Me.trgCampoBoletim_L01C05.Mask = ""
        Me.trgCampoBoletim_L01C05.Required = False
        Me.trgCampoBoletim_L01C05.VListType = SUControls.SUGridVListType.NoVList
        Me.trgCampoBoletim_L01C05.Visible = True
        Me.trgCampoBoletim_L01C05.Width = 3
        '
        'frmParametroRelCadastroCampo
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.ClientSize = New System.Drawing.Size(409, 173)
        Me.ControlBox = False
        Me.HelpContextID = 504019800
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(316, 141)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmParametroRelCadastroCampo"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Campos "
        Me.Controls.Add(Me.trgCampoBoletim)
        CType(Me.trgCampoBoletim, System.ComponentModel.ISupportInitialize).EndInit()
        trgCampoBoletim.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

    Public WithEvents trgCampoBoletim As SUControls.SUGrid
    Public trgCampoBoletim_L01 As SUControls.SUGridLayout
    Public trgCampoBoletim_L01C01 As SUControls.SUGridColumn
    Public trgCampoBoletim_L01C02 As SUControls.SUGridColumn
    Public trgCampoBoletim_L01C03 As SUControls.SUGridColumn
    Public trgCampoBoletim_L01C04 As SUControls.SUGridColumn
    Public trgCampoBoletim_L01C05 As SUControls.SUGridColumn

End Class
