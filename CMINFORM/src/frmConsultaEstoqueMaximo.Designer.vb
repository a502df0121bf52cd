<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaEstoqueMaximo
    Inherits SUControls.SUForm

    Private components As System.ComponentModel.IContainer

    Public WithEvents chkBloqueado As SUControls.SUCheckBox
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents fraPontoControle As SUControls.SUFrame
    Public WithEvents optPontoControle3 As SUControls.SUOptionButton
    Public WithEvents optPontoControle2 As SUControls.SUOptionButton
    Public WithEvents optPontoControle4 As SUControls.SUOptionButton
    Public WithEvents optPontoControle1 As SUControls.SUOptionButton
    Public WithEvents optPontoControle0 As SUControls.SUOptionButton
    Public WithEvents Command3D1 As SUControls.SUFocusButton
    Public WithEvents Command3D2 As SUControls.SUFocusButton
    Public WithEvents Command3D3 As SUControls.SUFocusButton
    Public WithEvents Command3D4 As SUControls.SUFocusButton
    Public WithEvents Command3D5 As SUControls.SUFocusButton
    Public WithEvents fraAquisicao As SUControls.SUFrame
    Public WithEvents chkAquisicao As SUControls.SUCheckBox
    Public WithEvents datEstoqueMaximo As SUControls.SUData
    Public WithEvents trgEstoqueMaximo As SUControls.SUGrid
    Public trgEstoqueMaximo_L01 As SUControls.SUGridLayout
    Public trgEstoqueMaximo_L01C01 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C02 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C03 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C04 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C05 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C06 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C07 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C08 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C09 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C10 As SUControls.SUGridColumn
    Public trgEstoqueMaximo_L01C11 As SUControls.SUGridColumn

    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lbldsProduto As SUControls.SULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaEstoqueMaximo))
        Dim trgEstoqueMaximo_L01 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim trgEstoqueMaximo_L01C01 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C02 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C03 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C04 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C05 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C06 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C07 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C08 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C09 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim trgEstoqueMaximo_L01C11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.chkBloqueado = New SUControls.SUCheckBox()
        Me.mskcdProduto = New SUControls.SUMask()
        Me.fraPontoControle = New SUControls.SUFrame()
        Me.optPontoControle3 = New SUControls.SUOptionButton()
        Me.optPontoControle2 = New SUControls.SUOptionButton()
        Me.optPontoControle4 = New SUControls.SUOptionButton()
        Me.optPontoControle1 = New SUControls.SUOptionButton()
        Me.optPontoControle0 = New SUControls.SUOptionButton()
        Me.Command3D1 = New SUControls.SUFocusButton()
        Me.Command3D2 = New SUControls.SUFocusButton()
        Me.Command3D3 = New SUControls.SUFocusButton()
        Me.Command3D4 = New SUControls.SUFocusButton()
        Me.Command3D5 = New SUControls.SUFocusButton()
        Me.fraAquisicao = New SUControls.SUFrame()
        Me.chkAquisicao = New SUControls.SUCheckBox()
        Me.datEstoqueMaximo = New SUControls.SUData()
        Me.trgEstoqueMaximo = New SUControls.SUGrid()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.lbldsProduto = New SUControls.SULabel()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraPontoControle.SuspendLayout()
        Me.fraAquisicao.SuspendLayout()
        CType(Me.datEstoqueMaximo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgEstoqueMaximo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(493, 118)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(117, 19)
        Me.chkBloqueado.TabIndex = 7
        Me.chkBloqueado.Text = "I&ncluir Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Caption = "Produto:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 2
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(50, 89)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdProduto.Size = New System.Drawing.Size(123, 20)
        Me.mskcdProduto.TabIndex = 4
        '
        'fraPontoControle
        '
        Me.fraPontoControle.BackColor = System.Drawing.SystemColors.Control
        Me.fraPontoControle.Controls.Add(Me.optPontoControle3)
        Me.fraPontoControle.Controls.Add(Me.optPontoControle2)
        Me.fraPontoControle.Controls.Add(Me.optPontoControle4)
        Me.fraPontoControle.Controls.Add(Me.optPontoControle1)
        Me.fraPontoControle.Controls.Add(Me.optPontoControle0)
        Me.fraPontoControle.Controls.Add(Me.Command3D1)
        Me.fraPontoControle.Controls.Add(Me.Command3D2)
        Me.fraPontoControle.Controls.Add(Me.Command3D3)
        Me.fraPontoControle.Controls.Add(Me.Command3D4)
        Me.fraPontoControle.Controls.Add(Me.Command3D5)
        Me.fraPontoControle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPontoControle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPontoControle.Location = New System.Drawing.Point(6, 141)
        Me.fraPontoControle.Name = "fraPontoControle"
        Me.fraPontoControle.Size = New System.Drawing.Size(881, 65)
        Me.fraPontoControle.TabIndex = 8
        Me.fraPontoControle.TabStop = False
        Me.fraPontoControle.Text = "Pontos de Controle"
        '
        'optPontoControle3
        '
        Me.optPontoControle3.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle3.HelpContextID = 4
        Me.optPontoControle3.Location = New System.Drawing.Point(224, 42)
        Me.optPontoControle3.Name = "optPontoControle3"
        Me.optPontoControle3.Size = New System.Drawing.Size(177, 18)
        Me.optPontoControle3.TabIndex = 9
        Me.optPontoControle3.TabStop = True
        Me.optPontoControle3.Text = "Acima do Estoq&ue Médio"
        Me.optPontoControle3.UseVisualStyleBackColor = False
        '
        'optPontoControle2
        '
        Me.optPontoControle2.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle2.HelpContextID = 4
        Me.optPontoControle2.Location = New System.Drawing.Point(26, 42)
        Me.optPontoControle2.Name = "optPontoControle2"
        Me.optPontoControle2.Size = New System.Drawing.Size(179, 18)
        Me.optPontoControle2.TabIndex = 7
        Me.optPontoControle2.TabStop = True
        Me.optPontoControle2.Text = "A&baixo do Estoque Médio"
        Me.optPontoControle2.UseVisualStyleBackColor = False
        '
        'optPontoControle4
        '
        Me.optPontoControle4.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle4.HelpContextID = 4
        Me.optPontoControle4.Location = New System.Drawing.Point(416, 21)
        Me.optPontoControle4.Name = "optPontoControle4"
        Me.optPontoControle4.Size = New System.Drawing.Size(209, 18)
        Me.optPontoControle4.TabIndex = 10
        Me.optPontoControle4.TabStop = True
        Me.optPontoControle4.Text = "Abaixo &do Ponto de Reposição"
        Me.optPontoControle4.UseVisualStyleBackColor = False
        '
        'optPontoControle1
        '
        Me.optPontoControle1.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle1.HelpContextID = 4
        Me.optPontoControle1.Location = New System.Drawing.Point(224, 21)
        Me.optPontoControle1.Name = "optPontoControle1"
        Me.optPontoControle1.Size = New System.Drawing.Size(174, 18)
        Me.optPontoControle1.TabIndex = 8
        Me.optPontoControle1.TabStop = True
        Me.optPontoControle1.Text = "Acima do Esto&que Máximo"
        Me.optPontoControle1.UseVisualStyleBackColor = False
        '
        'optPontoControle0
        '
        Me.optPontoControle0.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle0.Checked = True
        Me.optPontoControle0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle0.HelpContextID = 4
        Me.optPontoControle0.Location = New System.Drawing.Point(26, 21)
        Me.optPontoControle0.Name = "optPontoControle0"
        Me.optPontoControle0.Size = New System.Drawing.Size(181, 18)
        Me.optPontoControle0.TabIndex = 6
        Me.optPontoControle0.TabStop = True
        Me.optPontoControle0.Text = "Aba&ixo do Estoque Mínimo"
        Me.optPontoControle0.UseVisualStyleBackColor = False
        '
        'Command3D1
        '
        Me.Command3D1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command3D1.Enabled = False
        Me.Command3D1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3D1.HelpContextID = 307000001
        Me.Command3D1.Image = CType(resources.GetObject("Command3D1.Image"), System.Drawing.Image)
        Me.Command3D1.Location = New System.Drawing.Point(6, 18)
        Me.Command3D1.Name = "Command3D1"
        Me.Command3D1.Picture = CType(resources.GetObject("Command3D1.Picture"), System.Drawing.Image)
        Me.Command3D1.Size = New System.Drawing.Size(17, 19)
        Me.Command3D1.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.Command3D1.TabIndex = 4
        Me.Command3D1.TabStop = False
        Me.Command3D1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Command3D1.UseVisualStyleBackColor = False
        '
        'Command3D2
        '
        Me.Command3D2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command3D2.Enabled = False
        Me.Command3D2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3D2.HelpContextID = 307000001
        Me.Command3D2.Image = CType(resources.GetObject("Command3D2.Image"), System.Drawing.Image)
        Me.Command3D2.Location = New System.Drawing.Point(6, 40)
        Me.Command3D2.Name = "Command3D2"
        Me.Command3D2.Picture = CType(resources.GetObject("Command3D2.Picture"), System.Drawing.Image)
        Me.Command3D2.Size = New System.Drawing.Size(17, 19)
        Me.Command3D2.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.Command3D2.TabIndex = 11
        Me.Command3D2.TabStop = False
        Me.Command3D2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Command3D2.UseVisualStyleBackColor = False
        '
        'Command3D3
        '
        Me.Command3D3.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command3D3.Enabled = False
        Me.Command3D3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3D3.HelpContextID = 307000001
        Me.Command3D3.Image = CType(resources.GetObject("Command3D3.Image"), System.Drawing.Image)
        Me.Command3D3.Location = New System.Drawing.Point(203, 18)
        Me.Command3D3.Name = "Command3D3"
        Me.Command3D3.Picture = CType(resources.GetObject("Command3D3.Picture"), System.Drawing.Image)
        Me.Command3D3.Size = New System.Drawing.Size(17, 19)
        Me.Command3D3.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.Command3D3.TabIndex = 13
        Me.Command3D3.TabStop = False
        Me.Command3D3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Command3D3.UseVisualStyleBackColor = False
        '
        'Command3D4
        '
        Me.Command3D4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command3D4.Enabled = False
        Me.Command3D4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3D4.HelpContextID = 307000001
        Me.Command3D4.Image = CType(resources.GetObject("Command3D4.Image"), System.Drawing.Image)
        Me.Command3D4.Location = New System.Drawing.Point(203, 40)
        Me.Command3D4.Name = "Command3D4"
        Me.Command3D4.Picture = CType(resources.GetObject("Command3D4.Picture"), System.Drawing.Image)
        Me.Command3D4.Size = New System.Drawing.Size(17, 19)
        Me.Command3D4.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.Command3D4.TabIndex = 14
        Me.Command3D4.TabStop = False
        Me.Command3D4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Command3D4.UseVisualStyleBackColor = False
        '
        'Command3D5
        '
        Me.Command3D5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Command3D5.Enabled = False
        Me.Command3D5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Command3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command3D5.HelpContextID = 307000001
        Me.Command3D5.Image = CType(resources.GetObject("Command3D5.Image"), System.Drawing.Image)
        Me.Command3D5.Location = New System.Drawing.Point(396, 18)
        Me.Command3D5.Name = "Command3D5"
        Me.Command3D5.Picture = CType(resources.GetObject("Command3D5.Picture"), System.Drawing.Image)
        Me.Command3D5.Size = New System.Drawing.Size(17, 19)
        Me.Command3D5.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.Command3D5.TabIndex = 15
        Me.Command3D5.TabStop = False
        Me.Command3D5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Command3D5.UseVisualStyleBackColor = False
        '
        'fraAquisicao
        '
        Me.fraAquisicao.BackColor = System.Drawing.SystemColors.Control
        Me.fraAquisicao.Controls.Add(Me.chkAquisicao)
        Me.fraAquisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraAquisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraAquisicao.Location = New System.Drawing.Point(6, 108)
        Me.fraAquisicao.Name = "fraAquisicao"
        Me.fraAquisicao.Size = New System.Drawing.Size(326, 31)
        Me.fraAquisicao.TabIndex = 6
        Me.fraAquisicao.TabStop = False
        '
        'chkAquisicao
        '
        Me.chkAquisicao.BackColor = System.Drawing.SystemColors.Control
        Me.chkAquisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAquisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAquisicao.HelpContextID = 3
        Me.chkAquisicao.Location = New System.Drawing.Point(11, 11)
        Me.chkAquisicao.Name = "chkAquisicao"
        Me.chkAquisicao.Size = New System.Drawing.Size(309, 17)
        Me.chkAquisicao.TabIndex = 0
        Me.chkAquisicao.Text = "Considerar as quantidades em fase de aquisição"
        Me.chkAquisicao.UseVisualStyleBackColor = False
        '
        'datEstoqueMaximo
        '
        Me.datEstoqueMaximo.Align = VBLibrary.VBRUN.AlignConstants.vbAlignNone
        Me.datEstoqueMaximo.Caption = "Adodc"
        Me.datEstoqueMaximo.Connect = "Access 2000;"
        Me.datEstoqueMaximo.Location = New System.Drawing.Point(18, 380)
        Me.datEstoqueMaximo.MinimumSize = New System.Drawing.Size(100, 24)
        Me.datEstoqueMaximo.Name = "datEstoqueMaximo"
        Me.datEstoqueMaximo.RecordPointer = 0
        Me.datEstoqueMaximo.RefreshPending = True
        Me.datEstoqueMaximo.Size = New System.Drawing.Size(137, 24)
        Me.datEstoqueMaximo.TabIndex = 21
        Me.datEstoqueMaximo.ToolTipText = ""
        '
        'trgEstoqueMaximo
        '
        Me.trgEstoqueMaximo.AutoRedraw = True
        Me.trgEstoqueMaximo.DataMode = SUControls.SUGridDataMode.LineByLine
        Me.trgEstoqueMaximo.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgEstoqueMaximo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgEstoqueMaximo.KeyPreview = True
        trgEstoqueMaximo_L01C01.Alignment = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C01.ColumnType = SUControls.SUGridColumnType.VListAndNoCtrl
        trgEstoqueMaximo_L01C01.Field = "cdUnidadeGestora"
        trgEstoqueMaximo_L01C01.Header = "UG"
        trgEstoqueMaximo_L01C01.HeaderAlign = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C01.Mask = "0000"
        trgEstoqueMaximo_L01C01.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C01.VListStyle = 0
        trgEstoqueMaximo_L01C01.Width = 5
        trgEstoqueMaximo_L01C01.ZeroIsValid = False
        trgEstoqueMaximo_L01C02.Alignment = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C02.ColumnType = SUControls.SUGridColumnType.VListAndNoCtrl
        trgEstoqueMaximo_L01C02.Field = "cdAlmoxarifado"
        trgEstoqueMaximo_L01C02.Header = "cdAlmoxarifado"
        trgEstoqueMaximo_L01C02.HeaderAlign = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C02.Length = 0
        trgEstoqueMaximo_L01C02.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C02.Visible = False
        trgEstoqueMaximo_L01C02.VListStyle = 0
        trgEstoqueMaximo_L01C02.Width = 5
        trgEstoqueMaximo_L01C02.ZeroIsValid = False
        trgEstoqueMaximo_L01C03.Alignment = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C03.FetchAttributes = True
        trgEstoqueMaximo_L01C03.Header = "Almoxarifado"
        trgEstoqueMaximo_L01C03.HeaderAlign = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C03.Length = 0
        trgEstoqueMaximo_L01C03.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C03.VListStyle = 0
        trgEstoqueMaximo_L01C03.Width = 25
        trgEstoqueMaximo_L01C03.ZeroIsValid = False
        trgEstoqueMaximo_L01C04.Alignment = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C04.ColumnType = SUControls.SUGridColumnType.VListAndNoCtrl
        trgEstoqueMaximo_L01C04.Field = "cdMaterial"
        trgEstoqueMaximo_L01C04.Header = "cdMaterial"
        trgEstoqueMaximo_L01C04.HeaderAlign = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C04.Length = 0
        trgEstoqueMaximo_L01C04.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C04.Visible = False
        trgEstoqueMaximo_L01C04.VListStyle = 0
        trgEstoqueMaximo_L01C04.Width = 0
        trgEstoqueMaximo_L01C04.ZeroIsValid = False
        trgEstoqueMaximo_L01C05.Alignment = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C05.FetchAttributes = True
        trgEstoqueMaximo_L01C05.Header = "Material"
        trgEstoqueMaximo_L01C05.HeaderAlign = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C05.Length = 0
        trgEstoqueMaximo_L01C05.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C05.VListStyle = 0
        trgEstoqueMaximo_L01C05.Width = 25
        trgEstoqueMaximo_L01C05.ZeroIsValid = False
        trgEstoqueMaximo_L01C06.Alignment = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C06.FetchAttributes = True
        trgEstoqueMaximo_L01C06.Header = "Unid."
        trgEstoqueMaximo_L01C06.HeaderAlign = SUControls.SUGridAlignment.Esquerda
        trgEstoqueMaximo_L01C06.Length = 0
        trgEstoqueMaximo_L01C06.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C06.VListStyle = 0
        trgEstoqueMaximo_L01C06.Width = 5
        trgEstoqueMaximo_L01C06.ZeroIsValid = False
        trgEstoqueMaximo_L01C07.Alignment = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C07.ColumnType = SUControls.SUGridColumnType.VListAndNoCtrl
        trgEstoqueMaximo_L01C07.DataType = SUControls.SUGridColumnDataType.Decimal
        trgEstoqueMaximo_L01C07.Field = "Soma"
        trgEstoqueMaximo_L01C07.Header = "Atual"
        trgEstoqueMaximo_L01C07.HeaderAlign = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C07.Length = 0
        trgEstoqueMaximo_L01C07.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C07.VListStyle = 0
        trgEstoqueMaximo_L01C07.Width = 16
        trgEstoqueMaximo_L01C07.ZeroIsValid = False
        trgEstoqueMaximo_L01C08.Alignment = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C08.ColumnType = SUControls.SUGridColumnType.VListAndNoCtrl
        trgEstoqueMaximo_L01C08.DataType = SUControls.SUGridColumnDataType.Decimal
        trgEstoqueMaximo_L01C08.Field = "qtdeEstoqueMinimo"
        trgEstoqueMaximo_L01C08.Header = "Mínimo"
        trgEstoqueMaximo_L01C08.HeaderAlign = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C08.Length = 0
        trgEstoqueMaximo_L01C08.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C08.VListStyle = 0
        trgEstoqueMaximo_L01C08.Width = 16
        trgEstoqueMaximo_L01C08.ZeroIsValid = False
        trgEstoqueMaximo_L01C09.Alignment = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C09.ColumnType = SUControls.SUGridColumnType.VListAndNoCtrl
        trgEstoqueMaximo_L01C09.DataType = SUControls.SUGridColumnDataType.Decimal
        trgEstoqueMaximo_L01C09.Field = "qtdeEstoqueMedio"
        trgEstoqueMaximo_L01C09.Header = "Médio"
        trgEstoqueMaximo_L01C09.HeaderAlign = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C09.Length = 0
        trgEstoqueMaximo_L01C09.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C09.VListStyle = 0
        trgEstoqueMaximo_L01C09.Width = 16
        trgEstoqueMaximo_L01C09.ZeroIsValid = False
        trgEstoqueMaximo_L01C10.Alignment = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C10.ColumnType = SUControls.SUGridColumnType.VListAndNoCtrl
        trgEstoqueMaximo_L01C10.DataType = SUControls.SUGridColumnDataType.Decimal
        trgEstoqueMaximo_L01C10.Field = "qtdeEstoqueMaximo"
        trgEstoqueMaximo_L01C10.Header = "Máximo"
        trgEstoqueMaximo_L01C10.HeaderAlign = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C10.Length = 0
        trgEstoqueMaximo_L01C10.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C10.VListStyle = 0
        trgEstoqueMaximo_L01C10.Width = 16
        trgEstoqueMaximo_L01C10.ZeroIsValid = False
        trgEstoqueMaximo_L01C11.Alignment = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C11.ColumnType = SUControls.SUGridColumnType.VListAndNoCtrl
        trgEstoqueMaximo_L01C11.DataType = SUControls.SUGridColumnDataType.Decimal
        trgEstoqueMaximo_L01C11.Field = "Reposicao"
        trgEstoqueMaximo_L01C11.Header = "Reposição"
        trgEstoqueMaximo_L01C11.HeaderAlign = SUControls.SUGridAlignment.Centro
        trgEstoqueMaximo_L01C11.Length = 0
        trgEstoqueMaximo_L01C11.Mask = "0.00"
        trgEstoqueMaximo_L01C11.Scrollbar = SUControls.SUGridScrollBar.Ambos
        trgEstoqueMaximo_L01C11.VListStyle = 0
        trgEstoqueMaximo_L01C11.Width = 10
        trgEstoqueMaximo_L01C11.ZeroIsValid = False
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C01)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C02)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C03)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C04)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C05)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C06)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C07)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C08)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C09)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C10)
        trgEstoqueMaximo_L01.Columns.Add(trgEstoqueMaximo_L01C11)
        Me.trgEstoqueMaximo.Layouts.Add(trgEstoqueMaximo_L01)
        Me.trgEstoqueMaximo.LineInsertType = SUControls.SUGridLineInsertType.Append
        Me.trgEstoqueMaximo.Location = New System.Drawing.Point(6, 209)
        Me.trgEstoqueMaximo.Name = "trgEstoqueMaximo"
        Me.trgEstoqueMaximo.RemoveEmptyRowOnExit = True
        Me.trgEstoqueMaximo.Size = New System.Drawing.Size(881, 160)
        Me.trgEstoqueMaximo.TabIndex = 9
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(26, 65)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(132, 20)
        Me.mskcdAlmoxarifado.TabIndex = 2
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(899, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Esquerda
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Int
        Me.mskUnidadeGestora.DescriptionLength = 40
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(6, 41)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(600, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'lbldsProduto
        '
        Me.lbldsProduto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsProduto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsProduto.Location = New System.Drawing.Point(178, 93)
        Me.lbldsProduto.Name = "lbldsProduto"
        Me.lbldsProduto.Size = New System.Drawing.Size(434, 13)
        Me.lbldsProduto.TabIndex = 5
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(163, 69)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(447, 13)
        Me.lbldsAlmoxarifado.TabIndex = 3
        '
        'frmConsultaEstoqueMaximo
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(899, 376)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkBloqueado)
        Me.Controls.Add(Me.mskcdProduto)
        Me.Controls.Add(Me.fraPontoControle)
        Me.Controls.Add(Me.fraAquisicao)
        Me.Controls.Add(Me.datEstoqueMaximo)
        Me.Controls.Add(Me.trgEstoqueMaximo)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.lbldsProduto)
        Me.Controls.Add(Me.lbldsAlmoxarifado)
        Me.HelpContextID = 308000000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(355, 204)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaEstoqueMaximo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pontos de Controle do Estoque"
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraPontoControle.ResumeLayout(False)
        Me.fraAquisicao.ResumeLayout(False)
        CType(Me.datEstoqueMaximo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgEstoqueMaximo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
