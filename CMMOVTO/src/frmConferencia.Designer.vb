<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConferencia
    Inherits SUControls.SUForm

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
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem3 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem4 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem5 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem6 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem7 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem8 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridLayout3 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn15 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn16 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridVListItem9 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUGridVListItem10 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.mskValidaNumerico = New SUControls.SUMask()
        Me.FrmFiltros = New SUControls.SUFrame()
        Me.trgFiltros = New SUControls.SUGrid()
        Me.trgItemsNota = New SUControls.SUGrid()
        Me.trgNotaFiscal = New SUControls.SUGrid()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskdtConferencia = New SUControls.SUMask()
        Me.txtdsResponsavel = New SUControls.SUMask()
        Me.txtnrEmpenho = New SUControls.SUMask()
        CType(Me.mskValidaNumerico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrmFiltros.SuspendLayout()
        CType(Me.trgFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgItemsNota, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgNotaFiscal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtConferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtdsResponsavel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrEmpenho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskValidaNumerico
        '
        Me.mskValidaNumerico.Caption = "ValidaNumerico:"
        Me.mskValidaNumerico.CausesValidation = False
        Me.mskValidaNumerico.ConsiderNullAsZero = False
        Me.mskValidaNumerico.DataType = SUControls.SUMaskDataType.Integer
        Me.mskValidaNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskValidaNumerico.KeyPreview = True
        Me.mskValidaNumerico.Location = New System.Drawing.Point(584, 200)
        Me.mskValidaNumerico.Mask = "00000000"
        Me.mskValidaNumerico.Name = "mskValidaNumerico"
        Me.mskValidaNumerico.Size = New System.Drawing.Size(190, 24)
        Me.mskValidaNumerico.TabIndex = 7
        Me.mskValidaNumerico.TabStop = False
        Me.mskValidaNumerico.Visible = False
        '
        'FrmFiltros
        '
        Me.FrmFiltros.BackColor = System.Drawing.SystemColors.Control
        Me.FrmFiltros.Controls.Add(Me.trgFiltros)
        Me.FrmFiltros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FrmFiltros.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrmFiltros.Location = New System.Drawing.Point(5, 38)
        Me.FrmFiltros.Name = "FrmFiltros"
        Me.FrmFiltros.Size = New System.Drawing.Size(786, 134)
        Me.FrmFiltros.TabIndex = 1
        Me.FrmFiltros.TabStop = False
        Me.FrmFiltros.Text = "Filtros"
        '
        'trgFiltros
        '
        Me.trgFiltros.AutoRedraw = True
        Me.trgFiltros.Editable = True
        Me.trgFiltros.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgFiltros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgFiltros.InsertEmptyRowOnEnter = True
        Me.trgFiltros.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn1.Editable = True
        SUGridColumn1.Header = "Campo"
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn1.LeaveIfEmpty = True
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem1.Data = "Almoxarifado"
        SUGridVListItem1.Text = ""
        SUGridVListItem2.Data = "Empenho"
        SUGridVListItem2.Text = ""
        SUGridVListItem3.Data = "Fornecedor"
        SUGridVListItem3.Text = ""
        SUGridVListItem4.Data = "Número da Nota"
        SUGridVListItem4.Text = ""
        SUGridColumn1.VList.Add(SUGridVListItem1)
        SUGridColumn1.VList.Add(SUGridVListItem2)
        SUGridColumn1.VList.Add(SUGridVListItem3)
        SUGridColumn1.VList.Add(SUGridVListItem4)
        SUGridColumn1.VListStyle = SUControls.SUGridVListSytle.DropDownList
        SUGridColumn1.VListType = SUControls.SUGridVListType.Text
        SUGridColumn1.Width = 20
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Editable = True
        SUGridColumn2.Header = "Operador"
        SUGridColumn2.Mask = "&&"
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem5.Data = "="
        SUGridVListItem5.Text = ""
        SUGridVListItem6.Data = ">="
        SUGridVListItem6.Text = ""
        SUGridVListItem7.Data = "<="
        SUGridVListItem7.Text = ""
        SUGridVListItem8.Data = "<>"
        SUGridVListItem8.Text = ""
        SUGridColumn2.VList.Add(SUGridVListItem5)
        SUGridColumn2.VList.Add(SUGridVListItem6)
        SUGridColumn2.VList.Add(SUGridVListItem7)
        SUGridColumn2.VList.Add(SUGridVListItem8)
        SUGridColumn2.VListStyle = SUControls.SUGridVListSytle.DropDownList
        SUGridColumn2.VListType = SUControls.SUGridVListType.Text
        SUGridColumn2.Width = 8
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn9.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn9.Editable = True
        SUGridColumn9.Header = "Condição"
        SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn9.Length = 15
        SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn9.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn9.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn9)
        Me.trgFiltros.Layouts.Add(SUGridLayout1)
        Me.trgFiltros.Location = New System.Drawing.Point(9, 17)
        Me.trgFiltros.Name = "trgFiltros"
        Me.trgFiltros.Size = New System.Drawing.Size(625, 106)
        Me.trgFiltros.TabIndex = 2
        Me.trgFiltros.UserLayout = False
        '
        'trgItemsNota
        '
        Me.trgItemsNota.AutoRedraw = True
        Me.trgItemsNota.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgItemsNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItemsNota.Header = "Itens da Nota Fiscal"
        Me.trgItemsNota.KeyPreview = True
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn3.Header = "Código"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn3.Locked = True
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn3.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn3.Width = 8
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn4.Header = "Descrição"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn4.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn4.Width = 50
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn5.Header = "Empenho"
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn5.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn6.Header = "Qtde. do Material"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn6.Length = 0
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn6.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn6.Width = 20
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn7.Header = "Qtde. do Empenho"
        SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn7.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn7.Width = 18
        SUGridColumn7.ZeroIsValid = False
        SUGridColumn8.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn8.Header = "Custo do Item"
        SUGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn8.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn8.ZeroIsValid = False
        SUGridLayout2.Columns.Add(SUGridColumn3)
        SUGridLayout2.Columns.Add(SUGridColumn4)
        SUGridLayout2.Columns.Add(SUGridColumn5)
        SUGridLayout2.Columns.Add(SUGridColumn6)
        SUGridLayout2.Columns.Add(SUGridColumn7)
        SUGridLayout2.Columns.Add(SUGridColumn8)
        Me.trgItemsNota.Layouts.Add(SUGridLayout2)
        Me.trgItemsNota.Location = New System.Drawing.Point(5, 398)
        Me.trgItemsNota.Name = "trgItemsNota"
        Me.trgItemsNota.Size = New System.Drawing.Size(786, 193)
        Me.trgItemsNota.TabIndex = 6
        Me.trgItemsNota.TabStop = False
        Me.trgItemsNota.UserLayout = False
        '
        'trgNotaFiscal
        '
        Me.trgNotaFiscal.AutoRedraw = True
        Me.trgNotaFiscal.Editable = True
        Me.trgNotaFiscal.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgNotaFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgNotaFiscal.Header = "Notas Fiscais"
        Me.trgNotaFiscal.KeyPreview = True
        SUGridColumn10.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn10.DataType = SUControls.SUGridColumnDataType.Int
        SUGridColumn10.Header = "Nota de Compra"
        SUGridColumn10.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn10.Length = 0
        SUGridColumn10.Mask = "###############"
        SUGridColumn10.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn10.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn10.Width = 16
        SUGridColumn10.ZeroIsValid = False
        SUGridColumn11.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn11.Header = "Série"
        SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn11.Mask = "&&&&&"
        SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn11.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn11.Width = 10
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.DataType = SUControls.SUGridColumnDataType.Date
        SUGridColumn12.Header = "Data"
        SUGridColumn12.Mask = "DD/MM/YYYY"
        SUGridColumn12.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn12.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn12.Width = 12
        SUGridColumn12.ZeroIsValid = False
        SUGridColumn13.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn13.Header = "Fornecedor"
        SUGridColumn13.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn13.Mask = "&&&&&"
        SUGridColumn13.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn13.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn13.Width = 50
        SUGridColumn13.ZeroIsValid = False
        SUGridColumn14.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn14.DataType = SUControls.SUGridColumnDataType.Int
        SUGridColumn14.Header = "Almoxarifado"
        SUGridColumn14.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn14.Length = 0
        SUGridColumn14.Mask = "####"
        SUGridColumn14.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn14.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn14.Width = 12
        SUGridColumn14.ZeroIsValid = False
        SUGridColumn15.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn15.Header = "Total da Nota"
        SUGridColumn15.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn15.Length = 0
        SUGridColumn15.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn15.VListStyle = SUControls.SUGridVListSytle.Disabled
        SUGridColumn15.ZeroIsValid = False
        SUGridColumn16.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn16.Editable = True
        SUGridColumn16.Header = "Liquidar"
        SUGridColumn16.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn16.LeaveIfEmpty = True
        SUGridColumn16.Mask = "&&&&&"
        SUGridColumn16.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridVListItem9.Data = "Sim"
        SUGridVListItem9.Text = ""
        SUGridVListItem10.Data = "Não"
        SUGridVListItem10.Text = ""
        SUGridColumn16.VList.Add(SUGridVListItem9)
        SUGridColumn16.VList.Add(SUGridVListItem10)
        SUGridColumn16.VListDefault = SUControls.SUGridVListDefault.Second
        SUGridColumn16.VListStyle = SUControls.SUGridVListSytle.DropDownList
        SUGridColumn16.VListType = SUControls.SUGridVListType.Text
        SUGridColumn16.Width = 10
        SUGridColumn16.ZeroIsValid = False
        SUGridLayout3.Columns.Add(SUGridColumn10)
        SUGridLayout3.Columns.Add(SUGridColumn11)
        SUGridLayout3.Columns.Add(SUGridColumn12)
        SUGridLayout3.Columns.Add(SUGridColumn13)
        SUGridLayout3.Columns.Add(SUGridColumn14)
        SUGridLayout3.Columns.Add(SUGridColumn15)
        SUGridLayout3.Columns.Add(SUGridColumn16)
        Me.trgNotaFiscal.Layouts.Add(SUGridLayout3)
        Me.trgNotaFiscal.Location = New System.Drawing.Point(5, 246)
        Me.trgNotaFiscal.Name = "trgNotaFiscal"
        Me.trgNotaFiscal.Size = New System.Drawing.Size(786, 139)
        Me.trgNotaFiscal.TabIndex = 5
        Me.trgNotaFiscal.UserLayout = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.[Default] = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "C"
        SUButtonBarButton2.[Default] = True
        SUButtonBarButton2.Text = "Consulta"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.[Default] = True
        SUButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(798, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskdtConferencia
        '
        Me.mskdtConferencia.Caption = "Data de conferência:"
        Me.mskdtConferencia.ConsiderNullAsZero = False
        Me.mskdtConferencia.DataType = SUControls.SUMaskDataType.DateDMY
        Me.mskdtConferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtConferencia.KeyPreview = True
        Me.mskdtConferencia.Location = New System.Drawing.Point(5, 182)
        Me.mskdtConferencia.Mask = "DD/MM/YYYY"
        Me.mskdtConferencia.Name = "mskdtConferencia"
        Me.mskdtConferencia.Scrollbars = SUControls.SUMaskScrollbars.Vertical
        Me.mskdtConferencia.Size = New System.Drawing.Size(194, 20)
        Me.mskdtConferencia.TabIndex = 3
        '
        'txtdsResponsavel
        '
        Me.txtdsResponsavel.Caption = "Responsável:"
        Me.txtdsResponsavel.ConsiderNullAsZero = False
        Me.txtdsResponsavel.Enabled = False
        Me.txtdsResponsavel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdsResponsavel.KeyPreview = True
        Me.txtdsResponsavel.Location = New System.Drawing.Point(37, 209)
        Me.txtdsResponsavel.MaxLength = 32767
        Me.txtdsResponsavel.Name = "txtdsResponsavel"
        Me.txtdsResponsavel.Size = New System.Drawing.Size(270, 20)
        Me.txtdsResponsavel.TabIndex = 4
        '
        'txtnrEmpenho
        '
        Me.txtnrEmpenho.Caption = "ValidaEmpenho:"
        Me.txtnrEmpenho.ConsiderNullAsZero = False
        Me.txtnrEmpenho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrEmpenho.KeyPreview = True
        Me.txtnrEmpenho.Location = New System.Drawing.Point(376, 200)
        Me.txtnrEmpenho.MaxLength = 11
        Me.txtnrEmpenho.Name = "txtnrEmpenho"
        Me.txtnrEmpenho.Size = New System.Drawing.Size(201, 21)
        Me.txtnrEmpenho.TabIndex = 8
        Me.txtnrEmpenho.TabStop = False
        Me.txtnrEmpenho.Visible = False
        '
        'frmConferencia
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(798, 600)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskValidaNumerico)
        Me.Controls.Add(Me.FrmFiltros)
        Me.Controls.Add(Me.trgItemsNota)
        Me.Controls.Add(Me.trgNotaFiscal)
        Me.Controls.Add(Me.mskdtConferencia)
        Me.Controls.Add(Me.txtdsResponsavel)
        Me.Controls.Add(Me.txtnrEmpenho)
        Me.HelpContextID = 414012000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(226, 182)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConferencia"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Conferência da Nota"
        CType(Me.mskValidaNumerico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrmFiltros.ResumeLayout(False)
        CType(Me.trgFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgItemsNota, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgNotaFiscal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtConferencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtdsResponsavel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrEmpenho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskValidaNumerico As SUControls.SUMask
    Public WithEvents FrmFiltros As SUControls.SUFrame
    Public WithEvents trgFiltros As SUControls.SUGrid
    Public trgFiltros_L01 As SUControls.SUGridLayout
    Public trgFiltros_L01C01 As SUControls.SUGridColumn
    Public trgFiltros_L01C01V01 As SUControls.SUGridVListItem
    Public trgFiltros_L01C01V02 As SUControls.SUGridVListItem
    Public trgFiltros_L01C01V03 As SUControls.SUGridVListItem
    Public trgFiltros_L01C01V04 As SUControls.SUGridVListItem
    Public trgFiltros_L01C02 As SUControls.SUGridColumn
    Public trgFiltros_L01C02V01 As SUControls.SUGridVListItem
    Public trgFiltros_L01C02V02 As SUControls.SUGridVListItem
    Public trgFiltros_L01C02V03 As SUControls.SUGridVListItem
    Public trgFiltros_L01C02V04 As SUControls.SUGridVListItem
    Public trgFiltros_L01C03 As SUControls.SUGridColumn
    Public WithEvents trgItemsNota As SUControls.SUGrid
    Public trgItemsNota_L01 As SUControls.SUGridLayout
    Public trgItemsNota_L01C01 As SUControls.SUGridColumn
    Public trgItemsNota_L01C02 As SUControls.SUGridColumn
    Public trgItemsNota_L01C03 As SUControls.SUGridColumn
    Public trgItemsNota_L01C04 As SUControls.SUGridColumn
    Public trgItemsNota_L01C05 As SUControls.SUGridColumn
    Public trgItemsNota_L01C06 As SUControls.SUGridColumn
    Public WithEvents trgNotaFiscal As SUControls.SUGrid
    Public trgNotaFiscal_L01 As SUControls.SUGridLayout
    Public trgNotaFiscal_L01C01 As SUControls.SUGridColumn
    Public trgNotaFiscal_L01C02 As SUControls.SUGridColumn
    Public trgNotaFiscal_L01C03 As SUControls.SUGridColumn
    Public trgNotaFiscal_L01C04 As SUControls.SUGridColumn
    Public trgNotaFiscal_L01C05 As SUControls.SUGridColumn
    Public trgNotaFiscal_L01C06 As SUControls.SUGridColumn
    Public trgNotaFiscal_L01C07 As SUControls.SUGridColumn
    Public trgNotaFiscal_L01C07V01 As SUControls.SUGridVListItem
    Public trgNotaFiscal_L01C07V02 As SUControls.SUGridVListItem
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents mskdtConferencia As SUControls.SUMask
    Public WithEvents txtdsResponsavel As SUControls.SUMask
    Public WithEvents txtnrEmpenho As SUControls.SUMask
End Class
