<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaSaldoVirtual
	Inherits SUControls.SUForm

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaSaldoVirtual))
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.mskcdProduto = New SUControls.SUMask()
        Me.txtcdClassificacao = New SUControls.SUMask()
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.trgSaldoProduto = New SUControls.SUGrid()
        Me.lbldaProduto = New SUControls.SULabel()
        Me.lbldsClassificacao = New SUControls.SULabel()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtcdClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D6.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgSaldoProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Caption = "Produto:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.sumdtInteger
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 5
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(44, 115)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.samsHorizontal
        Me.mskcdProduto.Size = New System.Drawing.Size(122, 20)
        Me.mskcdProduto.TabIndex = 4
        '
        'txtcdClassificacao
        '
        Me.txtcdClassificacao.Caption = "Classificação:"
        Me.txtcdClassificacao.ConsiderNullAsZero = False
        Me.txtcdClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcdClassificacao.HelpButton = True
        Me.txtcdClassificacao.HelpContextID = 4
        Me.txtcdClassificacao.KeyPreview = True
        Me.txtcdClassificacao.Location = New System.Drawing.Point(16, 87)
        Me.txtcdClassificacao.MaxLength = 32767
        Me.txtcdClassificacao.Name = "txtcdClassificacao"
        Me.txtcdClassificacao.Size = New System.Drawing.Size(240, 20)
        Me.txtcdClassificacao.TabIndex = 2
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D6.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(4, 39)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(735, 41)
        Me.Frame3D6.TabIndex = 1
        Me.Frame3D6.TabStop = False
        Me.Frame3D6.Text = "Tipo de Produto"
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.HelpContextID = 2
        Me.chkTipoProduto1.Location = New System.Drawing.Point(228, 17)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(150, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "&Bens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = False
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.HelpContextID = 1
        Me.chkTipoProduto0.Location = New System.Drawing.Point(24, 17)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(181, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "Ma&teriais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = False
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.HelpContextID = 3
        Me.chkTipoProduto2.Location = New System.Drawing.Point(428, 18)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(139, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "Obras e &Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, VBLibrary.VBRUN.AlignConstants)
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton3.AccessKey = "O"
        SUButtonBarButton3.[Default] = True
        SUButtonBarButton3.Text = "Consulta"
        SUButtonBarButton4.AccessKey = "L"
        SUButtonBarButton4.CausesValidation = False
        SUButtonBarButton4.[Default] = True
        SUButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(751, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'trgSaldoProduto
        '
        Me.trgSaldoProduto.AutoRedraw = True
        Me.trgSaldoProduto.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgSaldoProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSaldoProduto.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.sugaLeft
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.sugbsNone
        SUGridColumn1.Visible = False
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 0
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.sugaCenter
        SUGridColumn2.Header = "Código"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.sugaCenter
        SUGridColumn2.Length = 0
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.sugbsNone
        SUGridColumn2.Visible = False
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 10
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.sugaLeft
        SUGridColumn3.Header = "Tipo Produto"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SUGridColumn3.Length = 0
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.sugbsNone
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 12
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.sugaLeft
        SUGridColumn4.Header = "Descrição"
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.sugbsNone
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 60
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.sugaLeft
        SUGridColumn5.Header = "Unid."
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.sugaLeft
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.sugbsNone
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 5
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.sugaCenter
        SUGridColumn6.DataType = SUControls.SUGridColumnDataType.sugcdtNumerico
        SUGridColumn6.Header = "Qtdade em Estoque"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.sugaCenter
        SUGridColumn6.Length = 0
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.sugbsNone
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 18
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = SUControls.SUGridAlignment.sugaCenter
        SUGridColumn7.DataType = SUControls.SUGridColumnDataType.sugcdtNumerico
        SUGridColumn7.Header = "Qtdade em Compras"
        SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.sugaCenter
        SUGridColumn7.Length = 0
        SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.sugbsNone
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
        Me.trgSaldoProduto.Layouts.Add(SUGridLayout1)
        Me.trgSaldoProduto.LineInsertType = SUControls.SUGridLineInsertType.sugliAutomatic
        Me.trgSaldoProduto.Location = New System.Drawing.Point(4, 139)
        Me.trgSaldoProduto.Name = "trgSaldoProduto"
        Me.trgSaldoProduto.RemoveEmptyRowOnExit = True
        Me.trgSaldoProduto.Size = New System.Drawing.Size(735, 327)
        Me.trgSaldoProduto.TabIndex = 6
        '
        'lbldaProduto
        '
        Me.lbldaProduto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaProduto.Location = New System.Drawing.Point(168, 119)
        Me.lbldaProduto.Name = "lbldaProduto"
        Me.lbldaProduto.Size = New System.Drawing.Size(523, 13)
        Me.lbldaProduto.TabIndex = 5
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(260, 91)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(431, 13)
        Me.lbldsClassificacao.TabIndex = 3
        '
        'frmConsultaSaldoVirtual
        '
        Me.BorderStyle = CType(1, VBLibrary.VBRUN.FormBorderStyleConstants)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(751, 478)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdProduto)
        Me.Controls.Add(Me.txtcdClassificacao)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.trgSaldoProduto)
        Me.Controls.Add(Me.lbldaProduto)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.HelpContextID = 302040000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(208, 129)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaSaldoVirtual"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Saldo Virtual de Produtos"
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtcdClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D6.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgSaldoProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

	Public WithEvents mskcdProduto As SUControls.SUMask
	Public WithEvents txtcdClassificacao As SUControls.SUMask
	Public WithEvents Frame3D6 As SUControls.SUFrame
	Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
	Public WithEvents trgSaldoProduto As SUControls.SUGrid
	Public trgSaldoProduto_L01 As SUControls.SUGridLayout
	Public trgSaldoProduto_L01C01 As SUControls.SUGridColumn
	Public trgSaldoProduto_L01C02 As SUControls.SUGridColumn
	Public trgSaldoProduto_L01C03 As SUControls.SUGridColumn
	Public trgSaldoProduto_L01C04 As SUControls.SUGridColumn
	Public trgSaldoProduto_L01C05 As SUControls.SUGridColumn
	Public trgSaldoProduto_L01C06 As SUControls.SUGridColumn
	Public trgSaldoProduto_L01C07 As SUControls.SUGridColumn
	Public WithEvents lbldaProduto As SUControls.SULabel
	Public WithEvents lbldsClassificacao As SUControls.SULabel
End Class
