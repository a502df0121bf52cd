<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCotasConsumo
    Inherits SUControls.SUForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUGridLayout4 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridLayout5 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SUGridColumn29 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn30 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn31 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn32 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn33 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn34 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUGridColumn35 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCotasConsumo))
        Me.chkTodosMeses = New SUControls.SUCheckBox()
        Me.mskAno = New SUControls.SUMask()
        Me.picPaginaPrincipal = New SUControls.SUTab()
        Me.picPaginaPrincipal_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picPagina1 = New SUControls.SUPictureBox()
        Me.chkTodosMaterial = New SUControls.SUCheckBox()
        Me.txtQuantidade = New SUControls.SUMask()
        Me.mskcdProduto = New SUControls.SUMask()
        Me.txtDaProduto = New SUControls.SUMask()
        Me.lblTipoAcesso = New SUControls.SULabel()
        Me.Label14 = New SUControls.SULabel()
        Me.picPaginaPrincipal_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picPagina2 = New SUControls.SUPictureBox()
        Me.chkTodosClassificacao = New SUControls.SUCheckBox()
        Me.txtValor = New SUControls.SUMask()
        Me.TxtCdClassificacao = New SUControls.SUMask()
        Me.TxtDsClassificacao = New SUControls.SUMask()
        Me.lblReduzido2 = New SUControls.SULabel()
        Me.lblCodigoReduzido2 = New SUControls.SULabel()
        Me.picPaginaPrincipal_TabPage2 = New System.Windows.Forms.TabPage()
        Me.picPagina3 = New SUControls.SUPictureBox()
        Me.trgResumo = New SUControls.SUGrid()
        Me.picPaginaPrincipal_TabPage3 = New System.Windows.Forms.TabPage()
        Me.picPagina4 = New SUControls.SUPictureBox()
        Me.chkSoHistorico = New SUControls.SUCheckBox()
        Me.chkSoMes = New SUControls.SUCheckBox()
        Me.tgrHistorico = New SUControls.SUGrid()
        Me.cboMes = New SUControls.SUComboBox()
        Me.txtcdLocalizacao = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.txtdsLocalizacao = New SUControls.SUMask()
        Me.lblControleClasse = New SUControls.SULabel()
        Me.lblControleMaterial = New SUControls.SULabel()
        Me.lblMensagem = New SUControls.SULabel()
        Me.lblReduzido = New SUControls.SULabel()
        Me.Label1 = New SUControls.SULabel()
        Me.lblCodigoReduzido = New SUControls.SULabel()
        CType(Me.mskAno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPaginaPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPaginaPrincipal.SuspendLayout()
        Me.picPaginaPrincipal_TabPage0.SuspendLayout()
        CType(Me.picPagina1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina1.SuspendLayout()
        CType(Me.txtQuantidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDaProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPaginaPrincipal_TabPage1.SuspendLayout()
        CType(Me.picPagina2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina2.SuspendLayout()
        CType(Me.txtValor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtCdClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtDsClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPaginaPrincipal_TabPage2.SuspendLayout()
        CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina3.SuspendLayout()
        CType(Me.trgResumo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPaginaPrincipal_TabPage3.SuspendLayout()
        CType(Me.picPagina4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPagina4.SuspendLayout()
        CType(Me.tgrHistorico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtcdLocalizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtdsLocalizacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkTodosMeses
        '
        Me.chkTodosMeses.BackColor = System.Drawing.SystemColors.Control
        Me.chkTodosMeses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTodosMeses.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTodosMeses.HelpContextID = 5
        Me.chkTodosMeses.Location = New System.Drawing.Point(344, 50)
        Me.chkTodosMeses.Name = "chkTodosMeses"
        Me.chkTodosMeses.Size = New System.Drawing.Size(178, 18)
        Me.chkTodosMeses.TabIndex = 2
        Me.chkTodosMeses.Text = "Gerar p&ara Todos os Meses"
        Me.chkTodosMeses.UseVisualStyleBackColor = False
        '
        'mskAno
        '
        Me.mskAno.Alignment = SUControls.SUMaskAlignment.esq
        Me.mskAno.Caption = "Ano:"
        Me.mskAno.ConsiderNullAsZero = False
        Me.mskAno.DataType = SUControls.SUMaskDataType.Numerico
        Me.mskAno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAno.HelpContextID = 1
        Me.mskAno.KeyPreview = True
        Me.mskAno.Location = New System.Drawing.Point(48, 46)
        Me.mskAno.Mask = "####"
        Me.mskAno.Name = "mskAno"
        Me.mskAno.Scrollbars = SUControls.SUMaskScrollbars.Automatico
        Me.mskAno.Size = New System.Drawing.Size(79, 20)
        Me.mskAno.TabIndex = 0
        '
        'picPaginaPrincipal
        '
        Me.picPaginaPrincipal.Controls.Add(Me.picPaginaPrincipal_TabPage0)
        Me.picPaginaPrincipal.Controls.Add(Me.picPaginaPrincipal_TabPage1)
        Me.picPaginaPrincipal.Controls.Add(Me.picPaginaPrincipal_TabPage2)
        Me.picPaginaPrincipal.Controls.Add(Me.picPaginaPrincipal_TabPage3)
        Me.picPaginaPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPaginaPrincipal.ItemSize = New System.Drawing.Size(62, 20)
        Me.picPaginaPrincipal.Location = New System.Drawing.Point(8, 136)
        Me.picPaginaPrincipal.Multiline = True
        Me.picPaginaPrincipal.Name = "picPaginaPrincipal"
        Me.picPaginaPrincipal.SelectedIndex = 0
        Me.picPaginaPrincipal.ShowToolTips = True
        Me.picPaginaPrincipal.Size = New System.Drawing.Size(809, 297)
        Me.picPaginaPrincipal.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picPaginaPrincipal.Tab = CType(0, Short)
        Me.picPaginaPrincipal.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picPaginaPrincipal.TabIndex = 8
        Me.picPaginaPrincipal.TabMaxWidth = 0!
        Me.picPaginaPrincipal.TabStop = False
        '
        'picPaginaPrincipal_TabPage0
        '
        Me.picPaginaPrincipal_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picPaginaPrincipal_TabPage0.Controls.Add(Me.picPagina1)
        Me.picPaginaPrincipal_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPaginaPrincipal_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picPaginaPrincipal_TabPage0.Name = "picPaginaPrincipal_TabPage0"
        Me.picPaginaPrincipal_TabPage0.Size = New System.Drawing.Size(801, 269)
        Me.picPaginaPrincipal_TabPage0.TabIndex = 0
        Me.picPaginaPrincipal_TabPage0.Text = "Materiais"
        '
        'picPagina1
        '
        Me.picPagina1.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina1.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picPagina1.Controls.Add(Me.chkTodosMaterial)
        Me.picPagina1.Controls.Add(Me.txtQuantidade)
        Me.picPagina1.Controls.Add(Me.mskcdProduto)
        Me.picPagina1.Controls.Add(Me.txtDaProduto)
        Me.picPagina1.Controls.Add(Me.lblTipoAcesso)
        Me.picPagina1.Controls.Add(Me.Label14)
        Me.picPagina1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina1.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina1.Location = New System.Drawing.Point(4, 4)
        Me.picPagina1.Name = "picPagina1"
        Me.picPagina1.Size = New System.Drawing.Size(798, 263)
        Me.picPagina1.TabIndex = 19
        Me.picPagina1.TabStop = False
        '
        'chkTodosMaterial
        '
        Me.chkTodosMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.chkTodosMaterial.Enabled = False
        Me.chkTodosMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTodosMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTodosMaterial.HelpContextID = 505000005
        Me.chkTodosMaterial.Location = New System.Drawing.Point(76, 84)
        Me.chkTodosMaterial.Name = "chkTodosMaterial"
        Me.chkTodosMaterial.Size = New System.Drawing.Size(295, 18)
        Me.chkTodosMaterial.TabIndex = 9
        Me.chkTodosMaterial.Text = "Estabelecer Cota para todos os meses do ano"
        Me.chkTodosMaterial.UseVisualStyleBackColor = False
        Me.chkTodosMaterial.Visible = False
        '
        'txtQuantidade
        '
        Me.txtQuantidade.Alignment = SUControls.SUMaskAlignment.esq
        Me.txtQuantidade.Caption = "Quantidade:"
        Me.txtQuantidade.ConsiderNullAsZero = False
        Me.txtQuantidade.DataType = SUControls.SUMaskDataType.Numerico
        Me.txtQuantidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQuantidade.HelpContextID = 11
        Me.txtQuantidade.KeyPreview = True
        Me.txtQuantidade.Location = New System.Drawing.Point(8, 60)
        Me.txtQuantidade.Mask = "########0,00"
        Me.txtQuantidade.Name = "txtQuantidade"
        Me.txtQuantidade.Size = New System.Drawing.Size(178, 20)
        Me.txtQuantidade.TabIndex = 7
        Me.txtQuantidade.Tag = ""
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Alignment = SUControls.SUMaskAlignment.esq
        Me.mskcdProduto.Caption = "Material:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.Numerico
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 9
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(28, 12)
        Me.mskcdProduto.Mask = "##############"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.Automatico
        Me.mskcdProduto.Size = New System.Drawing.Size(164, 20)
        Me.mskcdProduto.TabIndex = 5
        '
        'txtDaProduto
        '
        Me.txtDaProduto.Caption = "Descrição:"
        Me.txtDaProduto.ConsiderNullAsZero = False
        Me.txtDaProduto.Enabled = False
        Me.txtDaProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDaProduto.HelpContextID = 103000010
        Me.txtDaProduto.KeyPreview = True
        Me.txtDaProduto.Location = New System.Drawing.Point(16, 36)
        Me.txtDaProduto.MaxLength = 40
        Me.txtDaProduto.Name = "txtDaProduto"
        Me.txtDaProduto.Size = New System.Drawing.Size(421, 20)
        Me.txtDaProduto.TabIndex = 6
        '
        'lblTipoAcesso
        '
        Me.lblTipoAcesso.BackColor = System.Drawing.SystemColors.Control
        Me.lblTipoAcesso.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.lblTipoAcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAcesso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAcesso.Location = New System.Drawing.Point(314, 12)
        Me.lblTipoAcesso.Name = "lblTipoAcesso"
        Me.lblTipoAcesso.Size = New System.Drawing.Size(177, 13)
        Me.lblTipoAcesso.TabIndex = 22
        Me.lblTipoAcesso.Text = "Código"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(242, 12)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(63, 13)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "Acesso por:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picPaginaPrincipal_TabPage1
        '
        Me.picPaginaPrincipal_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picPaginaPrincipal_TabPage1.Controls.Add(Me.picPagina2)
        Me.picPaginaPrincipal_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPaginaPrincipal_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picPaginaPrincipal_TabPage1.Name = "picPaginaPrincipal_TabPage1"
        Me.picPaginaPrincipal_TabPage1.Size = New System.Drawing.Size(801, 269)
        Me.picPaginaPrincipal_TabPage1.TabIndex = 1
        Me.picPaginaPrincipal_TabPage1.Text = "Classificação"
        '
        'picPagina2
        '
        Me.picPagina2.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina2.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picPagina2.Controls.Add(Me.chkTodosClassificacao)
        Me.picPagina2.Controls.Add(Me.txtValor)
        Me.picPagina2.Controls.Add(Me.TxtCdClassificacao)
        Me.picPagina2.Controls.Add(Me.TxtDsClassificacao)
        Me.picPagina2.Controls.Add(Me.lblReduzido2)
        Me.picPagina2.Controls.Add(Me.lblCodigoReduzido2)
        Me.picPagina2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina2.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina2.Location = New System.Drawing.Point(4, 4)
        Me.picPagina2.Name = "picPagina2"
        Me.picPagina2.Size = New System.Drawing.Size(798, 263)
        Me.picPagina2.TabIndex = 17
        Me.picPagina2.TabStop = False
        '
        'chkTodosClassificacao
        '
        Me.chkTodosClassificacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkTodosClassificacao.Enabled = False
        Me.chkTodosClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTodosClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTodosClassificacao.HelpContextID = 16
        Me.chkTodosClassificacao.Location = New System.Drawing.Point(76, 84)
        Me.chkTodosClassificacao.Name = "chkTodosClassificacao"
        Me.chkTodosClassificacao.Size = New System.Drawing.Size(295, 18)
        Me.chkTodosClassificacao.TabIndex = 13
        Me.chkTodosClassificacao.Text = "Estabelecer Cota para todos os meses do ano"
        Me.chkTodosClassificacao.UseVisualStyleBackColor = False
        Me.chkTodosClassificacao.Visible = False
        '
        'txtValor
        '
        Me.txtValor.Alignment = SUControls.SUMaskAlignment.esq
        Me.txtValor.Caption = "Valor:"
        Me.txtValor.ConsiderNullAsZero = False
        Me.txtValor.DataType = SUControls.SUMaskDataType.Numerico
        Me.txtValor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValor.HelpContextID = 15
        Me.txtValor.KeyPreview = True
        Me.txtValor.Location = New System.Drawing.Point(40, 60)
        Me.txtValor.Mask = "#######0,00"
        Me.txtValor.Name = "txtValor"
        Me.txtValor.Size = New System.Drawing.Size(146, 20)
        Me.txtValor.TabIndex = 12
        Me.txtValor.Tag = ""
        '
        'TxtCdClassificacao
        '
        Me.TxtCdClassificacao.Caption = "Classificação:"
        Me.TxtCdClassificacao.ConsiderNullAsZero = False
        Me.TxtCdClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtCdClassificacao.HelpButton = True
        Me.TxtCdClassificacao.HelpContextID = 13
        Me.TxtCdClassificacao.KeyPreview = True
        Me.TxtCdClassificacao.Location = New System.Drawing.Point(0, 12)
        Me.TxtCdClassificacao.MaxLength = 40
        Me.TxtCdClassificacao.Name = "TxtCdClassificacao"
        Me.TxtCdClassificacao.Size = New System.Drawing.Size(264, 20)
        Me.TxtCdClassificacao.TabIndex = 10
        '
        'TxtDsClassificacao
        '
        Me.TxtDsClassificacao.Caption = "Descrição:"
        Me.TxtDsClassificacao.ConsiderNullAsZero = False
        Me.TxtDsClassificacao.Enabled = False
        Me.TxtDsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TxtDsClassificacao.HelpContextID = 2
        Me.TxtDsClassificacao.KeyPreview = True
        Me.TxtDsClassificacao.Location = New System.Drawing.Point(16, 36)
        Me.TxtDsClassificacao.MaxLength = 40
        Me.TxtDsClassificacao.Name = "TxtDsClassificacao"
        Me.TxtDsClassificacao.Size = New System.Drawing.Size(421, 20)
        Me.TxtDsClassificacao.TabIndex = 11
        '
        'lblReduzido2
        '
        Me.lblReduzido2.BackColor = System.Drawing.SystemColors.Control
        Me.lblReduzido2.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.lblReduzido2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReduzido2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReduzido2.Location = New System.Drawing.Point(268, 12)
        Me.lblReduzido2.Name = "lblReduzido2"
        Me.lblReduzido2.Size = New System.Drawing.Size(65, 13)
        Me.lblReduzido2.TabIndex = 18
        Me.lblReduzido2.Text = "Reduzido:"
        Me.lblReduzido2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblReduzido2.Visible = False
        '
        'lblCodigoReduzido2
        '
        Me.lblCodigoReduzido2.BackColor = System.Drawing.Color.LightYellow
        Me.lblCodigoReduzido2.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.lblCodigoReduzido2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoReduzido2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCodigoReduzido2.Location = New System.Drawing.Point(336, 12)
        Me.lblCodigoReduzido2.Name = "lblCodigoReduzido2"
        Me.lblCodigoReduzido2.Size = New System.Drawing.Size(97, 13)
        Me.lblCodigoReduzido2.TabIndex = 20
        Me.lblCodigoReduzido2.Visible = False
        '
        'picPaginaPrincipal_TabPage2
        '
        Me.picPaginaPrincipal_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.picPaginaPrincipal_TabPage2.Controls.Add(Me.picPagina3)
        Me.picPaginaPrincipal_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPaginaPrincipal_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.picPaginaPrincipal_TabPage2.Name = "picPaginaPrincipal_TabPage2"
        Me.picPaginaPrincipal_TabPage2.Size = New System.Drawing.Size(801, 269)
        Me.picPaginaPrincipal_TabPage2.TabIndex = 2
        Me.picPaginaPrincipal_TabPage2.Text = "Resumo"
        '
        'picPagina3
        '
        Me.picPagina3.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina3.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picPagina3.Controls.Add(Me.trgResumo)
        Me.picPagina3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina3.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina3.Location = New System.Drawing.Point(4, 8)
        Me.picPagina3.Name = "picPagina3"
        Me.picPagina3.Size = New System.Drawing.Size(798, 263)
        Me.picPagina3.TabIndex = 27
        Me.picPagina3.TabStop = False
        '
        'trgResumo
        '
        Me.trgResumo.AutoRedraw = True
        Me.trgResumo.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgResumo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgResumo.KeyPreview = True
        SUGridColumn8.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn8.Editable = True
        SUGridColumn8.Header = "Movto."
        SUGridColumn8.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn8.Length = 0
        SUGridColumn8.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn8.VListStyle = 0
        SUGridColumn8.Width = 6
        SUGridColumn8.ZeroIsValid = False
        SUGridColumn9.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn9.Header = "Órgão"
        SUGridColumn9.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn9.Length = 0
        SUGridColumn9.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn9.VListStyle = 0
        SUGridColumn9.Width = 12
        SUGridColumn9.ZeroIsValid = False
        SUGridColumn10.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn10.Header = "Descrição"
        SUGridColumn10.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn10.Length = 20
        SUGridColumn10.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn10.VListStyle = 0
        SUGridColumn10.Width = 30
        SUGridColumn10.ZeroIsValid = False
        SUGridColumn11.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn11.Header = "Tipo"
        SUGridColumn11.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn11.Length = 0
        SUGridColumn11.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn11.VListStyle = 0
        SUGridColumn11.Width = 12
        SUGridColumn11.ZeroIsValid = False
        SUGridColumn12.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn12.Header = "Descrição"
        SUGridColumn12.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn12.Length = 0
        SUGridColumn12.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn12.VListStyle = 0
        SUGridColumn12.Width = 30
        SUGridColumn12.ZeroIsValid = False
        SUGridColumn13.Alignment = SUControls.SUGridAlignment.aeCentralizada
        SUGridColumn13.Header = "Cota"
        SUGridColumn13.HeaderAlign = SUControls.SUGridAlignment.aeCentralizada
        SUGridColumn13.Length = 0
        SUGridColumn13.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn13.VListStyle = 0
        SUGridColumn13.ZeroIsValid = False
        SUGridColumn14.Alignment = SUControls.SUGridAlignment.aeCentralizada
        SUGridColumn14.Header = "Consumido"
        SUGridColumn14.HeaderAlign = SUControls.SUGridAlignment.aeCentralizada
        SUGridColumn14.Length = 0
        SUGridColumn14.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn14.VListStyle = 0
        SUGridColumn14.ZeroIsValid = False
        SUGridLayout4.Columns.Add(SUGridColumn8)
        SUGridLayout4.Columns.Add(SUGridColumn9)
        SUGridLayout4.Columns.Add(SUGridColumn10)
        SUGridLayout4.Columns.Add(SUGridColumn11)
        SUGridLayout4.Columns.Add(SUGridColumn12)
        SUGridLayout4.Columns.Add(SUGridColumn13)
        SUGridLayout4.Columns.Add(SUGridColumn14)
        Me.trgResumo.Layouts.Add(SUGridLayout4)
        Me.trgResumo.LineInsertType = SUControls.SUGridLineInsertType.aeAbaixoSelecionada
        Me.trgResumo.Location = New System.Drawing.Point(4, 6)
        Me.trgResumo.Name = "trgResumo"
        Me.trgResumo.RemoveEmptyRowOnExit = True
        Me.trgResumo.Size = New System.Drawing.Size(789, 250)
        Me.trgResumo.TabIndex = 28
        '
        'picPaginaPrincipal_TabPage3
        '
        Me.picPaginaPrincipal_TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.picPaginaPrincipal_TabPage3.Controls.Add(Me.picPagina4)
        Me.picPaginaPrincipal_TabPage3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPaginaPrincipal_TabPage3.Location = New System.Drawing.Point(4, 24)
        Me.picPaginaPrincipal_TabPage3.Name = "picPaginaPrincipal_TabPage3"
        Me.picPaginaPrincipal_TabPage3.Size = New System.Drawing.Size(801, 269)
        Me.picPaginaPrincipal_TabPage3.TabIndex = 3
        Me.picPaginaPrincipal_TabPage3.Text = "Histórico"
        '
        'picPagina4
        '
        Me.picPagina4.BackColor = System.Drawing.SystemColors.Control
        Me.picPagina4.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.picPagina4.Controls.Add(Me.chkSoHistorico)
        Me.picPagina4.Controls.Add(Me.chkSoMes)
        Me.picPagina4.Controls.Add(Me.tgrHistorico)
        Me.picPagina4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPagina4.ForeColor = System.Drawing.SystemColors.Control
        Me.picPagina4.Location = New System.Drawing.Point(4, 8)
        Me.picPagina4.Name = "picPagina4"
        Me.picPagina4.Size = New System.Drawing.Size(798, 263)
        Me.picPagina4.TabIndex = 29
        Me.picPagina4.TabStop = False
        '
        'chkSoHistorico
        '
        Me.chkSoHistorico.BackColor = System.Drawing.SystemColors.Control
        Me.chkSoHistorico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoHistorico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSoHistorico.HelpContextID = 17
        Me.chkSoHistorico.Location = New System.Drawing.Point(4, 4)
        Me.chkSoHistorico.Name = "chkSoHistorico"
        Me.chkSoHistorico.Size = New System.Drawing.Size(271, 18)
        Me.chkSoHistorico.TabIndex = 31
        Me.chkSoHistorico.Text = "Ao clicar em <Imprimir>, imprimir apenas o Histórico"
        Me.chkSoHistorico.UseVisualStyleBackColor = False
        '
        'chkSoMes
        '
        Me.chkSoMes.BackColor = System.Drawing.SystemColors.Control
        Me.chkSoMes.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSoMes.Checked = True
        Me.chkSoMes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSoMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSoMes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSoMes.HelpContextID = 17
        Me.chkSoMes.Location = New System.Drawing.Point(308, 4)
        Me.chkSoMes.Name = "chkSoMes"
        Me.chkSoMes.Size = New System.Drawing.Size(191, 18)
        Me.chkSoMes.TabIndex = 30
        Me.chkSoMes.Text = "Imprimir somente o Mês escolhido"
        Me.chkSoMes.UseVisualStyleBackColor = False
        '
        'tgrHistorico
        '
        Me.tgrHistorico.AutoRedraw = True
        Me.tgrHistorico.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.tgrHistorico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tgrHistorico.KeyPreview = True
        SUGridColumn29.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn29.Header = "Movimento"
        SUGridColumn29.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn29.Length = 12
        SUGridColumn29.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn29.VListStyle = 0
        SUGridColumn29.Width = 12
        SUGridColumn29.ZeroIsValid = False
        SUGridColumn30.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn30.Header = "Data"
        SUGridColumn30.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn30.Length = 12
        SUGridColumn30.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn30.VListStyle = 0
        SUGridColumn30.Width = 12
        SUGridColumn30.ZeroIsValid = False
        SUGridColumn31.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn31.Header = "Usuário"
        SUGridColumn31.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn31.Length = 12
        SUGridColumn31.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn31.VListStyle = 0
        SUGridColumn31.Width = 12
        SUGridColumn31.ZeroIsValid = False
        SUGridColumn32.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn32.Header = "Mês"
        SUGridColumn32.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn32.Length = 4
        SUGridColumn32.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn32.VListStyle = 0
        SUGridColumn32.Width = 4
        SUGridColumn32.ZeroIsValid = False
        SUGridColumn33.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn33.Header = "Tipo Controle"
        SUGridColumn33.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn33.Length = 15
        SUGridColumn33.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn33.VListStyle = 0
        SUGridColumn33.ZeroIsValid = False
        SUGridColumn34.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn34.Header = "Material"
        SUGridColumn34.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn34.Length = 20
        SUGridColumn34.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn34.VListStyle = 0
        SUGridColumn34.Width = 20
        SUGridColumn34.ZeroIsValid = False
        SUGridColumn35.Alignment = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn35.Header = "Alteração"
        SUGridColumn35.HeaderAlign = SUControls.SUGridAlignment.aeEsquerda
        SUGridColumn35.Length = 15
        SUGridColumn35.Scrollbar = SUControls.SUGridScrollBar.aeNormal
        SUGridColumn35.VListStyle = 0
        SUGridColumn35.ZeroIsValid = False
        SUGridLayout5.Columns.Add(SUGridColumn29)
        SUGridLayout5.Columns.Add(SUGridColumn30)
        SUGridLayout5.Columns.Add(SUGridColumn31)
        SUGridLayout5.Columns.Add(SUGridColumn32)
        SUGridLayout5.Columns.Add(SUGridColumn33)
        SUGridLayout5.Columns.Add(SUGridColumn34)
        SUGridLayout5.Columns.Add(SUGridColumn35)
        Me.tgrHistorico.Layouts.Add(SUGridLayout5)
        Me.tgrHistorico.LineInsertType = SUControls.SUGridLineInsertType.aeAbaixoSelecionada
        Me.tgrHistorico.Location = New System.Drawing.Point(4, 24)
        Me.tgrHistorico.Name = "tgrHistorico"
        Me.tgrHistorico.RemoveEmptyRowOnExit = True
        Me.tgrHistorico.Size = New System.Drawing.Size(789, 232)
        Me.tgrHistorico.TabIndex = 32
        '
        'cboMes
        '
        Me.cboMes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMes.HelpContextID = 3
        Me.cboMes.Location = New System.Drawing.Point(176, 46)
        Me.cboMes.Name = "cboMes"
        Me.cboMes.Size = New System.Drawing.Size(145, 21)
        Me.cboMes.Style = VBLibrary.VBRUN.ComboBoxConstants.ddlDropDownList
        Me.cboMes.TabIndex = 1
        '
        'txtcdLocalizacao
        '
        Me.txtcdLocalizacao.Caption = "Órgão:"
        Me.txtcdLocalizacao.ConsiderNullAsZero = False
        Me.txtcdLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtcdLocalizacao.HelpButton = True
        Me.txtcdLocalizacao.HelpContextID = 7
        Me.txtcdLocalizacao.KeyPreview = True
        Me.txtcdLocalizacao.Location = New System.Drawing.Point(40, 71)
        Me.txtcdLocalizacao.MaxLength = 40
        Me.txtcdLocalizacao.Name = "txtcdLocalizacao"
        Me.txtcdLocalizacao.Size = New System.Drawing.Size(228, 20)
        Me.txtcdLocalizacao.TabIndex = 3
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.alTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton2.AccessKey = "G"
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = False
        SUButtonBarButton2.Text = "Grava"
        SUButtonBarButton3.AccessKey = "I"
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Enabled = False
        SUButtonBarButton3.Text = "Imprime"
        SUButtonBarButton4.AccessKey = "L"
        SUButtonBarButton4.CausesValidation = False
        SUButtonBarButton4.Default = True
        SUButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(821, 39)
        Me.sbbButtonBar.TabIndex = 26
        '
        'txtdsLocalizacao
        '
        Me.txtdsLocalizacao.Caption = "Descrição:"
        Me.txtdsLocalizacao.ConsiderNullAsZero = False
        Me.txtdsLocalizacao.Enabled = False
        Me.txtdsLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtdsLocalizacao.HelpContextID = 103000010
        Me.txtdsLocalizacao.KeyPreview = True
        Me.txtdsLocalizacao.Location = New System.Drawing.Point(20, 95)
        Me.txtdsLocalizacao.MaxLength = 40
        Me.txtdsLocalizacao.Name = "txtdsLocalizacao"
        Me.txtdsLocalizacao.Size = New System.Drawing.Size(421, 20)
        Me.txtdsLocalizacao.TabIndex = 4
        '
        'lblControleClasse
        '
        Me.lblControleClasse.BackColor = System.Drawing.Color.Black
        Me.lblControleClasse.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.lblControleClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblControleClasse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblControleClasse.Location = New System.Drawing.Point(0, 119)
        Me.lblControleClasse.Name = "lblControleClasse"
        Me.lblControleClasse.Size = New System.Drawing.Size(45, 17)
        Me.lblControleClasse.TabIndex = 21
        Me.lblControleClasse.Text = "Nenhum"
        Me.lblControleClasse.Visible = False
        '
        'lblControleMaterial
        '
        Me.lblControleMaterial.BackColor = System.Drawing.Color.Black
        Me.lblControleMaterial.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.lblControleMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblControleMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblControleMaterial.Location = New System.Drawing.Point(0, 107)
        Me.lblControleMaterial.Name = "lblControleMaterial"
        Me.lblControleMaterial.Size = New System.Drawing.Size(45, 17)
        Me.lblControleMaterial.TabIndex = 24
        Me.lblControleMaterial.Text = "Nenhum"
        Me.lblControleMaterial.Visible = False
        '
        'lblMensagem
        '
        Me.lblMensagem.BackColor = System.Drawing.Color.Black
        Me.lblMensagem.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.lblMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMensagem.Location = New System.Drawing.Point(80, 119)
        Me.lblMensagem.Name = "lblMensagem"
        Me.lblMensagem.Size = New System.Drawing.Size(361, 17)
        Me.lblMensagem.TabIndex = 25
        Me.lblMensagem.Text = "Ano:"
        '
        'lblReduzido
        '
        Me.lblReduzido.BackColor = System.Drawing.SystemColors.Control
        Me.lblReduzido.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.lblReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReduzido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReduzido.Location = New System.Drawing.Point(268, 73)
        Me.lblReduzido.Name = "lblReduzido"
        Me.lblReduzido.Size = New System.Drawing.Size(65, 13)
        Me.lblReduzido.TabIndex = 16
        Me.lblReduzido.Text = "Reduzido:"
        Me.lblReduzido.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblReduzido.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(140, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 17)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Mês:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCodigoReduzido
        '
        Me.lblCodigoReduzido.BackColor = System.Drawing.Color.LightYellow
        Me.lblCodigoReduzido.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.lblCodigoReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigoReduzido.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCodigoReduzido.Location = New System.Drawing.Point(336, 73)
        Me.lblCodigoReduzido.Name = "lblCodigoReduzido"
        Me.lblCodigoReduzido.Size = New System.Drawing.Size(97, 13)
        Me.lblCodigoReduzido.TabIndex = 15
        Me.lblCodigoReduzido.Visible = False
        '
        'frmCotasConsumo
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(821, 440)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkTodosMeses)
        Me.Controls.Add(Me.mskAno)
        Me.Controls.Add(Me.picPaginaPrincipal)
        Me.Controls.Add(Me.cboMes)
        Me.Controls.Add(Me.txtcdLocalizacao)
        Me.Controls.Add(Me.txtdsLocalizacao)
        Me.Controls.Add(Me.lblControleClasse)
        Me.Controls.Add(Me.lblControleMaterial)
        Me.Controls.Add(Me.lblMensagem)
        Me.Controls.Add(Me.lblReduzido)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblCodigoReduzido)
        Me.HelpContextID = 103010000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(584, 179)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmCotasConsumo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Cotas de Consumo"
        CType(Me.mskAno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPaginaPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPaginaPrincipal.ResumeLayout(False)
        Me.picPaginaPrincipal_TabPage0.ResumeLayout(False)
        CType(Me.picPagina1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina1.ResumeLayout(False)
        Me.picPagina1.PerformLayout()
        CType(Me.txtQuantidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDaProduto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPaginaPrincipal_TabPage1.ResumeLayout(False)
        CType(Me.picPagina2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina2.ResumeLayout(False)
        CType(Me.txtValor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtCdClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtDsClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPaginaPrincipal_TabPage2.ResumeLayout(False)
        CType(Me.picPagina3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina3.ResumeLayout(False)
        CType(Me.trgResumo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPaginaPrincipal_TabPage3.ResumeLayout(False)
        CType(Me.picPagina4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPagina4.ResumeLayout(False)
        CType(Me.tgrHistorico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtcdLocalizacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtdsLocalizacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkTodosMeses As SUControls.SUCheckBox
    Public WithEvents mskAno As SUControls.SUMask
    Public WithEvents picPaginaPrincipal As SUControls.SUTab
    Public WithEvents picPaginaPrincipal_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picPagina1 As SUControls.SUPictureBox
    Public WithEvents chkTodosMaterial As SUControls.SUCheckBox
    Public WithEvents txtQuantidade As SUControls.SUMask
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents txtDaProduto As SUControls.SUMask
    Public WithEvents lblTipoAcesso As SUControls.SULabel
    Public WithEvents Label14 As SUControls.SULabel
    Public WithEvents picPaginaPrincipal_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picPagina2 As SUControls.SUPictureBox
    Public WithEvents chkTodosClassificacao As SUControls.SUCheckBox
    Public WithEvents txtValor As SUControls.SUMask
    Public WithEvents TxtCdClassificacao As SUControls.SUMask
    Public WithEvents TxtDsClassificacao As SUControls.SUMask
    Public WithEvents lblReduzido2 As SUControls.SULabel
    Public WithEvents lblCodigoReduzido2 As SUControls.SULabel
    Public WithEvents picPaginaPrincipal_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents picPagina3 As SUControls.SUPictureBox
    Public WithEvents trgResumo As SUControls.SUGrid
    Public trgResumo_L01 As SUControls.SUGridLayout
    Public trgResumo_L01C01 As SUControls.SUGridColumn
    Public trgResumo_L01C02 As SUControls.SUGridColumn
    Public trgResumo_L01C03 As SUControls.SUGridColumn
    Public trgResumo_L01C04 As SUControls.SUGridColumn
    Public trgResumo_L01C05 As SUControls.SUGridColumn
    Public trgResumo_L01C06 As SUControls.SUGridColumn
    Public trgResumo_L01C07 As SUControls.SUGridColumn
    Public WithEvents picPaginaPrincipal_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents picPagina4 As SUControls.SUPictureBox
    Public WithEvents chkSoHistorico As SUControls.SUCheckBox
    Public WithEvents chkSoMes As SUControls.SUCheckBox
    Public WithEvents tgrHistorico As SUControls.SUGrid
    Public tgrHistorico_L01 As SUControls.SUGridLayout
    Public tgrHistorico_L01C01 As SUControls.SUGridColumn
    Public tgrHistorico_L01C02 As SUControls.SUGridColumn
    Public tgrHistorico_L01C03 As SUControls.SUGridColumn
    Public tgrHistorico_L01C04 As SUControls.SUGridColumn
    Public tgrHistorico_L01C05 As SUControls.SUGridColumn
    Public tgrHistorico_L01C06 As SUControls.SUGridColumn
    Public tgrHistorico_L01C07 As SUControls.SUGridColumn
    Public WithEvents cboMes As SUControls.SUComboBox
    Public WithEvents txtcdLocalizacao As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents txtdsLocalizacao As SUControls.SUMask
    Public WithEvents lblControleClasse As SUControls.SULabel
    Public WithEvents lblControleMaterial As SUControls.SULabel
    Public WithEvents lblMensagem As SUControls.SULabel
    Public WithEvents lblReduzido As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
    Public WithEvents lblCodigoReduzido As SUControls.SULabel
End Class
