<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaSaldoAlmoxarifado1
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
        Dim trgSaldoMaterial_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgSaldoMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoMaterial_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoMaterial_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoMaterial_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoMaterial_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoMaterial_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoClasse_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgSaldoClasse_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoClasse_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoClasse_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoClasse_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgSaldoClasse_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgLocalFisico_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgLocalFisico_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgLocalFisico_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgLocalFisico_L01C02V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim trgLocalFisico_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgDetalhesMaterial_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgDetalhesMaterial_L01C04V01 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaSaldoAlmoxarifado1))
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.chkBloqueado = New SUControls.SUCheckBox()
        Me.chkinSaldoZero = New SUControls.SUCheckBox()
        Me.fraVisualizar = New SUControls.SUFrame()
        Me.cboAlmoxarifado = New SUControls.SUComboBox()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.optOrdem1 = New SUControls.SUOptionButton()
        Me.optOrdem0 = New SUControls.SUOptionButton()
        Me.picConsulta = New SUControls.SUTab()
        Me.picConsulta_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picMaterial = New SUControls.SUPictureBox()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.trgSaldoMaterial = New SUControls.SUGrid()
        Me.picConsulta_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picClassificacao = New SUControls.SUPictureBox()
        Me.trgSaldoClasse = New SUControls.SUGrid()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.txtcdClassificacao = New SUControls.SUMask()
        Me.lbldsClassificacao = New SUControls.SULabel()
        Me.picConsulta_TabPage2 = New System.Windows.Forms.TabPage()
        Me.picLocalFisico = New SUControls.SUPictureBox()
        Me.trgLocalFisico = New SUControls.SUGrid()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.lbldsMaterialLocalFisico = New SUControls.SULabel()
        Me.Label1 = New SUControls.SULabel()
        Me.picConsulta_TabPage3 = New System.Windows.Forms.TabPage()
        Me.picVencimento = New SUControls.SUPictureBox()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.Label5 = New SUControls.SULabel()
        Me.lbldsMaterial = New SUControls.SULabel()
        Me.trgDetalhesMaterial = New SUControls.SUGrid()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.Frame3D6.SuspendLayout()
        Me.fraVisualizar.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta.SuspendLayout()
        Me.picConsulta_TabPage0.SuspendLayout()
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMaterial.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgSaldoMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage1.SuspendLayout()
        CType(Me.picClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picClassificacao.SuspendLayout()
        CType(Me.trgSaldoClasse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D3.SuspendLayout()
        CType(Me.txtcdClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage2.SuspendLayout()
        CType(Me.picLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picLocalFisico.SuspendLayout()
        CType(Me.trgLocalFisico, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3D4.SuspendLayout()
        Me.picConsulta_TabPage3.SuspendLayout()
        CType(Me.picVencimento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picVencimento.SuspendLayout()
        Me.Frame3D5.SuspendLayout()
        CType(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.chkBloqueado)
        Me.Frame3D6.Controls.Add(Me.chkinSaldoZero)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(470, 66)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(138, 55)
        Me.Frame3D6.TabIndex = 4
        Me.Frame3D6.TabStop = False
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(6, 34)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(121, 18)
        Me.chkBloqueado.TabIndex = 1
        Me.chkBloqueado.Text = "Incluir Bloq&ueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'chkinSaldoZero
        '
        Me.chkinSaldoZero.BackColor = System.Drawing.SystemColors.Control
        Me.chkinSaldoZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkinSaldoZero.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkinSaldoZero.HelpContextID = 302020003
        Me.chkinSaldoZero.Location = New System.Drawing.Point(6, 16)
        Me.chkinSaldoZero.Name = "chkinSaldoZero"
        Me.chkinSaldoZero.Size = New System.Drawing.Size(124, 18)
        Me.chkinSaldoZero.TabIndex = 0
        Me.chkinSaldoZero.Text = "Incluir Saldo &Zero"
        Me.chkinSaldoZero.UseVisualStyleBackColor = False
        '
        'fraVisualizar
        '
        Me.fraVisualizar.BackColor = System.Drawing.SystemColors.Control
        Me.fraVisualizar.Controls.Add(Me.cboAlmoxarifado)
        Me.fraVisualizar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraVisualizar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraVisualizar.Location = New System.Drawing.Point(4, 66)
        Me.fraVisualizar.Name = "fraVisualizar"
        Me.fraVisualizar.Size = New System.Drawing.Size(296, 55)
        Me.fraVisualizar.TabIndex = 2
        Me.fraVisualizar.TabStop = False
        Me.fraVisualizar.Text = "Visualizar almoxarifados"
        '
        'cboAlmoxarifado
        '
        Me.cboAlmoxarifado.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboAlmoxarifado.HelpContextID = 302020005
        Me.cboAlmoxarifado.Location = New System.Drawing.Point(8, 16)
        Me.cboAlmoxarifado.Name = "cboAlmoxarifado"
        Me.cboAlmoxarifado.Size = New System.Drawing.Size(282, 21)
        Me.cboAlmoxarifado.Style = CType(2, Short)
        Me.cboAlmoxarifado.TabIndex = 1
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optOrdem1)
        Me.Frame3D1.Controls.Add(Me.optOrdem0)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(304, 66)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(161, 55)
        Me.Frame3D1.TabIndex = 3
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Ordem"
        '
        'optOrdem1
        '
        Me.optOrdem1.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdem1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem1.HelpContextID = 302020004
        Me.optOrdem1.Location = New System.Drawing.Point(81, 24)
        Me.optOrdem1.Name = "optOrdem1"
        Me.optOrdem1.Size = New System.Drawing.Size(74, 18)
        Me.optOrdem1.TabIndex = 3
        Me.optOrdem1.TabStop = True
        Me.optOrdem1.Text = "Alfa&bética"
        Me.optOrdem1.UseVisualStyleBackColor = False
        '
        'optOrdem0
        '
        Me.optOrdem0.BackColor = System.Drawing.SystemColors.Control
        Me.optOrdem0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optOrdem0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optOrdem0.HelpContextID = 302020004
        Me.optOrdem0.Location = New System.Drawing.Point(5, 24)
        Me.optOrdem0.Name = "optOrdem0"
        Me.optOrdem0.Size = New System.Drawing.Size(87, 18)
        Me.optOrdem0.TabIndex = 2
        Me.optOrdem0.TabStop = True
        Me.optOrdem0.Text = "&Numérica"
        Me.optOrdem0.UseVisualStyleBackColor = False
        '
        'picConsulta
        '
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage0)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage1)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage2)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage3)
        Me.picConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta.ItemSize = New System.Drawing.Size(62, 20)
        Me.picConsulta.Location = New System.Drawing.Point(4, 136)
        Me.picConsulta.Multiline = True
        Me.picConsulta.Name = "picConsulta"
        Me.picConsulta.SelectedIndex = 0
        Me.picConsulta.ShowToolTips = True
        Me.picConsulta.Size = New System.Drawing.Size(699, 269)
        Me.picConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picConsulta.Tab = CType(0, Short)
        Me.picConsulta.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picConsulta.TabIndex = 5
        Me.picConsulta.TabMaxWidth = 0.0!
        '
        'picConsulta_TabPage0
        '
        Me.picConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage0.Controls.Add(Me.picMaterial)
        Me.picConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage0.Name = "picConsulta_TabPage0"
        Me.picConsulta_TabPage0.Size = New System.Drawing.Size(691, 241)
        Me.picConsulta_TabPage0.TabIndex = 0
        Me.picConsulta_TabPage0.Text = "Material"
        '
        'picMaterial
        '
        Me.picMaterial.AutoRedraw = True
        Me.picMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.picMaterial.BorderStyle = 0
        Me.picMaterial.Controls.Add(Me.Frame3D2)
        Me.picMaterial.Controls.Add(Me.trgSaldoMaterial)
        Me.picMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMaterial.ForeColor = System.Drawing.SystemColors.Control
        Me.picMaterial.Location = New System.Drawing.Point(4, 4)
        Me.picMaterial.Name = "picMaterial"
        Me.picMaterial.Size = New System.Drawing.Size(691, 234)
        Me.picMaterial.TabIndex = 20
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D2.Controls.Add(Me.lbldaMaterial)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(4, 0)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(677, 43)
        Me.Frame3D2.TabIndex = 0
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Material"
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 302020007
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(8, 16)
        Me.mskcdMaterial.MaxLength = 32767
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.susmVertical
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
        Me.lbldaMaterial.Size = New System.Drawing.Size(499, 13)
        Me.lbldaMaterial.TabIndex = 1
        '
        'trgSaldoMaterial
        '
        Me.trgSaldoMaterial.AutoRedraw = True
        Me.trgSaldoMaterial.FillStyle = CType(0, Short)
        Me.trgSaldoMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSaldoMaterial.HelpContextID = 302020000
        Me.trgSaldoMaterial.KeyPreview = True
        trgSaldoMaterial_L01C01.Alignment = SUControls.SUGridAlignment.sualLeft
        trgSaldoMaterial_L01C01.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        trgSaldoMaterial_L01C01.Length = 0
        trgSaldoMaterial_L01C01.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoMaterial_L01C01.Visible = False
        trgSaldoMaterial_L01C01.VListStyle = 0
        trgSaldoMaterial_L01C01.Width = 0
        trgSaldoMaterial_L01C01.ZeroIsValid = False
        trgSaldoMaterial_L01C02.Alignment = SUControls.SUGridAlignment.sualRight
        trgSaldoMaterial_L01C02.Header = "Código"
        trgSaldoMaterial_L01C02.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgSaldoMaterial_L01C02.Length = 0
        trgSaldoMaterial_L01C02.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoMaterial_L01C02.VListStyle = 0
        trgSaldoMaterial_L01C02.Width = 8
        trgSaldoMaterial_L01C02.ZeroIsValid = False
        trgSaldoMaterial_L01C03.Alignment = SUControls.SUGridAlignment.sualLeft
        trgSaldoMaterial_L01C03.Header = "Descrição"
        trgSaldoMaterial_L01C03.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        trgSaldoMaterial_L01C03.Length = 0
        trgSaldoMaterial_L01C03.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoMaterial_L01C03.VListStyle = 0
        trgSaldoMaterial_L01C03.Width = 45
        trgSaldoMaterial_L01C03.ZeroIsValid = False
        trgSaldoMaterial_L01C04.Alignment = SUControls.SUGridAlignment.sualLeft
        trgSaldoMaterial_L01C04.Header = "Unid."
        trgSaldoMaterial_L01C04.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        trgSaldoMaterial_L01C04.Length = 0
        trgSaldoMaterial_L01C04.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoMaterial_L01C04.VListStyle = 0
        trgSaldoMaterial_L01C04.Width = 5
        trgSaldoMaterial_L01C04.ZeroIsValid = False
        trgSaldoMaterial_L01C05.Alignment = SUControls.SUGridAlignment.sualRight
        trgSaldoMaterial_L01C05.DataType = SUControls.SUGridColumnDataType.sugcdtNumeric
        trgSaldoMaterial_L01C05.Header = "Quantidade"
        trgSaldoMaterial_L01C05.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgSaldoMaterial_L01C05.Length = 0
        trgSaldoMaterial_L01C05.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoMaterial_L01C05.VListStyle = 0
        trgSaldoMaterial_L01C05.Width = 16
        trgSaldoMaterial_L01C05.ZeroIsValid = False
        trgSaldoMaterial_L01C06.Alignment = SUControls.SUGridAlignment.sualRight
        trgSaldoMaterial_L01C06.DataType = SUControls.SUGridColumnDataType.sugcdtNumeric
        trgSaldoMaterial_L01C06.Header = "Valor"
        trgSaldoMaterial_L01C06.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgSaldoMaterial_L01C06.Length = 0
        trgSaldoMaterial_L01C06.Mask = "#,##0.00"
        trgSaldoMaterial_L01C06.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoMaterial_L01C06.VListStyle = 0
        trgSaldoMaterial_L01C06.Width = 16
        trgSaldoMaterial_L01C06.ZeroIsValid = False
        trgSaldoMaterial_L01C07.Alignment = SUControls.SUGridAlignment.sualRight
        trgSaldoMaterial_L01C07.DataType = SUControls.SUGridColumnDataType.sugcdtNumeric
        trgSaldoMaterial_L01C07.Header = "Custo Médio"
        trgSaldoMaterial_L01C07.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgSaldoMaterial_L01C07.Length = 0
        trgSaldoMaterial_L01C07.Mask = "#,##0.0000"
        trgSaldoMaterial_L01C07.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoMaterial_L01C07.VListStyle = 0
        trgSaldoMaterial_L01C07.Width = 13
        trgSaldoMaterial_L01C07.ZeroIsValid = False
        trgSaldoMaterial_L01.Columns.Add(trgSaldoMaterial_L01C01)
        trgSaldoMaterial_L01.Columns.Add(trgSaldoMaterial_L01C02)
        trgSaldoMaterial_L01.Columns.Add(trgSaldoMaterial_L01C03)
        trgSaldoMaterial_L01.Columns.Add(trgSaldoMaterial_L01C04)
        trgSaldoMaterial_L01.Columns.Add(trgSaldoMaterial_L01C05)
        trgSaldoMaterial_L01.Columns.Add(trgSaldoMaterial_L01C06)
        trgSaldoMaterial_L01.Columns.Add(trgSaldoMaterial_L01C07)
        Me.trgSaldoMaterial.Layouts.Add(trgSaldoMaterial_L01)
        Me.trgSaldoMaterial.LineInsertType = SUControls.SUGridLineInsertType.sugitLinesAfterSkeleton
        Me.trgSaldoMaterial.Location = New System.Drawing.Point(4, 46)
        Me.trgSaldoMaterial.Name = "trgSaldoMaterial"
        Me.trgSaldoMaterial.RemoveEmptyRowOnExit = True
        Me.trgSaldoMaterial.Size = New System.Drawing.Size(678, 178)
        Me.trgSaldoMaterial.TabIndex = 1
        '
        'picConsulta_TabPage1
        '
        Me.picConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage1.Controls.Add(Me.picClassificacao)
        Me.picConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage1.Name = "picConsulta_TabPage1"
        Me.picConsulta_TabPage1.Size = New System.Drawing.Size(691, 241)
        Me.picConsulta_TabPage1.TabIndex = 1
        Me.picConsulta_TabPage1.Text = "Classificação"
        '
        'picClassificacao
        '
        Me.picClassificacao.AutoRedraw = True
        Me.picClassificacao.BackColor = System.Drawing.SystemColors.Control
        Me.picClassificacao.BorderStyle = 0
        Me.picClassificacao.Controls.Add(Me.trgSaldoClasse)
        Me.picClassificacao.Controls.Add(Me.Frame3D3)
        Me.picClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picClassificacao.ForeColor = System.Drawing.SystemColors.Control
        Me.picClassificacao.HelpContextID = 30202000
        Me.picClassificacao.Location = New System.Drawing.Point(4, 4)
        Me.picClassificacao.Name = "picClassificacao"
        Me.picClassificacao.Size = New System.Drawing.Size(691, 230)
        Me.picClassificacao.TabIndex = 21
        '
        'trgSaldoClasse
        '
        Me.trgSaldoClasse.AutoRedraw = True
        Me.trgSaldoClasse.FillStyle = CType(0, Short)
        Me.trgSaldoClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSaldoClasse.HelpContextID = 302020000
        Me.trgSaldoClasse.KeyPreview = True
        trgSaldoClasse_L01C01.Alignment = SUControls.SUGridAlignment.sualLeft
        trgSaldoClasse_L01C01.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        trgSaldoClasse_L01C01.Length = 0
        trgSaldoClasse_L01C01.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoClasse_L01C01.Visible = False
        trgSaldoClasse_L01C01.VListStyle = 0
        trgSaldoClasse_L01C01.Width = 0
        trgSaldoClasse_L01C01.ZeroIsValid = False
        trgSaldoClasse_L01C02.Alignment = SUControls.SUGridAlignment.sualLeft
        trgSaldoClasse_L01C02.Header = "Classificação"
        trgSaldoClasse_L01C02.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        trgSaldoClasse_L01C02.Length = 0
        trgSaldoClasse_L01C02.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoClasse_L01C02.VListStyle = 0
        trgSaldoClasse_L01C02.Width = 56
        trgSaldoClasse_L01C02.ZeroIsValid = False
        trgSaldoClasse_L01C03.Alignment = SUControls.SUGridAlignment.sualLeft
        trgSaldoClasse_L01C03.Header = "Unid."
        trgSaldoClasse_L01C03.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        trgSaldoClasse_L01C03.Length = 0
        trgSaldoClasse_L01C03.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoClasse_L01C03.VListStyle = 0
        trgSaldoClasse_L01C03.Width = 5
        trgSaldoClasse_L01C03.ZeroIsValid = False
        trgSaldoClasse_L01C04.Alignment = SUControls.SUGridAlignment.sualRight
        trgSaldoClasse_L01C04.Header = "Quantidade"
        trgSaldoClasse_L01C04.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgSaldoClasse_L01C04.Length = 0
        trgSaldoClasse_L01C04.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoClasse_L01C04.VListStyle = 0
        trgSaldoClasse_L01C04.Width = 18
        trgSaldoClasse_L01C04.ZeroIsValid = False
        trgSaldoClasse_L01C05.Alignment = SUControls.SUGridAlignment.sualRight
        trgSaldoClasse_L01C05.Header = "Valor"
        trgSaldoClasse_L01C05.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgSaldoClasse_L01C05.Length = 0
        trgSaldoClasse_L01C05.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgSaldoClasse_L01C05.VListStyle = 0
        trgSaldoClasse_L01C05.Width = 10
        trgSaldoClasse_L01C05.ZeroIsValid = False
        trgSaldoClasse_L01.Columns.Add(trgSaldoClasse_L01C01)
        trgSaldoClasse_L01.Columns.Add(trgSaldoClasse_L01C02)
        trgSaldoClasse_L01.Columns.Add(trgSaldoClasse_L01C03)
        trgSaldoClasse_L01.Columns.Add(trgSaldoClasse_L01C04)
        trgSaldoClasse_L01.Columns.Add(trgSaldoClasse_L01C05)
        Me.trgSaldoClasse.Layouts.Add(trgSaldoClasse_L01)
        Me.trgSaldoClasse.LineInsertType = SUControls.SUGridLineInsertType.sugitLinesAfterSkeleton
        Me.trgSaldoClasse.Location = New System.Drawing.Point(4, 44)
        Me.trgSaldoClasse.Name = "trgSaldoClasse"
        Me.trgSaldoClasse.RemoveEmptyRowOnExit = True
        Me.trgSaldoClasse.Size = New System.Drawing.Size(678, 178)
        Me.trgSaldoClasse.TabIndex = 1
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.txtcdClassificacao)
        Me.Frame3D3.Controls.Add(Me.lbldsClassificacao)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(4, 0)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(677, 41)
        Me.Frame3D3.TabIndex = 0
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Classe"
        '
        'txtcdClassificacao
        '
        Me.txtcdClassificacao.ConsiderNullAsZero = False
        Me.txtcdClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcdClassificacao.HelpButton = True
        Me.txtcdClassificacao.HelpContextID = 302020006
        Me.txtcdClassificacao.KeyPreview = True
        Me.txtcdClassificacao.Location = New System.Drawing.Point(8, 16)
        Me.txtcdClassificacao.MaxLength = 32767
        Me.txtcdClassificacao.Name = "txtcdClassificacao"
        Me.txtcdClassificacao.Size = New System.Drawing.Size(176, 20)
        Me.txtcdClassificacao.TabIndex = 0
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(192, 20)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(477, 13)
        Me.lbldsClassificacao.TabIndex = 1
        '
        'picConsulta_TabPage2
        '
        Me.picConsulta_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage2.Controls.Add(Me.picLocalFisico)
        Me.picConsulta_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage2.Name = "picConsulta_TabPage2"
        Me.picConsulta_TabPage2.Size = New System.Drawing.Size(691, 241)
        Me.picConsulta_TabPage2.TabIndex = 2
        Me.picConsulta_TabPage2.Text = "Local Físico"
        '
        'picLocalFisico
        '
        Me.picLocalFisico.AutoRedraw = True
        Me.picLocalFisico.BackColor = System.Drawing.SystemColors.Control
        Me.picLocalFisico.BorderStyle = 0
        Me.picLocalFisico.Controls.Add(Me.trgLocalFisico)
        Me.picLocalFisico.Controls.Add(Me.Frame3D4)
        Me.picLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picLocalFisico.ForeColor = System.Drawing.SystemColors.Control
        Me.picLocalFisico.Location = New System.Drawing.Point(4, 4)
        Me.picLocalFisico.Name = "picLocalFisico"
        Me.picLocalFisico.Size = New System.Drawing.Size(691, 230)
        Me.picLocalFisico.TabIndex = 33
        '
        'trgLocalFisico
        '
        Me.trgLocalFisico.AutoRedraw = True
        Me.trgLocalFisico.FillStyle = CType(0, Short)
        Me.trgLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgLocalFisico.HelpContextID = 302020000
        Me.trgLocalFisico.KeyPreview = True
        trgLocalFisico_L01C01.Alignment = SUControls.SUGridAlignment.sualLeft
        trgLocalFisico_L01C01.Header = "Local Físico"
        trgLocalFisico_L01C01.HeaderAlign = SUControls.SUGridAlignment.sualLeft
        trgLocalFisico_L01C01.Length = 0
        trgLocalFisico_L01C01.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgLocalFisico_L01C01.VListStyle = 0
        trgLocalFisico_L01C01.Width = 59
        trgLocalFisico_L01C01.ZeroIsValid = False
        trgLocalFisico_L01C02.Alignment = SUControls.SUGridAlignment.sualRight
        trgLocalFisico_L01C02.ColumnType = SUControls.SUGridColumnType.sugctControl
        trgLocalFisico_L01C02.DataType = SUControls.SUGridColumnDataType.sugcdtNumeric
        trgLocalFisico_L01C02.Field = "sldQuantidade"
        trgLocalFisico_L01C02.Header = "Quantidade"
        trgLocalFisico_L01C02.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgLocalFisico_L01C02.Length = 0
        trgLocalFisico_L01C02.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgLocalFisico_L01C02V01.Data = "N 9,2"
        trgLocalFisico_L01C02V01.Text = "N 9,2"
        trgLocalFisico_L01C02.VList.Add(trgLocalFisico_L01C02V01)
        trgLocalFisico_L01C02.VListDefault = 1
        trgLocalFisico_L01C02.VListStyle = 0
        trgLocalFisico_L01C02.Width = 18
        trgLocalFisico_L01C02.ZeroIsValid = False
        trgLocalFisico_L01C03.Alignment = SUControls.SUGridAlignment.sualRight
        trgLocalFisico_L01C03.Header = "Valor"
        trgLocalFisico_L01C03.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgLocalFisico_L01C03.Length = 0
        trgLocalFisico_L01C03.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgLocalFisico_L01C03.VListStyle = 0
        trgLocalFisico_L01C03.Width = 12
        trgLocalFisico_L01C03.ZeroIsValid = False
        trgLocalFisico_L01.Columns.Add(trgLocalFisico_L01C01)
        trgLocalFisico_L01.Columns.Add(trgLocalFisico_L01C02)
        trgLocalFisico_L01.Columns.Add(trgLocalFisico_L01C03)
        Me.trgLocalFisico.Layouts.Add(trgLocalFisico_L01)
        Me.trgLocalFisico.LineInsertType = SUControls.SUGridLineInsertType.sugitLinesAfterSkeleton
        Me.trgLocalFisico.Location = New System.Drawing.Point(6, 44)
        Me.trgLocalFisico.Name = "trgLocalFisico"
        Me.trgLocalFisico.RemoveEmptyRowOnExit = True
        Me.trgLocalFisico.Size = New System.Drawing.Size(678, 178)
        Me.trgLocalFisico.TabIndex = 1
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.lbldsMaterialLocalFisico)
        Me.Frame3D4.Controls.Add(Me.Label1)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(4, 0)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(677, 39)
        Me.Frame3D4.TabIndex = 0
        Me.Frame3D4.TabStop = False
        '
        'lbldsMaterialLocalFisico
        '
        Me.lbldsMaterialLocalFisico.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbldsMaterialLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterialLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterialLocalFisico.Location = New System.Drawing.Point(60, 16)
        Me.lbldsMaterialLocalFisico.Name = "lbldsMaterialLocalFisico"
        Me.lbldsMaterialLocalFisico.Size = New System.Drawing.Size(610, 17)
        Me.lbldsMaterialLocalFisico.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BackStyle = CType(0, Short)
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(-4, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Material:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picConsulta_TabPage3
        '
        Me.picConsulta_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage3.Controls.Add(Me.picVencimento)
        Me.picConsulta_TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage3.Name = "picConsulta_TabPage3"
        Me.picConsulta_TabPage3.Size = New System.Drawing.Size(691, 241)
        Me.picConsulta_TabPage3.TabIndex = 3
        Me.picConsulta_TabPage3.Text = "Validade"
        '
        'picVencimento
        '
        Me.picVencimento.AutoRedraw = True
        Me.picVencimento.BackColor = System.Drawing.SystemColors.Control
        Me.picVencimento.BorderStyle = 0
        Me.picVencimento.Controls.Add(Me.Frame3D5)
        Me.picVencimento.Controls.Add(Me.trgDetalhesMaterial)
        Me.picVencimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picVencimento.ForeColor = System.Drawing.SystemColors.Control
        Me.picVencimento.Location = New System.Drawing.Point(4, 4)
        Me.picVencimento.Name = "picVencimento"
        Me.picVencimento.Size = New System.Drawing.Size(691, 240)
        Me.picVencimento.TabIndex = 26
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.Label5)
        Me.Frame3D5.Controls.Add(Me.lbldsMaterial)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(4, 0)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(677, 39)
        Me.Frame3D5.TabIndex = 0
        Me.Frame3D5.TabStop = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = CType(0, Short)
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(-4, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 17)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Material:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(60, 16)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(609, 13)
        Me.lbldsMaterial.TabIndex = 1
        '
        'trgDetalhesMaterial
        '
        Me.trgDetalhesMaterial.AutoRedraw = True
        Me.trgDetalhesMaterial.DataMode = SUControls.SUGridDataMode.sugmNotBound
        Me.trgDetalhesMaterial.FillStyle = CType(0, Short)
        Me.trgDetalhesMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDetalhesMaterial.HelpContextID = 302020000
        Me.trgDetalhesMaterial.KeyPreview = True
        trgDetalhesMaterial_L01C01.Alignment = SUControls.SUGridAlignment.sualRight
        trgDetalhesMaterial_L01C01.ColumnType = SUControls.SUGridColumnType.sugctControl
        trgDetalhesMaterial_L01C01.Field = "nrLote"
        trgDetalhesMaterial_L01C01.Header = "Lote"
        trgDetalhesMaterial_L01C01.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgDetalhesMaterial_L01C01.Length = 0
        trgDetalhesMaterial_L01C01.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgDetalhesMaterial_L01C01.VListStyle = 0
        trgDetalhesMaterial_L01C01.Width = 40
        trgDetalhesMaterial_L01C01.ZeroIsValid = False
        trgDetalhesMaterial_L01C02.Alignment = SUControls.SUGridAlignment.sualRight
        trgDetalhesMaterial_L01C02.ColumnType = SUControls.SUGridColumnType.sugctControl
        trgDetalhesMaterial_L01C02.Field = "dtValidade"
        trgDetalhesMaterial_L01C02.Header = "Validade"
        trgDetalhesMaterial_L01C02.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgDetalhesMaterial_L01C02.Length = 0
        trgDetalhesMaterial_L01C02.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgDetalhesMaterial_L01C02.VListStyle = 0
        trgDetalhesMaterial_L01C02.Width = 14
        trgDetalhesMaterial_L01C02.ZeroIsValid = False
        trgDetalhesMaterial_L01C03.Alignment = SUControls.SUGridAlignment.sualRight
        trgDetalhesMaterial_L01C03.ColumnType = SUControls.SUGridColumnType.sugctControl
        trgDetalhesMaterial_L01C03.Field = "DATA_FABRICACAO"
        trgDetalhesMaterial_L01C03.Header = "Data de Fabricação"
        trgDetalhesMaterial_L01C03.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgDetalhesMaterial_L01C03.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgDetalhesMaterial_L01C03.VListStyle = 0
        trgDetalhesMaterial_L01C03.Width = 16
        trgDetalhesMaterial_L01C03.ZeroIsValid = False
        trgDetalhesMaterial_L01C04.Alignment = SUControls.SUGridAlignment.sualRight
        trgDetalhesMaterial_L01C04.ColumnType = SUControls.SUGridColumnType.sugctControl
        trgDetalhesMaterial_L01C04.DataType = SUControls.SUGridColumnDataType.sugcdtNumeric
        trgDetalhesMaterial_L01C04.Field = "sldQuantidade"
        trgDetalhesMaterial_L01C04.Header = "Quantidade"
        trgDetalhesMaterial_L01C04.HeaderAlign = SUControls.SUGridAlignment.sualRight
        trgDetalhesMaterial_L01C04.Length = 0
        trgDetalhesMaterial_L01C04.Scrollbar = SUControls.SUGridScrollBar.susgsNone
        trgDetalhesMaterial_L01C04V01.Data = "N 9,2"
        trgDetalhesMaterial_L01C04V01.Text = "N 9,2"
        trgDetalhesMaterial_L01C04.VList.Add(trgDetalhesMaterial_L01C04V01)
        trgDetalhesMaterial_L01C04.VListDefault = 1
        trgDetalhesMaterial_L01C04.VListStyle = 0
        trgDetalhesMaterial_L01C04.Width = 16
        trgDetalhesMaterial_L01C04.ZeroIsValid = False
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C01)
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C02)
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C03)
        trgDetalhesMaterial_L01.Columns.Add(trgDetalhesMaterial_L01C04)
        Me.trgDetalhesMaterial.Layouts.Add(trgDetalhesMaterial_L01)
        Me.trgDetalhesMaterial.LineInsertType = SUControls.SUGridLineInsertType.sugitLinesAfterSkeleton
        Me.trgDetalhesMaterial.Location = New System.Drawing.Point(4, 44)
        Me.trgDetalhesMaterial.Name = "trgDetalhesMaterial"
        Me.trgDetalhesMaterial.RemoveEmptyRowOnExit = True
        Me.trgDetalhesMaterial.Size = New System.Drawing.Size(678, 178)
        Me.trgDetalhesMaterial.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, Short)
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(705, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = 1
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.sumkdtInteger
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(10, 40)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'frmConsultaSaldoAlmoxarifado1
        '
        Me.BorderStyle = CType(1, Short)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(705, 408)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.fraVisualizar)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.picConsulta)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.HelpContextID = 302020000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(190, 136)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaSaldoAlmoxarifado1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Saldo por Almoxarifado"
        Me.Frame3D6.ResumeLayout(False)
        Me.fraVisualizar.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta.ResumeLayout(False)
        Me.picConsulta_TabPage0.ResumeLayout(False)
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMaterial.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgSaldoMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage1.ResumeLayout(False)
        CType(Me.picClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picClassificacao.ResumeLayout(False)
        CType(Me.trgSaldoClasse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.txtcdClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage2.ResumeLayout(False)
        CType(Me.picLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picLocalFisico.ResumeLayout(False)
        CType(Me.trgLocalFisico, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3D4.ResumeLayout(False)
        Me.picConsulta_TabPage3.ResumeLayout(False)
        CType(Me.picVencimento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picVencimento.ResumeLayout(False)
        Me.Frame3D5.ResumeLayout(False)
        CType(Me.trgDetalhesMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Frame3D6 As SUControls.SUFrame
	Public WithEvents chkBloqueado As SUControls.SUCheckBox
	Public WithEvents chkinSaldoZero As SUControls.SUCheckBox
	Public WithEvents fraVisualizar As SUControls.SUFrame
	Public WithEvents cboAlmoxarifado As SUControls.SUComboBox
	Public WithEvents Frame3D1 As SUControls.SUFrame
	Public WithEvents optOrdem1 As SUControls.SUOptionButton
	Public WithEvents optOrdem0 As SUControls.SUOptionButton
	Public WithEvents picConsulta As SUControls.SUTab
	Public WithEvents picConsulta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picMaterial As SUControls.SUPictureBox
	Public WithEvents Frame3D2 As SUControls.SUFrame
	Public WithEvents mskcdMaterial As SUControls.SUMask
	Public WithEvents lbldaMaterial As SUControls.SULabel
	Public WithEvents trgSaldoMaterial As SUControls.SUGrid
    Public trgSaldoMaterial_L01 As SUControls.SUGridLayout
    Public trgSaldoMaterial_L01C01 As SUControls.SUGridColumn
    Public trgSaldoMaterial_L01C02 As SUControls.SUGridColumn
    Public trgSaldoMaterial_L01C03 As SUControls.SUGridColumn
    Public trgSaldoMaterial_L01C04 As SUControls.SUGridColumn
    Public trgSaldoMaterial_L01C05 As SUControls.SUGridColumn
    Public trgSaldoMaterial_L01C06 As SUControls.SUGridColumn
    Public trgSaldoMaterial_L01C07 As SUControls.SUGridColumn
	Public WithEvents picConsulta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picClassificacao As SUControls.SUPictureBox
	Public WithEvents trgSaldoClasse As SUControls.SUGrid
    Public trgSaldoClasse_L01 As SUControls.SUGridLayout
    Public trgSaldoClasse_L01C01 As SUControls.SUGridColumn
    Public trgSaldoClasse_L01C02 As SUControls.SUGridColumn
    Public trgSaldoClasse_L01C03 As SUControls.SUGridColumn
    Public trgSaldoClasse_L01C04 As SUControls.SUGridColumn
    Public trgSaldoClasse_L01C05 As SUControls.SUGridColumn
	Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents txtcdClassificacao As SUControls.SUMask
	Public WithEvents lbldsClassificacao As SUControls.SULabel
	Public WithEvents picConsulta_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents picLocalFisico As SUControls.SUPictureBox
	Public WithEvents trgLocalFisico As SUControls.SUGrid
    Public trgLocalFisico_L01 As SUControls.SUGridLayout
    Public trgLocalFisico_L01C01 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C02 As SUControls.SUGridColumn
    Public trgLocalFisico_L01C02V01 As SUControls.SUGridVListItem
    Public trgLocalFisico_L01C03 As SUControls.SUGridColumn
	Public WithEvents Frame3D4 As SUControls.SUFrame
	Public WithEvents lbldsMaterialLocalFisico As SUControls.SULabel
	Public WithEvents Label1 As SUControls.SULabel
	Public WithEvents picConsulta_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents picVencimento As SUControls.SUPictureBox
	Public WithEvents Frame3D5 As SUControls.SUFrame
	Public WithEvents Label5 As SUControls.SULabel
	Public WithEvents lbldsMaterial As SUControls.SULabel
	Public WithEvents trgDetalhesMaterial As SUControls.SUGrid
    Public trgDetalhesMaterial_L01 As SUControls.SUGridLayout
    Public trgDetalhesMaterial_L01C01 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C02 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C03 As SUControls.SUGridColumn
    Public trgDetalhesMaterial_L01C03V01 As SUControls.SUGridVListItem
	Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
End Class
