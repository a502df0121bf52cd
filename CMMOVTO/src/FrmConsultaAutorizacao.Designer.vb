<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConsultaAutorizacao
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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

    'NOTE: The following procedure is required by the Windows Form Designer	
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout
        Dim SUGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmConsultaAutorizacao))
        Me.Picture1 = New SUControls.SUPictureBox
        Me.Label7 = New SUControls.SULabel
        Me.Label6 = New SUControls.SULabel
        Me.Label5 = New SUControls.SULabel
        Me.trgAutorizacao = New SUControls.SUGrid
        Me.trgItens = New SUControls.SUGrid
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.lblnrSerie = New SUControls.SULabel
        Me.lblnrNota = New SUControls.SULabel
        Me.Label4 = New SUControls.SULabel
        Me.Label3 = New SUControls.SULabel
        Me.lblnmFornecedor = New SUControls.SULabel
        Me.Label2 = New SUControls.SULabel
        Me.Label1 = New SUControls.SULabel
        Me.lblTotalAutorizacao = New SUControls.SULabel
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Picture1.SuspendLayout()
        CType(Me.trgAutorizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgItens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.Picture1.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.Picture1.Controls.Add(Me.Label7)
        Me.Picture1.Controls.Add(Me.Label6)
        Me.Picture1.Controls.Add(Me.Label5)
        Me.Picture1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.Control
        Me.Picture1.Location = New System.Drawing.Point(4, 40)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(809, 69)
        Me.Picture1.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.HighlightText
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(793, 17)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "As Autorizações de Compras listadas abaixo pertencem ao fornecedor da NF-e e poss" & _
            "uem o mesmo valor da NF-e."
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.HighlightText
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(793, 17)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Caso não deseje vincular Autorização de Compras a Nota de Compra, apenas efetue o" & _
            " fechamento deste formulário."
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.HighlightText
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(793, 17)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Selecione uma Autorização de Compras para vinculação com a Nota de Compra - Mater" & _
            "ial de Consumo, correspondente a NF-e."
        '
        'trgAutorizacao
        '
        Me.trgAutorizacao.AutoRedraw = True
        Me.trgAutorizacao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.Solid
        Me.trgAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgAutorizacao.Header = "Autorização de Compras"
        Me.trgAutorizacao.HelpContextID = 8
        Me.trgAutorizacao.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn1.Header = "UG"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn1.Mask = "&&&&&"
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 6
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn2.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn2.Header = "Ano"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn2.LeaveIfEmpty = True
        SUGridColumn2.LeaveIfZero = True
        SUGridColumn2.Length = 0
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 5
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn3.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn3.Header = "Autorização"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn3.Length = 0
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 11
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn4.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn4.Header = "Ano do Processo"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn4.LeaveIfEmpty = True
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 14
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn5.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn5.Header = "Processo"
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 10
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn6.Header = "Modalidade"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn6.LeaveIfEmpty = True
        SUGridColumn6.Length = 0
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 24
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn7.Header = "Objeto"
        SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn7.Mask = "&&&&&"
        SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn7.ToolTipType = SUControls.SUGridToolTipType.Fetch
        SUGridColumn7.VListStyle = 0
        SUGridColumn7.Width = 18
        SUGridColumn7.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        SUGridLayout1.Columns.Add(SUGridColumn6)
        SUGridLayout1.Columns.Add(SUGridColumn7)
        Me.trgAutorizacao.Layouts.Add(SUGridLayout1)
        Me.trgAutorizacao.LineInsertType = SUControls.SUGridLineInsertType.End
        Me.trgAutorizacao.Location = New System.Drawing.Point(4, 140)
        Me.trgAutorizacao.Name = "trgAutorizacao"
        Me.trgAutorizacao.Size = New System.Drawing.Size(809, 103)
        Me.trgAutorizacao.TabIndex = 0
        '
        'trgItens
        '
        Me.trgItens.AutoRedraw = True
        Me.trgItens.FillStyle = VBLibrary.VBRUN.FillStyleConstants.Solid
        Me.trgItens.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItens.Header = "Itens da Autorização"
        Me.trgItens.HelpContextID = 8
        Me.trgItens.InsertEmptyRowOnEnter = True
        Me.trgItens.KeyPreview = True
        SUGridColumn8.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn8.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn8.Header = "Código"
        SUGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn8.LeaveIfEmpty = True
        SUGridColumn8.LeaveIfZero = True
        SUGridColumn8.Length = 0
        SUGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn8.VListStyle = 0
        SUGridColumn8.Width = 7
        SUGridColumn8.ZeroIsValid = False
        SUGridColumn9.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn9.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn9.Header = "Descrição do Material"
        SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn9.Length = 0
        SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn9.ToolTipType = SUControls.SUGridToolTipType.Fetch
        SUGridColumn9.VListStyle = 0
        SUGridColumn9.Width = 60
        SUGridColumn9.ZeroIsValid = False
        SUGridColumn10.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn10.Header = "Unid."
        SUGridColumn10.LeaveIfEmpty = True
        SUGridColumn10.Length = 0
        SUGridColumn10.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn10.VListStyle = 0
        SUGridColumn10.Width = 5
        SUGridColumn10.ZeroIsValid = False
        SUGridColumn11.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn11.DataType = SUControls.SUGridColumnDataType.Numeric
        SUGridColumn11.Header = "Quantidade"
        SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn11.Length = 0
        SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn11.VListStyle = 0
        SUGridColumn11.Width = 16
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn12.Header = "Valor Unitário"
        SUGridColumn12.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn12.LeaveIfEmpty = True
        SUGridColumn12.Length = 0
        SUGridColumn12.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn12.VListStyle = 0
        SUGridColumn12.Width = 18
        SUGridColumn12.ZeroIsValid = False
        SUGridColumn13.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn13.Header = "Total por Material"
        SUGridColumn13.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn13.Mask = "&&&&&"
        SUGridColumn13.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn13.VListStyle = 0
        SUGridColumn13.Width = 18
        SUGridColumn13.ZeroIsValid = False
        SUGridLayout2.Columns.Add(SUGridColumn8)
        SUGridLayout2.Columns.Add(SUGridColumn9)
        SUGridLayout2.Columns.Add(SUGridColumn10)
        SUGridLayout2.Columns.Add(SUGridColumn11)
        SUGridLayout2.Columns.Add(SUGridColumn12)
        SUGridLayout2.Columns.Add(SUGridColumn13)
        Me.trgItens.Layouts.Add(SUGridLayout2)
        Me.trgItens.LineInsertType = SUControls.SUGridLineInsertType.End
        Me.trgItens.Location = New System.Drawing.Point(4, 248)
        Me.trgItens.Name = "trgItens"
        Me.trgItens.RemoveEmptyRowOnExit = True
        Me.trgItens.Size = New System.Drawing.Size(809, 157)
        Me.trgItens.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton2.AccessKey = "R"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SUButtonBarButton2.Text = "Retorna"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(817, 39)
        Me.sbbButtonBar.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.sbbButtonBar, "Retorna para a Nota de Compra")
        '
        'lblnrSerie
        '
        Me.lblnrSerie.BackColor = System.Drawing.SystemColors.Control
        Me.lblnrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrSerie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrSerie.Location = New System.Drawing.Point(764, 116)
        Me.lblnrSerie.Name = "lblnrSerie"
        Me.lblnrSerie.Size = New System.Drawing.Size(41, 13)
        Me.lblnrSerie.TabIndex = 10
        Me.lblnrSerie.Text = "999999"
        '
        'lblnrNota
        '
        Me.lblnrNota.BackColor = System.Drawing.SystemColors.Control
        Me.lblnrNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrNota.Location = New System.Drawing.Point(656, 116)
        Me.lblnrNota.Name = "lblnrNota"
        Me.lblnrNota.Size = New System.Drawing.Size(53, 13)
        Me.lblnrNota.TabIndex = 9
        Me.lblnrNota.Text = "99999999"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(728, 116)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(34, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Série:"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(564, 116)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Número da Nota:"
        '
        'lblnmFornecedor
        '
        Me.lblnmFornecedor.BackColor = System.Drawing.SystemColors.Control
        Me.lblnmFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmFornecedor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmFornecedor.Location = New System.Drawing.Point(78, 116)
        Me.lblnmFornecedor.Name = "lblnmFornecedor"
        Me.lblnmFornecedor.Size = New System.Drawing.Size(485, 13)
        Me.lblnmFornecedor.TabIndex = 6
        Me.lblnmFornecedor.Text = "lblnmFornecedor"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Fornecedor:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(508, 412)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(135, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Valor Total da Autorização:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTotalAutorizacao
        '
        Me.lblTotalAutorizacao.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotalAutorizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalAutorizacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalAutorizacao.Location = New System.Drawing.Point(644, 412)
        Me.lblTotalAutorizacao.Name = "lblTotalAutorizacao"
        Me.lblTotalAutorizacao.Size = New System.Drawing.Size(165, 13)
        Me.lblTotalAutorizacao.TabIndex = 2
        Me.lblTotalAutorizacao.Text = "0,00"
        Me.lblTotalAutorizacao.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'FrmConsultaAutorizacao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(817, 432)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.trgAutorizacao)
        Me.Controls.Add(Me.trgItens)
        Me.Controls.Add(Me.lblnrSerie)
        Me.Controls.Add(Me.lblnrNota)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblnmFornecedor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblTotalAutorizacao)
        Me.HelpContextID = 414018000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(257, 572)
        Me.MaxButton = False
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "FrmConsultaAutorizacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Tag = "MNESTILO"
        Me.Text = "Sugestão de Autorização de Compras"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Picture1.ResumeLayout(False)
        CType(Me.trgAutorizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgItens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Picture1 As SUControls.SUPictureBox
    Public WithEvents Label7 As SUControls.SULabel
    Public WithEvents Label6 As SUControls.SULabel
    Public WithEvents Label5 As SUControls.SULabel
    Public WithEvents trgAutorizacao As SUControls.SUGrid
    Public trgAutorizacao_L01 As SUControls.SUGridLayout
    Public trgAutorizacao_L01C01 As SUControls.SUGridColumn
    Public trgAutorizacao_L01C02 As SUControls.SUGridColumn
    Public trgAutorizacao_L01C03 As SUControls.SUGridColumn
    Public trgAutorizacao_L01C04 As SUControls.SUGridColumn
    Public trgAutorizacao_L01C05 As SUControls.SUGridColumn
    Public trgAutorizacao_L01C06 As SUControls.SUGridColumn
    Public trgAutorizacao_L01C07 As SUControls.SUGridColumn
    Public WithEvents trgItens As SUControls.SUGrid
    Public trgItens_L01 As SUControls.SUGridLayout
    Public trgItens_L01C01 As SUControls.SUGridColumn
    Public trgItens_L01C02 As SUControls.SUGridColumn
    Public trgItens_L01C03 As SUControls.SUGridColumn
    Public trgItens_L01C04 As SUControls.SUGridColumn
    Public trgItens_L01C05 As SUControls.SUGridColumn
    Public trgItens_L01C06 As SUControls.SUGridColumn
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents lblnrSerie As SUControls.SULabel
    Public WithEvents lblnrNota As SUControls.SULabel
    Public WithEvents Label4 As SUControls.SULabel
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents lblnmFornecedor As SUControls.SULabel
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
    Public WithEvents lblTotalAutorizacao As SUControls.SULabel
End Class
