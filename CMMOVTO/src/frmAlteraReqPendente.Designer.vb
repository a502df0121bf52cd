<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlteraReqPendente
    Inherits SUControls.SUForm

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

    'Required by the Visual Basic Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridVListItem3 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridLayout2 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridVListItem4 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridVListItem5 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridVListItem6 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.tabPrincipal = New SUControls.SUSSTab()
        Me.tabPrincipal_TabPage0 = New System.Windows.Forms.TabPage()
        Me.chkRequisicao0 = New SUControls.SUCheckBox()
        Me.chkRequisicao1 = New SUControls.SUCheckBox()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskdtMovtoIni = New SUControls.SUMask()
        Me.mskdtMovtoFim = New SUControls.SUMask()
        Me.mskdtEmissaoIni = New SUControls.SUMask()
        Me.mskdtEmissaoFim = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskcdOrgao = New SUControls.SUMask()
        Me.mskcdProjeto = New SUControls.SUMask()
        Me.lbldsMaterial = New SUControls.SULabel()
        Me.tabPrincipal_TabPage1 = New System.Windows.Forms.TabPage()
        Me.trgRequisicoesSelecionadas = New SUControls.SUGrid()
        Me.lblTituloAlmoxarifado = New SUControls.SULabel()
        Me.lblAlmoxarifado = New SUControls.SULabel()
        Me.tabPrincipal_TabPage2 = New System.Windows.Forms.TabPage()
        Me.lblRequisitante = New SUControls.SULabel()
        Me.lblRequisicao = New SUControls.SULabel()
        Me.lblAlmoxarifadoReq = New SUControls.SULabel()
        Me.Label1 = New SUControls.SULabel()
        Me.Label2 = New SUControls.SULabel()
        Me.Label3 = New SUControls.SULabel()
        Me.trgItensRequisicao = New SUControls.SUGrid()
        Me.cmdGrava = New SUControls.SUCommandButton()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.tabPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPrincipal.SuspendLayout()
        Me.tabPrincipal_TabPage0.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovtoIni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtMovtoFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissaoIni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtEmissaoFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPrincipal_TabPage1.SuspendLayout()
        CType(Me.trgRequisicoesSelecionadas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPrincipal_TabPage2.SuspendLayout()
        CType(Me.trgItensRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabPrincipal
        '
        Me.tabPrincipal.Controls.Add(Me.tabPrincipal_TabPage0)
        Me.tabPrincipal.Controls.Add(Me.tabPrincipal_TabPage1)
        Me.tabPrincipal.Controls.Add(Me.tabPrincipal_TabPage2)
        Me.tabPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPrincipal.ItemSize = New System.Drawing.Size(62, 20)
        Me.tabPrincipal.Location = New System.Drawing.Point(4, 44)
        Me.tabPrincipal.Multiline = True
        Me.tabPrincipal.Name = "tabPrincipal"
        Me.tabPrincipal.SelectedIndex = 0
        Me.tabPrincipal.ShowToolTips = True
        Me.tabPrincipal.Size = New System.Drawing.Size(727, 341)
        Me.tabPrincipal.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.tabPrincipal.Tab = 0
        Me.tabPrincipal.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.tabPrincipal.TabIndex = 18
        Me.tabPrincipal.TabMaxWidth = 0.0!
        '
        'tabPrincipal_TabPage0
        '
        Me.tabPrincipal_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.tabPrincipal_TabPage0.Controls.Add(Me.chkRequisicao0)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.chkRequisicao1)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskcdAlmoxarifado)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskdtMovtoIni)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskdtMovtoFim)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskdtEmissaoIni)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskdtEmissaoFim)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskcdMaterial)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskcdOrgao)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.mskcdProjeto)
        Me.tabPrincipal_TabPage0.Controls.Add(Me.lbldsMaterial)
        Me.tabPrincipal_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPrincipal_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.tabPrincipal_TabPage0.Name = "tabPrincipal_TabPage0"
        Me.tabPrincipal_TabPage0.Size = New System.Drawing.Size(719, 313)
        Me.tabPrincipal_TabPage0.TabIndex = 0
        Me.tabPrincipal_TabPage0.Text = "Argumentos de Consulta"
        '
        'chkRequisicao0
        '
        Me.chkRequisicao0.BackColor = System.Drawing.SystemColors.Control
        Me.chkRequisicao0.Checked = True
        Me.chkRequisicao0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRequisicao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequisicao0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRequisicao0.Location = New System.Drawing.Point(112, 212)
        Me.chkRequisicao0.Name = "chkRequisicao0"
        Me.chkRequisicao0.Size = New System.Drawing.Size(213, 18)
        Me.chkRequisicao0.TabIndex = 12
        Me.chkRequisicao0.Text = "Requisições &Parcialmente Pendentes"
        Me.chkRequisicao0.UseVisualStyleBackColor = False
        '
        'chkRequisicao1
        '
        Me.chkRequisicao1.BackColor = System.Drawing.SystemColors.Control
        Me.chkRequisicao1.Checked = True
        Me.chkRequisicao1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRequisicao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequisicao1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRequisicao1.Location = New System.Drawing.Point(112, 232)
        Me.chkRequisicao1.Name = "chkRequisicao1"
        Me.chkRequisicao1.Size = New System.Drawing.Size(213, 18)
        Me.chkRequisicao1.TabIndex = 13
        Me.chkRequisicao1.Text = "Requisições Integral&mente Pendentes"
        Me.chkRequisicao1.UseVisualStyleBackColor = False
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.smaLeftJustify
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.smdtNumber
        Me.mskcdAlmoxarifado.DescriptionLength = 45
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(40, 44)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.smsbNormal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(631, 20)
        Me.mskcdAlmoxarifado.TabIndex = 0
        '
        'mskdtMovtoIni
        '
        Me.mskdtMovtoIni.Caption = "Movimento de:"
        Me.mskdtMovtoIni.ConsiderNullAsZero = False
        Me.mskdtMovtoIni.DataType = SUControls.SUMaskDataType.smdtDate
        Me.mskdtMovtoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovtoIni.KeyPreview = True
        Me.mskdtMovtoIni.Location = New System.Drawing.Point(32, 72)
        Me.mskdtMovtoIni.Mask = "DD/MM/YYYY"
        Me.mskdtMovtoIni.Name = "mskdtMovtoIni"
        Me.mskdtMovtoIni.Scrollbars = SUControls.SUMaskScrollbars.smsbNormal
        Me.mskdtMovtoIni.Size = New System.Drawing.Size(157, 20)
        Me.mskdtMovtoIni.TabIndex = 2
        '
        'mskdtMovtoFim
        '
        Me.mskdtMovtoFim.Caption = "até:"
        Me.mskdtMovtoFim.ConsiderNullAsZero = False
        Me.mskdtMovtoFim.DataType = SUControls.SUMaskDataType.smdtDate
        Me.mskdtMovtoFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovtoFim.KeyPreview = True
        Me.mskdtMovtoFim.Location = New System.Drawing.Point(196, 72)
        Me.mskdtMovtoFim.Mask = "DD/MM/YYYY"
        Me.mskdtMovtoFim.Name = "mskdtMovtoFim"
        Me.mskdtMovtoFim.Scrollbars = SUControls.SUMaskScrollbars.smsbNormal
        Me.mskdtMovtoFim.Size = New System.Drawing.Size(105, 20)
        Me.mskdtMovtoFim.TabIndex = 3
        '
        'mskdtEmissaoIni
        '
        Me.mskdtEmissaoIni.Caption = "Emissão de:"
        Me.mskdtEmissaoIni.ConsiderNullAsZero = False
        Me.mskdtEmissaoIni.DataType = SUControls.SUMaskDataType.smdtDate
        Me.mskdtEmissaoIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissaoIni.KeyPreview = True
        Me.mskdtEmissaoIni.Location = New System.Drawing.Point(44, 100)
        Me.mskdtEmissaoIni.Mask = "DD/MM/YYYY"
        Me.mskdtEmissaoIni.Name = "mskdtEmissaoIni"
        Me.mskdtEmissaoIni.Scrollbars = SUControls.SUMaskScrollbars.smsbNormal
        Me.mskdtEmissaoIni.Size = New System.Drawing.Size(145, 20)
        Me.mskdtEmissaoIni.TabIndex = 4
        '
        'mskdtEmissaoFim
        '
        Me.mskdtEmissaoFim.Caption = "até:"
        Me.mskdtEmissaoFim.ConsiderNullAsZero = False
        Me.mskdtEmissaoFim.DataType = SUControls.SUMaskDataType.smdtDate
        Me.mskdtEmissaoFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtEmissaoFim.KeyPreview = True
        Me.mskdtEmissaoFim.Location = New System.Drawing.Point(196, 100)
        Me.mskdtEmissaoFim.Mask = "DD/MM/YYYY"
        Me.mskdtEmissaoFim.Name = "mskdtEmissaoFim"
        Me.mskdtEmissaoFim.Scrollbars = SUControls.SUMaskScrollbars.smsbNormal
        Me.mskdtEmissaoFim.Size = New System.Drawing.Size(105, 20)
        Me.mskdtEmissaoFim.TabIndex = 5
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.smaLeftJustify
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(64, 128)
        Me.mskcdMaterial.MaxLength = 14
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.smsbNormal
        Me.mskcdMaterial.Size = New System.Drawing.Size(164, 20)
        Me.mskcdMaterial.TabIndex = 6
        '
        'mskcdOrgao
        '
        Me.mskcdOrgao.Alignment = SUControls.SUMaskAlignment.smaLeftJustify
        Me.mskcdOrgao.Caption = "Órgão Requisitante:"
        Me.mskcdOrgao.ConsiderNullAsZero = False
        Me.mskcdOrgao.DataType = SUControls.SUMaskDataType.smdtNumber
        Me.mskcdOrgao.DescriptionLength = 45
        Me.mskcdOrgao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdOrgao.HelpButton = True
        Me.mskcdOrgao.KeyPreview = True
        Me.mskcdOrgao.Location = New System.Drawing.Point(8, 156)
        Me.mskcdOrgao.Mask = "#######"
        Me.mskcdOrgao.Name = "mskcdOrgao"
        Me.mskcdOrgao.Scrollbars = SUControls.SUMaskScrollbars.smsbNormal
        Me.mskcdOrgao.Size = New System.Drawing.Size(683, 20)
        Me.mskcdOrgao.TabIndex = 7
        '
        'mskcdProjeto
        '
        Me.mskcdProjeto.Alignment = SUControls.SUMaskAlignment.smaLeftJustify
        Me.mskcdProjeto.Caption = "Projeto:"
        Me.mskcdProjeto.ConsiderNullAsZero = False
        Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.smdtNumber
        Me.mskcdProjeto.DescriptionLength = 45
        Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProjeto.HelpButton = True
        Me.mskcdProjeto.KeyPreview = True
        Me.mskcdProjeto.Location = New System.Drawing.Point(68, 184)
        Me.mskcdProjeto.Mask = "####"
        Me.mskcdProjeto.Name = "mskcdProjeto"
        Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.smsbNormal
        Me.mskcdProjeto.Size = New System.Drawing.Size(602, 20)
        Me.mskcdProjeto.TabIndex = 8
        '
        'lbldsMaterial
        '
        Me.lbldsMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMaterial.Location = New System.Drawing.Point(234, 132)
        Me.lbldsMaterial.Name = "lbldsMaterial"
        Me.lbldsMaterial.Size = New System.Drawing.Size(445, 13)
        Me.lbldsMaterial.TabIndex = 9
        '
        'tabPrincipal_TabPage1
        '
        Me.tabPrincipal_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.tabPrincipal_TabPage1.Controls.Add(Me.trgRequisicoesSelecionadas)
        Me.tabPrincipal_TabPage1.Controls.Add(Me.lblTituloAlmoxarifado)
        Me.tabPrincipal_TabPage1.Controls.Add(Me.lblAlmoxarifado)
        Me.tabPrincipal_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPrincipal_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.tabPrincipal_TabPage1.Name = "tabPrincipal_TabPage1"
        Me.tabPrincipal_TabPage1.Size = New System.Drawing.Size(719, 313)
        Me.tabPrincipal_TabPage1.TabIndex = 1
        Me.tabPrincipal_TabPage1.Text = "Requisições Selecionadas"
        '
        'trgRequisicoesSelecionadas
        '
        Me.trgRequisicoesSelecionadas.AutoRedraw = True
        Me.trgRequisicoesSelecionadas.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgRequisicoesSelecionadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgRequisicoesSelecionadas.KeyPreview = True
        SuGridColumn1.Alignment = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn1.DataType = SUControls.SUGridColumnDataType.sugcdtNumber
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Requisição"
        SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.LeaveIfZero = True
        SuGridColumn1.Length = 7
        SuGridColumn1.Mask = "#######"
        SuGridColumn1.Required = True
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridVListItem1.Data = "N"
        SuGridVListItem1.Text = "N"
        SuGridVListItem2.Data = "O"
        SuGridVListItem2.Text = "O"
        SuGridVListItem3.Data = "S"
        SuGridVListItem3.Text = "S"
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VList.Add(SuGridVListItem2)
        SuGridColumn1.VList.Add(SuGridVListItem3)
        SuGridColumn1.VListDefault = 1
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn2.Header = "Requisitante"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn2.Length = 20
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 35
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn3.Editable = True
        SuGridColumn3.Header = "Projeto"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn3.Mask = "&&&&&"
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 35
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Movimento"
        SuGridColumn4.Mask = "&&&&&"
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 14
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Editable = True
        SuGridColumn5.Header = "Emissão"
        SuGridColumn5.Mask = "&&&&&"
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 14
        SuGridColumn5.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        Me.trgRequisicoesSelecionadas.Layouts.Add(SuGridLayout1)
        Me.trgRequisicoesSelecionadas.LineInsertType = SUControls.SUGridLineInsertType.sugilitTabAtEnd
        Me.trgRequisicoesSelecionadas.Location = New System.Drawing.Point(10, 36)
        Me.trgRequisicoesSelecionadas.Name = "trgRequisicoesSelecionadas"
        Me.trgRequisicoesSelecionadas.RemoveEmptyRowOnExit = True
        Me.trgRequisicoesSelecionadas.Size = New System.Drawing.Size(707, 268)
        Me.trgRequisicoesSelecionadas.TabIndex = 14
        '
        'lblTituloAlmoxarifado
        '
        Me.lblTituloAlmoxarifado.AutoSize = True
        Me.lblTituloAlmoxarifado.BackColor = System.Drawing.SystemColors.Control
        Me.lblTituloAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTituloAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTituloAlmoxarifado.Location = New System.Drawing.Point(8, 16)
        Me.lblTituloAlmoxarifado.Name = "lblTituloAlmoxarifado"
        Me.lblTituloAlmoxarifado.Size = New System.Drawing.Size(70, 13)
        Me.lblTituloAlmoxarifado.TabIndex = 23
        Me.lblTituloAlmoxarifado.Text = "Almoxarifado:"
        '
        'lblAlmoxarifado
        '
        Me.lblAlmoxarifado.AutoSize = True
        Me.lblAlmoxarifado.BackColor = System.Drawing.SystemColors.Control
        Me.lblAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAlmoxarifado.Location = New System.Drawing.Point(76, 16)
        Me.lblAlmoxarifado.Name = "lblAlmoxarifado"
        Me.lblAlmoxarifado.Size = New System.Drawing.Size(292, 13)
        Me.lblAlmoxarifado.TabIndex = 19
        Me.lblAlmoxarifado.Text = "lblAlmoxarifadoAAAAABBBBBBBBBBCCCCCCCCCCDDDDD"
        '
        'tabPrincipal_TabPage2
        '
        Me.tabPrincipal_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.tabPrincipal_TabPage2.Controls.Add(Me.lblRequisitante)
        Me.tabPrincipal_TabPage2.Controls.Add(Me.lblRequisicao)
        Me.tabPrincipal_TabPage2.Controls.Add(Me.lblAlmoxarifadoReq)
        Me.tabPrincipal_TabPage2.Controls.Add(Me.Label1)
        Me.tabPrincipal_TabPage2.Controls.Add(Me.Label2)
        Me.tabPrincipal_TabPage2.Controls.Add(Me.Label3)
        Me.tabPrincipal_TabPage2.Controls.Add(Me.trgItensRequisicao)
        Me.tabPrincipal_TabPage2.Controls.Add(Me.cmdGrava)
        Me.tabPrincipal_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabPrincipal_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.tabPrincipal_TabPage2.Name = "tabPrincipal_TabPage2"
        Me.tabPrincipal_TabPage2.Size = New System.Drawing.Size(719, 313)
        Me.tabPrincipal_TabPage2.TabIndex = 2
        Me.tabPrincipal_TabPage2.Text = "Itens da Requisição"
        '
        'lblRequisitante
        '
        Me.lblRequisitante.AutoSize = True
        Me.lblRequisitante.BackColor = System.Drawing.SystemColors.Control
        Me.lblRequisitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequisitante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRequisitante.Location = New System.Drawing.Point(76, 56)
        Me.lblRequisitante.Name = "lblRequisitante"
        Me.lblRequisitante.Size = New System.Drawing.Size(291, 13)
        Me.lblRequisitante.TabIndex = 20
        Me.lblRequisitante.Text = "lblRequisitanteAAAAABBBBBBBBBBCCCCCCCCCCDDDDD"
        '
        'lblRequisicao
        '
        Me.lblRequisicao.AutoSize = True
        Me.lblRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.lblRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblRequisicao.Location = New System.Drawing.Point(76, 36)
        Me.lblRequisicao.Name = "lblRequisicao"
        Me.lblRequisicao.Size = New System.Drawing.Size(84, 13)
        Me.lblRequisicao.TabIndex = 21
        Me.lblRequisicao.Text = "lblRequisicaoAA"
        '
        'lblAlmoxarifadoReq
        '
        Me.lblAlmoxarifadoReq.AutoSize = True
        Me.lblAlmoxarifadoReq.BackColor = System.Drawing.SystemColors.Control
        Me.lblAlmoxarifadoReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAlmoxarifadoReq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAlmoxarifadoReq.Location = New System.Drawing.Point(76, 16)
        Me.lblAlmoxarifadoReq.Name = "lblAlmoxarifadoReq"
        Me.lblAlmoxarifadoReq.Size = New System.Drawing.Size(292, 13)
        Me.lblAlmoxarifadoReq.TabIndex = 22
        Me.lblAlmoxarifadoReq.Text = "lblAlmoxarifadoAAAAABBBBBBBBBBCCCCCCCCCCDDDDD"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Almoxarifado:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Requisição:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Requisitante:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'trgItensRequisicao
        '
        Me.trgItensRequisicao.AutoRedraw = True
        Me.trgItensRequisicao.Editable = True
        Me.trgItensRequisicao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgItensRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgItensRequisicao.KeyPreview = True
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.sugalCenter
        SuGridColumn6.DataType = SUControls.SUGridColumnDataType.sugcdtNumber
        SuGridColumn6.Header = "Código"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        SuGridColumn6.LeaveIfEmpty = True
        SuGridColumn6.LeaveIfZero = True
        SuGridColumn6.Length = 0
        SuGridColumn6.Mask = "#######"
        SuGridColumn6.Required = True
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridVListItem4.Data = "N"
        SuGridVListItem4.Text = "N"
        SuGridVListItem5.Data = "O"
        SuGridVListItem5.Text = "O"
        SuGridVListItem6.Data = "S"
        SuGridVListItem6.Text = "S"
        SuGridColumn6.VList.Add(SuGridVListItem4)
        SuGridColumn6.VList.Add(SuGridVListItem5)
        SuGridColumn6.VList.Add(SuGridVListItem6)
        SuGridColumn6.VListDefault = 1
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 10
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn7.Header = "Descrição do Material"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn7.Length = 20
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 50
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn8.Header = "Unid."
        SuGridColumn8.HeaderAlign = SUControls.SUGridAlignment.sugalLeft
        SuGridColumn8.Mask = "&&&&&"
        SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 7
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = SUControls.SUGridAlignment.sugalCenter
        SuGridColumn9.Header = "Qtde. Pedida"
        SuGridColumn9.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        SuGridColumn9.Mask = "&&&&&"
        SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.Alignment = SUControls.SUGridAlignment.sugalCenter
        SuGridColumn10.Header = "Qtde. Fornecida"
        SuGridColumn10.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        SuGridColumn10.Mask = "&&&&&"
        SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Alignment = SUControls.SUGridAlignment.sugalCenter
        SuGridColumn11.Editable = True
        SuGridColumn11.Header = "Qtde. Pendente"
        SuGridColumn11.HeaderAlign = SUControls.SUGridAlignment.sugalCenter
        SuGridColumn11.Length = 0
        SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn6)
        SuGridLayout2.Columns.Add(SuGridColumn7)
        SuGridLayout2.Columns.Add(SuGridColumn8)
        SuGridLayout2.Columns.Add(SuGridColumn9)
        SuGridLayout2.Columns.Add(SuGridColumn10)
        SuGridLayout2.Columns.Add(SuGridColumn11)
        Me.trgItensRequisicao.Layouts.Add(SuGridLayout2)
        Me.trgItensRequisicao.LineInsertType = SUControls.SUGridLineInsertType.sugilitTabAtEnd
        Me.trgItensRequisicao.Location = New System.Drawing.Point(4, 80)
        Me.trgItensRequisicao.Name = "trgItensRequisicao"
        Me.trgItensRequisicao.RemoveEmptyRowOnExit = True
        Me.trgItensRequisicao.Size = New System.Drawing.Size(717, 178)
        Me.trgItensRequisicao.TabIndex = 15
        '
        'cmdGrava
        '
        Me.cmdGrava.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrava.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGrava.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGrava.Location = New System.Drawing.Point(216, 276)
        Me.cmdGrava.Name = "cmdGrava"
        Me.cmdGrava.Size = New System.Drawing.Size(281, 25)
        Me.cmdGrava.TabIndex = 16
        Me.cmdGrava.Text = "&Grava Alterações para esta Requisição"
        Me.cmdGrava.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "L"
        SuButtonBarButton1.CausesValidation = False
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Limpa"
        SuButtonBarButton2.AccessKey = "E"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Exclui"
        SuButtonBarButton3.AccessKey = "G"
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Grava"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(735, 39)
        Me.sbbButtonBar.TabIndex = 17
        '
        'frmAlteraReqPendente
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(735, 388)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.tabPrincipal)
        Me.HelpContextID = 20202020
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(149, 166)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmAlteraReqPendente"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Alteração de Requisição Pendente"
        CType(Me.tabPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPrincipal.ResumeLayout(False)
        Me.tabPrincipal_TabPage0.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovtoIni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtMovtoFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissaoIni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtEmissaoFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdOrgao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPrincipal_TabPage1.ResumeLayout(False)
        Me.tabPrincipal_TabPage1.PerformLayout()
        CType(Me.trgRequisicoesSelecionadas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPrincipal_TabPage2.ResumeLayout(False)
        Me.tabPrincipal_TabPage2.PerformLayout()
        CType(Me.trgItensRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents tabPrincipal As SUControls.SUSSTab
    Public WithEvents tabPrincipal_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents chkRequisicao0 As SUControls.SUCheckBox
    Public WithEvents chkRequisicao1 As SUControls.SUCheckBox
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskdtMovtoIni As SUControls.SUMask
    Public WithEvents mskdtMovtoFim As SUControls.SUMask
    Public WithEvents mskdtEmissaoIni As SUControls.SUMask
    Public WithEvents mskdtEmissaoFim As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskcdOrgao As SUControls.SUMask
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents lbldsMaterial As SUControls.SULabel
    Public WithEvents tabPrincipal_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgRequisicoesSelecionadas As SUControls.SUGrid
    Public trgRequisicoesSelecionadas_L01 As SUControls.SUGridLayout
    Public trgRequisicoesSelecionadas_L01C01 As SUControls.SUGridColumn
    Public trgRequisicoesSelecionadas_L01C01V01 As SUControls.SUGridVListItem
    Public trgRequisicoesSelecionadas_L01C01V02 As SUControls.SUGridVListItem
    Public trgRequisicoesSelecionadas_L01C01V03 As SUControls.SUGridVListItem
    Public trgRequisicoesSelecionadas_L01C02 As SUControls.SUGridColumn
    Public trgRequisicoesSelecionadas_L01C03 As SUControls.SUGridColumn
    Public trgRequisicoesSelecionadas_L01C04 As SUControls.SUGridColumn
    Public trgRequisicoesSelecionadas_L01C05 As SUControls.SUGridColumn
    Public WithEvents lblTituloAlmoxarifado As SUControls.SULabel
    Public WithEvents lblAlmoxarifado As SUControls.SULabel
    Public WithEvents tabPrincipal_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents lblRequisitante As SUControls.SULabel
    Public WithEvents lblRequisicao As SUControls.SULabel
    Public WithEvents lblAlmoxarifadoReq As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents Label3 As SUControls.SULabel
    Public WithEvents trgItensRequisicao As SUControls.SUGrid
    Public trgItensRequisicao_L01 As SUControls.SUGridLayout
    Public trgItensRequisicao_L01C01 As SUControls.SUGridColumn
    Public trgItensRequisicao_L01C01V01 As SUControls.SUGridVListItem
    Public trgItensRequisicao_L01C01V02 As SUControls.SUGridVListItem
    Public trgItensRequisicao_L01C01V03 As SUControls.SUGridVListItem
    Public trgItensRequisicao_L01C02 As SUControls.SUGridColumn
    Public trgItensRequisicao_L01C03 As SUControls.SUGridColumn
    Public trgItensRequisicao_L01C04 As SUControls.SUGridColumn
    Public trgItensRequisicao_L01C05 As SUControls.SUGridColumn
    Public trgItensRequisicao_L01C06 As SUControls.SUGridColumn
    Public WithEvents cmdGrava As SUControls.SUCommandButton
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
End Class
