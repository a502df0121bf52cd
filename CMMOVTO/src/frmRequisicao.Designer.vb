<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRequisicao
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        Me.InitializeComponent()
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
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRequisicao))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.ocxTab = New SUControls.SUTab()
        Me.ocxTab_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picItem = New SUControls.SUPictureBox()
        Me.picMaterial = New SUControls.SUPictureBox()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.txtqtdePedida = New SUControls.SUMask()
        Me.txtsldQuantidade = New SUControls.SUMask()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.lblDsUnidade = New SUControls.SULabel()
        Me.lblUnidMe = New SUControls.SULabel()
        Me.lblDescProd = New SUControls.SULabel()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.ocxTab_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picObs = New SUControls.SUPictureBox()
        Me.txtObservacao = New SUControls.SUMask()
        Me.shpDescProd = New SUControls.SUShape()
        Me.chkEntregaImediata = New SUControls.SUCheckBox()
        Me.chkOrdena = New SUControls.SUCheckBox()
        Me.chkLocal = New SUControls.SUCheckBox()
        Me.chkClasse = New SUControls.SUCheckBox()
        Me.chkManterDigitacao = New SUControls.SUCheckBox()
        Me.picResto = New SUControls.SUPictureBox()
        Me.mskcdLocalReduzido = New SUControls.SUMask()
        Me.mskcdProjeto = New SUControls.SUMask()
        Me.txtnrRequisicao = New SUControls.SUMask()
        Me.mskdtEmissao = New SUControls.SUMask()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        CType(Me.ocxTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ocxTab.SuspendLayout()
        Me.ocxTab_TabPage0.SuspendLayout()
        CType(Me.picItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picItem.SuspendLayout()
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picMaterial.SuspendLayout()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ocxTab_TabPage1.SuspendLayout()
        CType(Me.picObs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picObs.SuspendLayout()
        CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.shpDescProd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picResto.SuspendLayout()
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ocxTab
        '
        Me.ocxTab.Controls.Add(Me.ocxTab_TabPage0)
        Me.ocxTab.Controls.Add(Me.ocxTab_TabPage1)
        Me.ocxTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxTab.ItemSize = New System.Drawing.Size(62, 0)
        Me.ocxTab.Location = New System.Drawing.Point(4, 172)
        Me.ocxTab.Multiline = True
        Me.ocxTab.Name = "ocxTab"
        Me.ocxTab.SelectedIndex = 0
        Me.ocxTab.ShowToolTips = True
        Me.ocxTab.Size = New System.Drawing.Size(593, 409)
        Me.ocxTab.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.ocxTab.Tab = 0S
        Me.ocxTab.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.ocxTab.TabIndex = 11
        Me.ocxTab.TabMaxWidth = 0!
        '
        'ocxTab_TabPage0
        '
        Me.ocxTab_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.ocxTab_TabPage0.Controls.Add(Me.picItem)
        Me.ocxTab_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxTab_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me.ocxTab_TabPage0.Name = "ocxTab_TabPage0"
        Me.ocxTab_TabPage0.Size = New System.Drawing.Size(585, 383)
        Me.ocxTab_TabPage0.TabIndex = 0
        Me.ocxTab_TabPage0.Text = "Item"
        '
        'picItem
        '
        Me.picItem.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.picItem.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picItem.Controls.Add(Me.picMaterial)
        Me.picItem.Controls.Add(Me.trgMaterial)
        Me.picItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picItem.ForeColor = System.Drawing.SystemColors.Control
        Me.picItem.Location = New System.Drawing.Point(4, 6)
        Me.picItem.Name = "picItem"
        Me.picItem.Size = New System.Drawing.Size(573, 373)
        Me.picItem.TabIndex = 18
        '
        'picMaterial
        '
        Me.picMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.picMaterial.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picMaterial.Controls.Add(Me.mskcdMaterial)
        Me.picMaterial.Controls.Add(Me.txtqtdePedida)
        Me.picMaterial.Controls.Add(Me.txtsldQuantidade)
        Me.picMaterial.Controls.Add(Me.lbldaMaterial)
        Me.picMaterial.Controls.Add(Me.lblDsUnidade)
        Me.picMaterial.Controls.Add(Me.lblUnidMe)
        Me.picMaterial.Controls.Add(Me.lblDescProd)
        Me.picMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picMaterial.ForeColor = System.Drawing.SystemColors.Control
        Me.picMaterial.Location = New System.Drawing.Point(0, 0)
        Me.picMaterial.Name = "picMaterial"
        Me.picMaterial.Size = New System.Drawing.Size(567, 77)
        Me.picMaterial.TabIndex = 0
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(67, 8)
        Me.mskcdMaterial.Mask = "##############"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(184, 20)
        Me.mskcdMaterial.TabIndex = 0
        '
        'txtqtdePedida
        '
        Me.txtqtdePedida.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtqtdePedida.Caption = "Quantidade Pedida:"
        Me.txtqtdePedida.ConsiderNullAsZero = False
        Me.txtqtdePedida.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtqtdePedida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtqtdePedida.KeyPreview = True
        Me.txtqtdePedida.Location = New System.Drawing.Point(11, 55)
        Me.txtqtdePedida.Mask = "#######0,0000"
        Me.txtqtdePedida.Name = "txtqtdePedida"
        Me.txtqtdePedida.Size = New System.Drawing.Size(214, 20)
        Me.txtqtdePedida.TabIndex = 5
        Me.txtqtdePedida.Tag = ""
        Me.txtqtdePedida.ThousandDelimiter = True
        '
        'txtsldQuantidade
        '
        Me.txtsldQuantidade.Alignment = SUControls.SUMaskAlignment.Right
        Me.txtsldQuantidade.Caption = "Saldo do Material:"
        Me.txtsldQuantidade.ConsiderNullAsZero = False
        Me.txtsldQuantidade.DataType = SUControls.SUMaskDataType.Numeric
        Me.txtsldQuantidade.Enabled = False
        Me.txtsldQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtsldQuantidade.HelpContextID = 202010010
        Me.txtsldQuantidade.KeyPreview = True
        Me.txtsldQuantidade.Location = New System.Drawing.Point(356, 54)
        Me.txtsldQuantidade.Mask = "#######0,0000"
        Me.txtsldQuantidade.Name = "txtsldQuantidade"
        Me.txtsldQuantidade.Size = New System.Drawing.Size(206, 20)
        Me.txtsldQuantidade.TabIndex = 6
        Me.txtsldQuantidade.Tag = ""
        Me.txtsldQuantidade.ThousandDelimiter = True
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(116, 35)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(437, 13)
        Me.lbldaMaterial.TabIndex = 4
        '
        'lblDsUnidade
        '
        Me.lblDsUnidade.BackColor = System.Drawing.Color.Blue
        Me.lblDsUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDsUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsUnidade.Location = New System.Drawing.Point(424, 8)
        Me.lblDsUnidade.Name = "lblDsUnidade"
        Me.lblDsUnidade.Size = New System.Drawing.Size(137, 17)
        Me.lblDsUnidade.TabIndex = 2
        '
        'lblUnidMe
        '
        Me.lblUnidMe.BackColor = System.Drawing.SystemColors.Control
        Me.lblUnidMe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidMe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnidMe.Location = New System.Drawing.Point(313, 8)
        Me.lblUnidMe.Name = "lblUnidMe"
        Me.lblUnidMe.Size = New System.Drawing.Size(108, 15)
        Me.lblUnidMe.TabIndex = 1
        Me.lblUnidMe.Text = "Unidade de Medida:"
        Me.lblUnidMe.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDescProd
        '
        Me.lblDescProd.AutoSize = True
        Me.lblDescProd.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescProd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescProd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescProd.Location = New System.Drawing.Point(1, 34)
        Me.lblDescProd.Name = "lblDescProd"
        Me.lblDescProd.Size = New System.Drawing.Size(113, 13)
        Me.lblDescProd.TabIndex = 3
        Me.lblDescProd.Text = "Descrição do Material:"
        Me.lblDescProd.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.Solid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn1.Header = "Código"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn1.Length = 10
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 9
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn2.Header = "Descrição do Material"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn2.Length = 17
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn2.ToolTipType = SUControls.SUGridToolTipType.Auto
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 47
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.Left
        SuGridColumn3.Header = "Unidade"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.Left
        SuGridColumn3.Length = 0
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 14
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.Right
        SuGridColumn4.DataType = SUControls.SUGridColumnDataType.[Decimal]
        SuGridColumn4.Header = "Quant. Pedida"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.Right
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.None
        SuGridColumn4.ThousandDelimiter = True
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 18
        SuGridColumn4.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        Me.trgMaterial.Layouts.Add(SuGridLayout1)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.Append
        Me.trgMaterial.Location = New System.Drawing.Point(0, 80)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(565, 286)
        Me.trgMaterial.TabIndex = 1
        Me.trgMaterial.TabStop = False
        '
        'ocxTab_TabPage1
        '
        Me.ocxTab_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.ocxTab_TabPage1.Controls.Add(Me.picObs)
        Me.ocxTab_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxTab_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.ocxTab_TabPage1.Name = "ocxTab_TabPage1"
        Me.ocxTab_TabPage1.Size = New System.Drawing.Size(585, 383)
        Me.ocxTab_TabPage1.TabIndex = 1
        Me.ocxTab_TabPage1.Text = "Observação"
        '
        'picObs
        '
        Me.picObs.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.picObs.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picObs.Controls.Add(Me.txtObservacao)
        Me.picObs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picObs.ForeColor = System.Drawing.SystemColors.Control
        Me.picObs.Location = New System.Drawing.Point(4, 28)
        Me.picObs.Name = "picObs"
        Me.picObs.Size = New System.Drawing.Size(566, 203)
        Me.picObs.TabIndex = 25
        '
        'txtObservacao
        '
        Me.txtObservacao.Caption = "Observação:"
        Me.txtObservacao.ConsiderNullAsZero = False
        Me.txtObservacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObservacao.KeyPreview = True
        Me.txtObservacao.Location = New System.Drawing.Point(8, 32)
        Me.txtObservacao.MaxLength = 400
        Me.txtObservacao.MultiLine = True
        Me.txtObservacao.Name = "txtObservacao"
        Me.txtObservacao.Size = New System.Drawing.Size(549, 100)
        Me.txtObservacao.TabIndex = 11
        '
        'shpDescProd
        '
        Me.shpDescProd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.shpDescProd.BackStyle = VBLibrary.VB6BackStyleConstants.Opaque
        Me.shpDescProd.Container = Me.picMaterial
        Me.shpDescProd.Height = 285.0!
        Me.shpDescProd.Left = 1740.0!
        Me.shpDescProd.Name = "shpDescProd"
        Me.shpDescProd.Name6 = "shpDescProd"
        Me.shpDescProd.ParentForm = Me
        Me.shpDescProd.Top = 480.0!
        Me.shpDescProd.Width = 6690.0!
        '
        'chkEntregaImediata
        '
        Me.chkEntregaImediata.BackColor = System.Drawing.SystemColors.Control
        Me.chkEntregaImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEntregaImediata.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEntregaImediata.Location = New System.Drawing.Point(7, 44)
        Me.chkEntregaImediata.Name = "chkEntregaImediata"
        Me.chkEntregaImediata.Size = New System.Drawing.Size(115, 20)
        Me.chkEntregaImediata.TabIndex = 1
        Me.chkEntregaImediata.TabStop = False
        Me.chkEntregaImediata.Text = "E&ntrega Imediata"
        Me.chkEntregaImediata.UseVisualStyleBackColor = False
        '
        'chkOrdena
        '
        Me.chkOrdena.BackColor = System.Drawing.SystemColors.Control
        Me.chkOrdena.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOrdena.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOrdena.Location = New System.Drawing.Point(376, 44)
        Me.chkOrdena.Name = "chkOrdena"
        Me.chkOrdena.Size = New System.Drawing.Size(119, 20)
        Me.chkOrdena.TabIndex = 4
        Me.chkOrdena.Text = "&Ordem Alfabética"
        Me.chkOrdena.UseVisualStyleBackColor = False
        '
        'chkLocal
        '
        Me.chkLocal.BackColor = System.Drawing.SystemColors.Control
        Me.chkLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLocal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkLocal.Location = New System.Drawing.Point(248, 44)
        Me.chkLocal.Name = "chkLocal"
        Me.chkLocal.Size = New System.Drawing.Size(131, 20)
        Me.chkLocal.TabIndex = 3
        Me.chkLocal.TabStop = False
        Me.chkLocal.Text = "Imprime Local Físico"
        Me.chkLocal.UseVisualStyleBackColor = False
        Me.chkLocal.Visible = False
        '
        'chkClasse
        '
        Me.chkClasse.BackColor = System.Drawing.SystemColors.Control
        Me.chkClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClasse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClasse.Location = New System.Drawing.Point(122, 44)
        Me.chkClasse.Name = "chkClasse"
        Me.chkClasse.Size = New System.Drawing.Size(135, 20)
        Me.chkClasse.TabIndex = 2
        Me.chkClasse.TabStop = False
        Me.chkClasse.Text = "Imprime &Classificação"
        Me.chkClasse.UseVisualStyleBackColor = False
        '
        'chkManterDigitacao
        '
        Me.chkManterDigitacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkManterDigitacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkManterDigitacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkManterDigitacao.Location = New System.Drawing.Point(495, 44)
        Me.chkManterDigitacao.Name = "chkManterDigitacao"
        Me.chkManterDigitacao.Size = New System.Drawing.Size(115, 20)
        Me.chkManterDigitacao.TabIndex = 5
        Me.chkManterDigitacao.Text = "&Manter Digitação"
        Me.chkManterDigitacao.UseVisualStyleBackColor = False
        '
        'picResto
        '
        Me.picResto.BackColor = System.Drawing.SystemColors.Control
        Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picResto.Controls.Add(Me.mskcdLocalReduzido)
        Me.picResto.Controls.Add(Me.mskcdProjeto)
        Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picResto.ForeColor = System.Drawing.SystemColors.Control
        Me.picResto.Location = New System.Drawing.Point(0, 122)
        Me.picResto.Name = "picResto"
        Me.picResto.Size = New System.Drawing.Size(598, 46)
        Me.picResto.TabIndex = 10
        '
        'mskcdLocalReduzido
        '
        Me.mskcdLocalReduzido.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdLocalReduzido.Caption = "Órgão Requisitante:"
        Me.mskcdLocalReduzido.ConsiderNullAsZero = False
        Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdLocalReduzido.DescriptionLength = 35
        Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdLocalReduzido.HelpButton = True
        Me.mskcdLocalReduzido.KeyPreview = True
        Me.mskcdLocalReduzido.Location = New System.Drawing.Point(20, 0)
        Me.mskcdLocalReduzido.Mask = "#######"
        Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
        Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdLocalReduzido.Size = New System.Drawing.Size(575, 20)
        Me.mskcdLocalReduzido.TabIndex = 0
        '
        'mskcdProjeto
        '
        Me.mskcdProjeto.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdProjeto.Caption = "Projeto:"
        Me.mskcdProjeto.ConsiderNullAsZero = False
        Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdProjeto.DescriptionLength = 35
        Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProjeto.HelpButton = True
        Me.mskcdProjeto.KeyPreview = True
        Me.mskcdProjeto.Location = New System.Drawing.Point(80, 24)
        Me.mskcdProjeto.Mask = "###0"
        Me.mskcdProjeto.Name = "mskcdProjeto"
        Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdProjeto.Size = New System.Drawing.Size(490, 20)
        Me.mskcdProjeto.TabIndex = 1
        '
        'txtnrRequisicao
        '
        Me.txtnrRequisicao.Caption = "Número da Requisição:"
        Me.txtnrRequisicao.ConsiderNullAsZero = False
        Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnrRequisicao.HelpButton = True
        Me.txtnrRequisicao.KeyPreview = True
        Me.txtnrRequisicao.Location = New System.Drawing.Point(4, 98)
        Me.txtnrRequisicao.MaxLength = 15
        Me.txtnrRequisicao.Name = "txtnrRequisicao"
        Me.txtnrRequisicao.Size = New System.Drawing.Size(300, 20)
        Me.txtnrRequisicao.TabIndex = 8
        '
        'mskdtEmissao
        '
        Me.mskdtEmissao.Caption = "Data da Emissão:"
        Me.mskdtEmissao.ConsiderNullAsZero = False
        Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.[Date]
        Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissao.KeyPreview = True
        Me.mskdtEmissao.Location = New System.Drawing.Point(424, 96)
        Me.mskdtEmissao.Mask = "DD/MM/YYYY"
        Me.mskdtEmissao.Name = "mskdtEmissao"
        Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtEmissao.Size = New System.Drawing.Size(171, 20)
        Me.mskdtEmissao.TabIndex = 9
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.Caption = "Data do Movimento:"
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.[Date]
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(412, 74)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtMovimento.Size = New System.Drawing.Size(183, 20)
        Me.mskdtMovimento.TabIndex = 7
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = Global.Microsoft.VisualBasic.ChrW(71)
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = Global.Microsoft.VisualBasic.ChrW(69)
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Estorna"
        SuButtonBarButton3.AccessKey = Global.Microsoft.VisualBasic.ChrW(73)
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Imprime"
        SuButtonBarButton4.AccessKey = Global.Microsoft.VisualBasic.ChrW(76)
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(603, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Right
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdAlmoxarifado.DescriptionLength = 20
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(52, 74)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(351, 20)
        Me.mskcdAlmoxarifado.TabIndex = 6
        '
        'frmRequisicao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(603, 585)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.ocxTab)
        Me.Controls.Add(Me.chkEntregaImediata)
        Me.Controls.Add(Me.chkOrdena)
        Me.Controls.Add(Me.chkLocal)
        Me.Controls.Add(Me.chkClasse)
        Me.Controls.Add(Me.chkManterDigitacao)
        Me.Controls.Add(Me.picResto)
        Me.Controls.Add(Me.txtnrRequisicao)
        Me.Controls.Add(Me.mskdtEmissao)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.HelpContextID = 202010000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(277, 111)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRequisicao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Requisição de Materiais de Consumo"
        CType(Me.ocxTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ocxTab.ResumeLayout(False)
        Me.ocxTab_TabPage0.ResumeLayout(False)
        CType(Me.picItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picItem.ResumeLayout(False)
        CType(Me.picMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picMaterial.ResumeLayout(False)
        Me.picMaterial.PerformLayout()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtqtdePedida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtsldQuantidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ocxTab_TabPage1.ResumeLayout(False)
        CType(Me.picObs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picObs.ResumeLayout(False)
        CType(Me.txtObservacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.shpDescProd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picResto.ResumeLayout(False)
        CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents ocxTab As SUControls.SUTab
    Public WithEvents ocxTab_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picItem As SUControls.SUPictureBox
    Public WithEvents picMaterial As SUControls.SUPictureBox
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents txtqtdePedida As SUControls.SUMask
    Public WithEvents txtsldQuantidade As SUControls.SUMask
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents shpDescProd As SUControls.SUShape
    Public WithEvents lblDsUnidade As SUControls.SULabel
    Public WithEvents lblUnidMe As SUControls.SULabel
    Public WithEvents lblDescProd As SUControls.SULabel
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public WithEvents ocxTab_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picObs As SUControls.SUPictureBox
    Public WithEvents txtObservacao As SUControls.SUMask
    Public WithEvents chkEntregaImediata As SUControls.SUCheckBox
    Public WithEvents chkOrdena As SUControls.SUCheckBox
    Public WithEvents chkLocal As SUControls.SUCheckBox
    Public WithEvents chkClasse As SUControls.SUCheckBox
    Public WithEvents chkManterDigitacao As SUControls.SUCheckBox
    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
End Class
