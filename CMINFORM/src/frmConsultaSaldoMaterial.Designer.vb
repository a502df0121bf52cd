<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaSaldoMaterial
    Inherits SUControls.SUForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaSaldoMaterial))
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskDtConsulta = New SUControls.SUMask()
        Me.lblData = New SUControls.SULabel()
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.chkInBloqueio = New SUControls.SUCheckBox()
        Me.chkinSaldoZero = New SUControls.SUCheckBox()
        Me.picConsulta = New SUControls.SUTab()
        Me.picConsulta_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picMaterial = New SUControls.SUPictureBox()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.trgSaldoMaterial = New SUControls.SUGrid()
        Me.picConsulta_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picClassificacao = New SUControls.SUPictureBox()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.txtcdClassificacao = New SUControls.SUMask()
        Me.lbldsClassificacao = New SUControls.SULabel()
        Me.trgSaldoClasse = New SUControls.SUGrid()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.optOrdemMaterial1 = New SUControls.SUOptionButton()
        Me.optOrdemMaterial0 = New SUControls.SUOptionButton()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskDtConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D6.SuspendLayout()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta.SuspendLayout()
        Me.picConsulta_TabPage0.SuspendLayout()
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMaterial.SuspendLayout()
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgSaldoMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage1.SuspendLayout()
        CType(Me.picClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picClassificacao.SuspendLayout()
        Me.Frame3D5.SuspendLayout()
        CType(Me.txtcdClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgSaldoClasse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D4.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskDtConsulta)
        Me.Frame3D1.Controls.Add(Me.lblData)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(346, 39)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(139, 55)
        Me.Frame3D1.TabIndex = 3
        Me.Frame3D1.TabStop = False
        '
        'mskDtConsulta
        '
        Me.mskDtConsulta.ConsiderNullAsZero = False
        Me.mskDtConsulta.DataType = SUControls.SUMaskDataType.Date
        Me.mskDtConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtConsulta.KeyPreview = True
        Me.mskDtConsulta.Location = New System.Drawing.Point(48, 20)
        Me.mskDtConsulta.Mask = "DD/MM/YYYY"
        Me.mskDtConsulta.Name = "mskDtConsulta"
        Me.mskDtConsulta.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskDtConsulta.Size = New System.Drawing.Size(79, 20)
        Me.mskDtConsulta.TabIndex = 4
        '
        'lblData
        '
        Me.lblData.BackColor = System.Drawing.SystemColors.Control
        Me.lblData.BackStyle = VBLibrary.VBRUN.BackStyleConstants.vbTransparent
        Me.lblData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblData.Location = New System.Drawing.Point(12, 22)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(31, 17)
        Me.lblData.TabIndex = 13
        Me.lblData.Text = "Data:"
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.chkInBloqueio)
        Me.Frame3D6.Controls.Add(Me.chkinSaldoZero)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(196, 39)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(146, 55)
        Me.Frame3D6.TabIndex = 2
        Me.Frame3D6.TabStop = False
        '
        'chkInBloqueio
        '
        Me.chkInBloqueio.BackColor = System.Drawing.SystemColors.Control
        Me.chkInBloqueio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInBloqueio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInBloqueio.Location = New System.Drawing.Point(8, 34)
        Me.chkInBloqueio.Name = "chkInBloqueio"
        Me.chkInBloqueio.Size = New System.Drawing.Size(117, 18)
        Me.chkInBloqueio.TabIndex = 3
        Me.chkInBloqueio.Text = "Incl&uir Bloqueados"
        Me.chkInBloqueio.UseVisualStyleBackColor = False
        '
        'chkinSaldoZero
        '
        Me.chkinSaldoZero.BackColor = System.Drawing.SystemColors.Control
        Me.chkinSaldoZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinSaldoZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinSaldoZero.HelpContextID = 304000004
        Me.chkinSaldoZero.Location = New System.Drawing.Point(8, 14)
        Me.chkinSaldoZero.Name = "chkinSaldoZero"
        Me.chkinSaldoZero.Size = New System.Drawing.Size(120, 18)
        Me.chkinSaldoZero.TabIndex = 2
        Me.chkinSaldoZero.Text = "&Incluir Saldo Zero"
        Me.chkinSaldoZero.UseVisualStyleBackColor = False
        '
        'picConsulta
        '
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage0)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage1)
        Me.picConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta.ItemSize = New System.Drawing.Size(62, 20)
        Me.picConsulta.Location = New System.Drawing.Point(8, 98)
        Me.picConsulta.Multiline = True
        Me.picConsulta.Name = "picConsulta"
        Me.picConsulta.SelectedIndex = 0
        Me.picConsulta.ShowToolTips = True
        Me.picConsulta.Size = New System.Drawing.Size(704, 269)
        Me.picConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picConsulta.Tab = CType(0, Short)
        Me.picConsulta.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picConsulta.TabIndex = 4
        Me.picConsulta.TabMaxWidth = 0.0!
        '
        'picConsulta_TabPage0
        '
        Me.picConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage0.Controls.Add(Me.picMaterial)
        Me.picConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage0.Name = "picConsulta_TabPage0"
        Me.picConsulta_TabPage0.Size = New System.Drawing.Size(696, 241)
        Me.picConsulta_TabPage0.TabIndex = 0
        Me.picConsulta_TabPage0.Text = "Material"
        '
        'picMaterial
        '
        Me.picMaterial.AutoRedraw = True
        Me.picMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.picMaterial.BorderStyle = VBLibrary.VBRUN.BorderStyleConstants.vbBSNone
        Me.picMaterial.Controls.Add(Me.Frame3D3)
        Me.picMaterial.Controls.Add(Me.trgSaldoMaterial)
        Me.picMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMaterial.ForeColor = System.Drawing.SystemColors.Control
        Me.picMaterial.Location = New System.Drawing.Point(4, 4)
        Me.picMaterial.Name = "picMaterial"
        Me.picMaterial.Size = New System.Drawing.Size(696, 234)
        Me.picMaterial.TabIndex = 20
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D3.Controls.Add(Me.lbldaMaterial)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(4, 0)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(680, 49)
        Me.Frame3D3.TabIndex = 0
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Material"
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 302010003
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(8, 20)
        Me.mskcdMaterial.Mask = "&&&&&&&&&&&&&&&&&&"
        Me.mskcdMaterial.MaxLength = 32767
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(160, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(172, 20)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(385, 13)
        Me.lbldaMaterial.TabIndex = 1
        '
        'trgSaldoMaterial
        '
        Me.trgSaldoMaterial.AutoRedraw = True
        Me.trgSaldoMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgSaldoMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSaldoMaterial.KeyPreview = True
        SUGridColumn1.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn1.Visible = False
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 0
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn2.Header = "Código"
        SUGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn2.Length = 0
        SUGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 10
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn3.Header = "Descrição"
        SUGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn3.Length = 0
        SUGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 32
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn4.Header = "Unid."
        SUGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn4.Length = 0
        SUGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 5
        SUGridColumn4.ZeroIsValid = False
        SUGridColumn5.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn5.DataType = SUControls.SUGridColumnDataType.cSingle
        SUGridColumn5.Header = "Quantidade"
        SUGridColumn5.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn5.Length = 0
        SUGridColumn5.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn5.VListStyle = 0
        SUGridColumn5.Width = 18
        SUGridColumn5.ZeroIsValid = False
        SUGridColumn6.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn6.DataType = SUControls.SUGridColumnDataType.cSingle
        SUGridColumn6.Header = "Valor"
        SUGridColumn6.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn6.Length = 0
        SUGridColumn6.Mask = "#,##0.00"
        SUGridColumn6.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn6.VListStyle = 0
        SUGridColumn6.Width = 18
        SUGridColumn6.ZeroIsValid = False
        SUGridColumn7.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn7.DataType = SUControls.SUGridColumnDataType.cSingle
        SUGridColumn7.Header = "Custo Médio"
        SUGridColumn7.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn7.Length = 0
        SUGridColumn7.Mask = "#,##0.0000"
        SUGridColumn7.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn7.VListStyle = 0
        SUGridColumn7.Width = 12
        SUGridColumn7.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        SUGridLayout1.Columns.Add(SUGridColumn5)
        SUGridLayout1.Columns.Add(SUGridColumn6)
        SUGridLayout1.Columns.Add(SUGridColumn7)
        Me.trgSaldoMaterial.Layouts.Add(SUGridLayout1)
        Me.trgSaldoMaterial.LineInsertType = SUControls.SUGridLineInsertType.Last
        Me.trgSaldoMaterial.Location = New System.Drawing.Point(4, 52)
        Me.trgSaldoMaterial.Name = "trgSaldoMaterial"
        Me.trgSaldoMaterial.RemoveEmptyRowOnExit = True
        Me.trgSaldoMaterial.Size = New System.Drawing.Size(680, 178)
        Me.trgSaldoMaterial.TabIndex = 1
        '
        'picConsulta_TabPage1
        '
        Me.picConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage1.Controls.Add(Me.picClassificacao)
        Me.picConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage1.Name = "picConsulta_TabPage1"
        Me.picConsulta_TabPage1.Size = New System.Drawing.Size(696, 241)
        Me.picConsulta_TabPage1.TabIndex = 1
        Me.picConsulta_TabPage1.Text = "Classificação"
        '
        'picClassificacao
        '
        Me.picClassificacao.AutoRedraw = True
        Me.picClassificacao.BackColor = System.Drawing.SystemColors.Control
        Me.picClassificacao.BorderStyle = VBLibrary.VBRUN.BorderStyleConstants.vbBSNone
        Me.picClassificacao.Controls.Add(Me.Frame3D5)
        Me.picClassificacao.Controls.Add(Me.trgSaldoClasse)
        Me.picClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picClassificacao.ForeColor = System.Drawing.SystemColors.Control
        Me.picClassificacao.Location = New System.Drawing.Point(4, 4)
        Me.picClassificacao.Name = "picClassificacao"
        Me.picClassificacao.Size = New System.Drawing.Size(696, 241)
        Me.picClassificacao.TabIndex = 21
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.txtcdClassificacao)
        Me.Frame3D5.Controls.Add(Me.lbldsClassificacao)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, 0)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(680, 49)
        Me.Frame3D5.TabIndex = 15
        Me.Frame3D5.TabStop = False
        Me.Frame3D5.Text = "Classe:"
        '
        'txtcdClassificacao
        '
        Me.txtcdClassificacao.ConsiderNullAsZero = False
        Me.txtcdClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcdClassificacao.HelpButton = True
        Me.txtcdClassificacao.HelpContextID = 302010002
        Me.txtcdClassificacao.KeyPreview = True
        Me.txtcdClassificacao.Location = New System.Drawing.Point(8, 20)
        Me.txtcdClassificacao.MaxLength = 32767
        Me.txtcdClassificacao.Name = "txtcdClassificacao"
        Me.txtcdClassificacao.Size = New System.Drawing.Size(176, 20)
        Me.txtcdClassificacao.TabIndex = 9
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(188, 24)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(373, 13)
        Me.lbldsClassificacao.TabIndex = 23
        '
        'trgSaldoClasse
        '
        Me.trgSaldoClasse.AutoRedraw = True
        Me.trgSaldoClasse.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgSaldoClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSaldoClasse.KeyPreview = True
        SUGridColumn8.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn8.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn8.Length = 0
        SUGridColumn8.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn8.Visible = False
        SUGridColumn8.VListStyle = 0
        SUGridColumn8.Width = 0
        SUGridColumn8.ZeroIsValid = False
        SUGridColumn9.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn9.Header = "Classificação"
        SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn9.Length = 0
        SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn9.VListStyle = 0
        SUGridColumn9.Width = 41
        SUGridColumn9.ZeroIsValid = False
        SUGridColumn10.Alignment = SUControls.SUGridAlignment.Left
        SUGridColumn10.Header = "Unid."
        SUGridColumn10.HeaderAlign = SUControls.SUGridAlignment.Left
        SUGridColumn10.Length = 0
        SUGridColumn10.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn10.VListStyle = 0
        SUGridColumn10.Width = 5
        SUGridColumn10.ZeroIsValid = False
        SUGridColumn11.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn11.Header = "Quantidade"
        SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn11.Length = 0
        SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn11.VListStyle = 0
        SUGridColumn11.Width = 22
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.Alignment = SUControls.SUGridAlignment.Center
        SUGridColumn12.Header = "Valor"
        SUGridColumn12.HeaderAlign = SUControls.SUGridAlignment.Center
        SUGridColumn12.Length = 0
        SUGridColumn12.Scrollbar = SUControls.SUGridScrollBar.None
        SUGridColumn12.VListStyle = 0
        SUGridColumn12.Width = 10
        SUGridColumn12.ZeroIsValid = False
        SUGridLayout2.Columns.Add(SUGridColumn8)
        SUGridLayout2.Columns.Add(SUGridColumn9)
        SUGridLayout2.Columns.Add(SUGridColumn10)
        SUGridLayout2.Columns.Add(SUGridColumn11)
        SUGridLayout2.Columns.Add(SUGridColumn12)
        Me.trgSaldoClasse.Layouts.Add(SUGridLayout2)
        Me.trgSaldoClasse.LineInsertType = SUControls.SUGridLineInsertType.Last
        Me.trgSaldoClasse.Location = New System.Drawing.Point(4, 50)
        Me.trgSaldoClasse.Name = "trgSaldoClasse"
        Me.trgSaldoClasse.RemoveEmptyRowOnExit = True
        Me.trgSaldoClasse.Size = New System.Drawing.Size(680, 178)
        Me.trgSaldoClasse.TabIndex = 11
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.optOrdemMaterial1)
        Me.Frame3D4.Controls.Add(Me.optOrdemMaterial0)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(8, 39)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(183, 55)
        Me.Frame3D4.TabIndex = 1
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Ordem"
        '
        'optOrdemMaterial1
        '
        Me.optOrdemMaterial1.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdemMaterial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdemMaterial1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdemMaterial1.HelpContextID = 302010001
        Me.optOrdemMaterial1.Location = New System.Drawing.Point(20, 36)
        Me.optOrdemMaterial1.Name = "optOrdemMaterial1"
        Me.optOrdemMaterial1.Size = New System.Drawing.Size(87, 18)
        Me.optOrdemMaterial1.TabIndex = 1
        Me.optOrdemMaterial1.TabStop = True
        Me.optOrdemMaterial1.Text = "Alfa&bética"
        Me.optOrdemMaterial1.UseVisualStyleBackColor = False
        '
        'optOrdemMaterial0
        '
        Me.optOrdemMaterial0.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdemMaterial0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdemMaterial0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdemMaterial0.HelpContextID = 302010001
        Me.optOrdemMaterial0.Location = New System.Drawing.Point(20, 18)
        Me.optOrdemMaterial0.Name = "optOrdemMaterial0"
        Me.optOrdemMaterial0.Size = New System.Drawing.Size(87, 18)
        Me.optOrdemMaterial0.TabIndex = 0
        Me.optOrdemMaterial0.TabStop = True
        Me.optOrdemMaterial0.Text = "&Numérica"
        Me.optOrdemMaterial0.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "O"
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Text = "Consulta"
        sbbButtonBar_B02.AccessKey = "L"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(712, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'frmConsultaSaldoMaterial
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(712, 373)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.picConsulta)
        Me.Controls.Add(Me.Frame3D4)
        Me.HelpContextID = 302010000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(200, 123)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaSaldoMaterial"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Saldo de Materiais"
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskDtConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D6.ResumeLayout(False)
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta.ResumeLayout(False)
        Me.picConsulta_TabPage0.ResumeLayout(False)
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMaterial.ResumeLayout(False)
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgSaldoMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage1.ResumeLayout(False)
        CType(Me.picClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picClassificacao.ResumeLayout(False)
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.txtcdClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgSaldoClasse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D4.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskDtConsulta As SUControls.SUMask
    Public WithEvents lblData As SUControls.SULabel
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents chkInBloqueio As SUControls.SUCheckBox
    Public WithEvents chkinSaldoZero As SUControls.SUCheckBox
    Public WithEvents picConsulta As SUControls.SUTab
    Public WithEvents picConsulta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picMaterial As SUControls.SUPictureBox
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents trgSaldoMaterial As SUControls.SUGrid
    Public WithEvents picConsulta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picClassificacao As SUControls.SUPictureBox
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents txtcdClassificacao As SUControls.SUMask
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents trgSaldoClasse As SUControls.SUGrid
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents optOrdemMaterial1 As SUControls.SUOptionButton
    Public WithEvents optOrdemMaterial0 As SUControls.SUOptionButton
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
End Class
