<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDoacao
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Ele pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
		Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
		Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
		Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
		Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
		Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
		Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
		Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
		Dim SuButtonBarButton5 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDoacao))
		Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
		Me.chkAplicacaoImediata = New SUControls.SUCheckBox()
		Me.txtVlNota = New SUControls.SUMask()
		Me.trgMaterial = New SUControls.SUGrid()
		Me.txtnrSerie = New SUControls.SUMask()
		Me.msknrNota = New SUControls.SUMask()
		Me.picResto = New SUControls.SUPictureBox()
		Me.txtvlCustoUnitario = New SUControls.SUMask()
		Me.txtsgUnidade = New SUControls.SUMask()
		Me.mskcdMaterial = New SUControls.SUMask()
		Me.txtvlCustoMedio = New SUControls.SUMask()
		Me.txtqtdeMaterial = New SUControls.SUMask()
		Me.txtrecebefoco = New SUControls.SUMask()
		Me.mskdtEmissao = New SUControls.SUMask()
		Me.mskdtMovimento = New SUControls.SUMask()
		Me.sbbButtonBar = New SUControls.SUButtonBar()
		Me.mskcdAlmoxarifado = New SUControls.SUMask()
		Me.mskcdFornecedor = New SUControls.SUMask()
		Me.mskcdCFOP = New SUControls.SUMask()
		Me.mskcdProjeto = New SUControls.SUMask()
		Me.mskcdLocalReduzido = New SUControls.SUMask()
		Me.txtnrRequisicao = New SUControls.SUMask()
		Me.txtnrRecibo = New SUControls.SUMask()
		Me.mskNrOrdem = New SUControls.SUMask()
		Me.lbldsProjeto = New SUControls.SULabel()
		Me.lbldsLocal = New SUControls.SULabel()
		Me.cmdCadFornecedor = New SUControls.SUFocuslessButton()
		CType(Me.txtVlNota, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.picResto, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.picResto.SuspendLayout()
		CType(Me.txtvlCustoUnitario, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtsgUnidade, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtrecebefoco, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtnrRecibo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskNrOrdem, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'chkAplicacaoImediata
		'
		Me.chkAplicacaoImediata.BackColor = System.Drawing.SystemColors.Control
		Me.chkAplicacaoImediata.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.chkAplicacaoImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkAplicacaoImediata.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkAplicacaoImediata.HelpContextID = 12
		Me.chkAplicacaoImediata.Location = New System.Drawing.Point(20, 316)
		Me.chkAplicacaoImediata.Name = "chkAplicacaoImediata"
		Me.chkAplicacaoImediata.Size = New System.Drawing.Size(127, 18)
		Me.chkAplicacaoImediata.TabIndex = 11
		Me.chkAplicacaoImediata.Text = "Aplicação I&mediata:"
		Me.chkAplicacaoImediata.UseVisualStyleBackColor = False
		'
		'txtVlNota
		'
		Me.txtVlNota.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.txtVlNota.Caption = "Valor Total :"
		Me.txtVlNota.ConsiderNullAsZero = False
		Me.txtVlNota.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.txtVlNota.Enabled = False
		Me.txtVlNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtVlNota.HelpContextID = 10
		Me.txtVlNota.KeyPreview = True
		Me.txtVlNota.Location = New System.Drawing.Point(578, 316)
		Me.txtVlNota.Mask = "#########0,00"
		Me.txtVlNota.Name = "txtVlNota"
		Me.txtVlNota.Size = New System.Drawing.Size(178, 20)
		Me.txtVlNota.TabIndex = 12
		Me.txtVlNota.Tag = "N 8, 4"
		Me.txtVlNota.ThousandDelimiter = True
		'
		'trgMaterial
		'
		Me.trgMaterial.AutoRedraw = True
		Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
		Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.trgMaterial.HelpContextID = 510
		Me.trgMaterial.KeyPreview = True
		SuGridColumn1.Alignment = SUControls.SUGridAlignment.TextoAlinhadoCentro
		SuGridColumn1.Header = "Código"
		SuGridColumn1.HeaderAlign = SUControls.SUGridAlignment.TextoAlinhadoCentro
		SuGridColumn1.Length = 9
		SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.SUGridSemBarraRolagem
		SuGridColumn1.VListStyle = 0
		SuGridColumn1.Width = 9
		SuGridColumn1.ZeroIsValid = False
		SuGridColumn2.Alignment = SUControls.SUGridAlignment.TextoAlinhadoEsquerda
		SuGridColumn2.Header = "Descrição do Material"
		SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.TextoAlinhadoEsquerda
		SuGridColumn2.Length = 60
		SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.SUGridSemBarraRolagem
		SuGridColumn2.VListStyle = 0
		SuGridColumn2.Width = 60
		SuGridColumn2.ZeroIsValid = False
		SuGridColumn3.Alignment = SUControls.SUGridAlignment.TextoAlinhadoEsquerda
		SuGridColumn3.ColumnType = SUControls.SUGridColumnType.Texto
		SuGridColumn3.Header = "Unid."
		SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.TextoAlinhadoEsquerda
		SuGridColumn3.Length = 0
		SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.SUGridSemBarraRolagem
		SuGridColumn3.VListStyle = 0
		SuGridColumn3.Width = 5
		SuGridColumn3.ZeroIsValid = False
		SuGridColumn4.Alignment = SUControls.SUGridAlignment.TextoAlinhadoCentro
		SuGridColumn4.Header = "Quantidade"
		SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.TextoAlinhadoCentro
		SuGridColumn4.Length = 0
		SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.SUGridSemBarraRolagem
		SuGridColumn4.VListStyle = 0
		SuGridColumn4.Width = 14
		SuGridColumn4.ZeroIsValid = False
		SuGridColumn5.Alignment = SUControls.SUGridAlignment.TextoAlinhadoCentro
		SuGridColumn5.Header = "Valor Unitário"
		SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.TextoAlinhadoCentro
		SuGridColumn5.Length = 0
		SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.SUGridSemBarraRolagem
		SuGridColumn5.VListStyle = 0
		SuGridColumn5.Width = 13
		SuGridColumn5.ZeroIsValid = False
		SuGridColumn6.Alignment = SUControls.SUGridAlignment.TextoAlinhadoCentro
		SuGridColumn6.Header = "Valor do Item"
		SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.TextoAlinhadoCentro
		SuGridColumn6.Length = 0
		SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.SUGridSemBarraRolagem
		SuGridColumn6.VListStyle = 0
		SuGridColumn6.ZeroIsValid = False
		SuGridLayout1.Columns.Add(SuGridColumn1)
		SuGridLayout1.Columns.Add(SuGridColumn2)
		SuGridLayout1.Columns.Add(SuGridColumn3)
		SuGridLayout1.Columns.Add(SuGridColumn4)
		SuGridLayout1.Columns.Add(SuGridColumn5)
		SuGridLayout1.Columns.Add(SuGridColumn6)
		Me.trgMaterial.Layouts.Add(SuGridLayout1)
		Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.InserirFim
		Me.trgMaterial.Location = New System.Drawing.Point(4, 187)
		Me.trgMaterial.Name = "trgMaterial"
		Me.trgMaterial.RemoveEmptyRowOnExit = True
		Me.trgMaterial.Size = New System.Drawing.Size(755, 124)
		Me.trgMaterial.TabIndex = 13
		'
		'txtnrSerie
		'
		Me.txtnrSerie.Caption = "Série:"
		Me.txtnrSerie.ConsiderNullAsZero = False
		Me.txtnrSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtnrSerie.HelpButton = True
		Me.txtnrSerie.HelpContextID = 5
		Me.txtnrSerie.KeyPreview = True
		Me.txtnrSerie.Location = New System.Drawing.Point(245, 88)
		Me.txtnrSerie.MaxLength = 5
		Me.txtnrSerie.Name = "txtnrSerie"
		Me.txtnrSerie.Size = New System.Drawing.Size(107, 20)
		Me.txtnrSerie.TabIndex = 6
		'
		'msknrNota
		'
		Me.msknrNota.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.msknrNota.Caption = "Número da Nota:"
		Me.msknrNota.ConsiderNullAsZero = False
		Me.msknrNota.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.msknrNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.msknrNota.HelpButton = True
		Me.msknrNota.HelpContextID = 4
		Me.msknrNota.KeyPreview = True
		Me.msknrNota.Location = New System.Drawing.Point(12, 87)
		Me.msknrNota.Mask = "###############"
		Me.msknrNota.Name = "msknrNota"
		Me.msknrNota.Scrollbars = SUControls.SUMaskScrollbars.msk_Inexistente
		Me.msknrNota.Size = New System.Drawing.Size(229, 20)
		Me.msknrNota.TabIndex = 5
		'
		'picResto
		'
		Me.picResto.BackColor = System.Drawing.SystemColors.Control
		Me.picResto.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
		Me.picResto.Controls.Add(Me.txtvlCustoUnitario)
		Me.picResto.Controls.Add(Me.txtsgUnidade)
		Me.picResto.Controls.Add(Me.mskcdMaterial)
		Me.picResto.Controls.Add(Me.txtvlCustoMedio)
		Me.picResto.Controls.Add(Me.txtqtdeMaterial)
		Me.picResto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.picResto.ForeColor = System.Drawing.SystemColors.Control
		Me.picResto.Location = New System.Drawing.Point(0, 111)
		Me.picResto.Name = "picResto"
		Me.picResto.Size = New System.Drawing.Size(761, 200)
		Me.picResto.TabIndex = 9
		'
		'txtvlCustoUnitario
		'
		Me.txtvlCustoUnitario.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.txtvlCustoUnitario.Caption = "Custo Unitário:"
		Me.txtvlCustoUnitario.ConsiderNullAsZero = False
		Me.txtvlCustoUnitario.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.txtvlCustoUnitario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtvlCustoUnitario.HelpContextID = 10
		Me.txtvlCustoUnitario.KeyPreview = True
		Me.txtvlCustoUnitario.Location = New System.Drawing.Point(24, 52)
		Me.txtvlCustoUnitario.Mask = "########0,0000"
		Me.txtvlCustoUnitario.Name = "txtvlCustoUnitario"
		Me.txtvlCustoUnitario.Size = New System.Drawing.Size(190, 20)
		Me.txtvlCustoUnitario.TabIndex = 3
		Me.txtvlCustoUnitario.Tag = "N 8, 4"
		'
		'txtsgUnidade
		'
		Me.txtsgUnidade.Caption = "Unidade:"
		Me.txtsgUnidade.ConsiderNullAsZero = False
		Me.txtsgUnidade.Enabled = False
		Me.txtsgUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtsgUnidade.HelpContextID = 8
		Me.txtsgUnidade.KeyPreview = True
		Me.txtsgUnidade.Location = New System.Drawing.Point(628, 2)
		Me.txtsgUnidade.MaxLength = 32767
		Me.txtsgUnidade.Name = "txtsgUnidade"
		Me.txtsgUnidade.Size = New System.Drawing.Size(90, 20)
		Me.txtsgUnidade.TabIndex = 1
		'
		'mskcdMaterial
		'
		Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.mskcdMaterial.Caption = "Material:"
		Me.mskcdMaterial.ConsiderNullAsZero = False
		Me.mskcdMaterial.DescriptionLength = 27
		Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskcdMaterial.HelpButton = True
		Me.mskcdMaterial.HelpContextID = 7
		Me.mskcdMaterial.KeyPreview = True
		Me.mskcdMaterial.Location = New System.Drawing.Point(56, 3)
		Me.mskcdMaterial.MaxLength = 14
		Me.mskcdMaterial.Name = "mskcdMaterial"
		Me.mskcdMaterial.RejectedCharacters = "!""#$%&'()*+,-./:;<=>?@[\]^_`{|}~"
		Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.msk_Inexistente
		Me.mskcdMaterial.Size = New System.Drawing.Size(481, 20)
		Me.mskcdMaterial.TabIndex = 0
		'
		'txtvlCustoMedio
		'
		Me.txtvlCustoMedio.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.txtvlCustoMedio.Caption = "Custo Médio:"
		Me.txtvlCustoMedio.ConsiderNullAsZero = False
		Me.txtvlCustoMedio.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.txtvlCustoMedio.Enabled = False
		Me.txtvlCustoMedio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtvlCustoMedio.HelpContextID = 11
		Me.txtvlCustoMedio.KeyPreview = True
		Me.txtvlCustoMedio.Location = New System.Drawing.Point(572, 50)
		Me.txtvlCustoMedio.Mask = "######0,0000"
		Me.txtvlCustoMedio.Name = "txtvlCustoMedio"
		Me.txtvlCustoMedio.Size = New System.Drawing.Size(182, 20)
		Me.txtvlCustoMedio.TabIndex = 4
		Me.txtvlCustoMedio.Tag = "N 6, 4"
		'
		'txtqtdeMaterial
		'
		Me.txtqtdeMaterial.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.txtqtdeMaterial.Caption = "Quantidade:"
		Me.txtqtdeMaterial.ConsiderNullAsZero = False
		Me.txtqtdeMaterial.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.txtqtdeMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtqtdeMaterial.HelpContextID = 9
		Me.txtqtdeMaterial.KeyPreview = True
		Me.txtqtdeMaterial.Location = New System.Drawing.Point(36, 28)
		Me.txtqtdeMaterial.Mask = "########0,00"
		Me.txtqtdeMaterial.Name = "txtqtdeMaterial"
		Me.txtqtdeMaterial.Size = New System.Drawing.Size(178, 20)
		Me.txtqtdeMaterial.TabIndex = 2
		Me.txtqtdeMaterial.Tag = "N 8, 2"
		'
		'txtrecebefoco
		'
		Me.txtrecebefoco.ConsiderNullAsZero = False
		Me.txtrecebefoco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtrecebefoco.KeyPreview = True
		Me.txtrecebefoco.Location = New System.Drawing.Point(500, 488)
		Me.txtrecebefoco.MaxLength = 32767
		Me.txtrecebefoco.Name = "txtrecebefoco"
		Me.txtrecebefoco.Size = New System.Drawing.Size(110, 20)
		Me.txtrecebefoco.TabIndex = 21
		Me.txtrecebefoco.Text = "Text1"
		'
		'mskdtEmissao
		'
		Me.mskdtEmissao.Caption = "Emissão:"
		Me.mskdtEmissao.ConsiderNullAsZero = False
		Me.mskdtEmissao.DataType = SUControls.SUMaskDataType.msk_Data
		Me.mskdtEmissao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskdtEmissao.HelpContextID = 6
		Me.mskdtEmissao.KeyPreview = True
		Me.mskdtEmissao.Location = New System.Drawing.Point(628, 87)
		Me.mskdtEmissao.Mask = "DD/MM/YYYY"
		Me.mskdtEmissao.Name = "mskdtEmissao"
		Me.mskdtEmissao.Scrollbars = SUControls.SUMaskScrollbars.msk_Inexistente
		Me.mskdtEmissao.Size = New System.Drawing.Size(126, 20)
		Me.mskdtEmissao.TabIndex = 8
		'
		'mskdtMovimento
		'
		Me.mskdtMovimento.Caption = "Movimento:"
		Me.mskdtMovimento.ConsiderNullAsZero = False
		Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.msk_Data
		Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskdtMovimento.HelpContextID = 2
		Me.mskdtMovimento.KeyPreview = True
		Me.mskdtMovimento.Location = New System.Drawing.Point(624, 44)
		Me.mskdtMovimento.Mask = "DD/MM/YYYY"
		Me.mskdtMovimento.Name = "mskdtMovimento"
		Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.msk_Inexistente
		Me.mskdtMovimento.Size = New System.Drawing.Size(130, 20)
		Me.mskdtMovimento.TabIndex = 3
		'
		'sbbButtonBar
		'
		Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
		Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
		SuButtonBarButton1.AccessKey = "G"
		SuButtonBarButton1.Default = True
		SuButtonBarButton1.Enabled = False
		SuButtonBarButton1.Text = "Grava"
		SuButtonBarButton5.AccessKey = "E"
		SuButtonBarButton5.CausesValidation = False
		SuButtonBarButton5.Enabled = False
		SuButtonBarButton5.Picture = CType(resources.GetObject("SuButtonBarButton5.Picture"), System.Drawing.Image)
		SuButtonBarButton5.Text = "Estorna"
		SuButtonBarButton4.AccessKey = "L"
		SuButtonBarButton4.CausesValidation = False
		SuButtonBarButton4.Default = True
		SuButtonBarButton4.Text = "Limpa"
		Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
		Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
		Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
		Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
		Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sbbButtonBar.KeyPreview = True
		Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
		Me.sbbButtonBar.Name = "sbbButtonBar"
		Me.sbbButtonBar.Size = New System.Drawing.Size(768, 39)
		Me.sbbButtonBar.TabIndex = 0
		'
		'mskcdAlmoxarifado
		'
		Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
		Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
		Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.mskcdAlmoxarifado.DescriptionLength = 17
		Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskcdAlmoxarifado.HelpButton = True
		Me.mskcdAlmoxarifado.HelpContextID = 1
		Me.mskcdAlmoxarifado.KeyPreview = True
		Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(32, 44)
		Me.mskcdAlmoxarifado.Mask = "####"
		Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
		Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.msk_Inexistente
		Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(335, 20)
		Me.mskcdAlmoxarifado.TabIndex = 1
		'
		'mskcdFornecedor
		'
		Me.mskcdFornecedor.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.mskcdFornecedor.Caption = "Fornecedor:"
		Me.mskcdFornecedor.ConsiderNullAsZero = False
		Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.mskcdFornecedor.DescriptionLength = 40
		Me.mskcdFornecedor.DescriptionSpace = 250
		Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskcdFornecedor.HelpButton = True
		Me.mskcdFornecedor.HelpContextID = 3
		Me.mskcdFornecedor.KeyPreview = True
		Me.mskcdFornecedor.Location = New System.Drawing.Point(36, 65)
		Me.mskcdFornecedor.Mask = "#####"
		Me.mskcdFornecedor.Name = "mskcdFornecedor"
		Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.msk_Inexistente
		Me.mskcdFornecedor.Size = New System.Drawing.Size(595, 20)
		Me.mskcdFornecedor.TabIndex = 4
		'
		'mskcdCFOP
		'
		Me.mskcdCFOP.Caption = "C.F.O.P:"
		Me.mskcdCFOP.ConsiderNullAsZero = False
		Me.mskcdCFOP.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.mskcdCFOP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskcdCFOP.HelpButton = True
		Me.mskcdCFOP.HelpContextID = 17
		Me.mskcdCFOP.KeyPreview = True
		Me.mskcdCFOP.Location = New System.Drawing.Point(356, 88)
		Me.mskcdCFOP.Mask = "####"
		Me.mskcdCFOP.Name = "mskcdCFOP"
		Me.mskcdCFOP.Scrollbars = SUControls.SUMaskScrollbars.msk_Inexistente
		Me.mskcdCFOP.Size = New System.Drawing.Size(102, 20)
		Me.mskcdCFOP.TabIndex = 7
		'
		'mskcdProjeto
		'
		Me.mskcdProjeto.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.mskcdProjeto.Caption = "Projeto:"
		Me.mskcdProjeto.ConsiderNullAsZero = False
		Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskcdProjeto.HelpButton = True
		Me.mskcdProjeto.HelpContextID = 15
		Me.mskcdProjeto.KeyPreview = True
		Me.mskcdProjeto.Location = New System.Drawing.Point(80, 400)
		Me.mskcdProjeto.Mask = "####"
		Me.mskcdProjeto.Name = "mskcdProjeto"
		Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.msk_Inexistente
		Me.mskcdProjeto.Size = New System.Drawing.Size(104, 20)
		Me.mskcdProjeto.TabIndex = 15
		'
		'mskcdLocalReduzido
		'
		Me.mskcdLocalReduzido.Alignment = SUControls.SUMaskAlignment.msk_Right
		Me.mskcdLocalReduzido.Caption = "Órgão Requisitante:"
		Me.mskcdLocalReduzido.ConsiderNullAsZero = False
		Me.mskcdLocalReduzido.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.mskcdLocalReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskcdLocalReduzido.HelpButton = True
		Me.mskcdLocalReduzido.HelpContextID = 14
		Me.mskcdLocalReduzido.KeyPreview = True
		Me.mskcdLocalReduzido.Location = New System.Drawing.Point(20, 376)
		Me.mskcdLocalReduzido.Mask = "#######"
		Me.mskcdLocalReduzido.Name = "mskcdLocalReduzido"
		Me.mskcdLocalReduzido.Scrollbars = SUControls.SUMaskScrollbars.msk_Inexistente
		Me.mskcdLocalReduzido.Size = New System.Drawing.Size(188, 20)
		Me.mskcdLocalReduzido.TabIndex = 14
		'
		'txtnrRequisicao
		'
		Me.txtnrRequisicao.Caption = "Número da Requisição:"
		Me.txtnrRequisicao.ConsiderNullAsZero = False
		Me.txtnrRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtnrRequisicao.HelpButton = True
		Me.txtnrRequisicao.HelpContextID = 13
		Me.txtnrRequisicao.KeyPreview = True
		Me.txtnrRequisicao.Location = New System.Drawing.Point(4, 352)
		Me.txtnrRequisicao.MaxLength = 15
		Me.txtnrRequisicao.Name = "txtnrRequisicao"
		Me.txtnrRequisicao.Size = New System.Drawing.Size(300, 20)
		Me.txtnrRequisicao.TabIndex = 13
		'
		'txtnrRecibo
		'
		Me.txtnrRecibo.Caption = "Recibo de Entrega:"
		Me.txtnrRecibo.ConsiderNullAsZero = False
		Me.txtnrRecibo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtnrRecibo.HelpContextID = 16
		Me.txtnrRecibo.KeyPreview = True
		Me.txtnrRecibo.Location = New System.Drawing.Point(404, 352)
		Me.txtnrRecibo.MaxLength = 15
		Me.txtnrRecibo.Name = "txtnrRecibo"
		Me.txtnrRecibo.Size = New System.Drawing.Size(231, 20)
		Me.txtnrRecibo.TabIndex = 19
		'
		'mskNrOrdem
		'
		Me.mskNrOrdem.Caption = "Nr. Ordem:"
		Me.mskNrOrdem.ConsiderNullAsZero = False
		Me.mskNrOrdem.DataType = SUControls.SUMaskDataType.msk_Numerico
		Me.mskNrOrdem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskNrOrdem.HelpButton = True
		Me.mskNrOrdem.HelpContextID = 18
		Me.mskNrOrdem.KeyPreview = True
		Me.mskNrOrdem.Location = New System.Drawing.Point(376, 44)
		Me.mskNrOrdem.Mask = "####0"
		Me.mskNrOrdem.Name = "mskNrOrdem"
		Me.mskNrOrdem.Size = New System.Drawing.Size(123, 20)
		Me.mskNrOrdem.TabIndex = 2
		Me.mskNrOrdem.Visible = False
		'
		'lbldsProjeto
		'
		Me.lbldsProjeto.BackColor = System.Drawing.Color.Blue
		Me.lbldsProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbldsProjeto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbldsProjeto.Location = New System.Drawing.Point(188, 404)
		Me.lbldsProjeto.Name = "lbldsProjeto"
		Me.lbldsProjeto.Size = New System.Drawing.Size(446, 13)
		Me.lbldsProjeto.TabIndex = 24
		'
		'lbldsLocal
		'
		Me.lbldsLocal.BackColor = System.Drawing.Color.Blue
		Me.lbldsLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbldsLocal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lbldsLocal.Location = New System.Drawing.Point(212, 380)
		Me.lbldsLocal.Name = "lbldsLocal"
		Me.lbldsLocal.Size = New System.Drawing.Size(422, 13)
		Me.lbldsLocal.TabIndex = 23
		'
		'cmdCadFornecedor
		'
		Me.cmdCadFornecedor.BackColor = System.Drawing.SystemColors.ButtonFace
		Me.cmdCadFornecedor.FlatAppearance.BorderSize = 0
		Me.cmdCadFornecedor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.cmdCadFornecedor.Image = CType(resources.GetObject("cmdCadFornecedor.Image"), System.Drawing.Image)
		Me.cmdCadFornecedor.Location = New System.Drawing.Point(165, 66)
		Me.cmdCadFornecedor.Name = "cmdCadFornecedor"
		Me.cmdCadFornecedor.Picture = CType(resources.GetObject("cmdCadFornecedor.Picture"), System.Drawing.Image)
		Me.cmdCadFornecedor.Size = New System.Drawing.Size(22, 19)
		Me.cmdCadFornecedor.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
		Me.cmdCadFornecedor.TabIndex = 48
		Me.cmdCadFornecedor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.ToolTip1.SetToolTip(Me.cmdCadFornecedor, "Cadastro de Fornecedor")
		Me.cmdCadFornecedor.UseVisualStyleBackColor = False
		'
		'frmDoacao
		'
		Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
		Me.CancelButton = Me.sbbButtonBar
		Me.ClientSize = New System.Drawing.Size(768, 344)
		Me.Controls.Add(Me.cmdCadFornecedor)
		Me.Controls.Add(Me.sbbButtonBar)
		Me.Controls.Add(Me.chkAplicacaoImediata)
		Me.Controls.Add(Me.txtVlNota)
		Me.Controls.Add(Me.trgMaterial)
		Me.Controls.Add(Me.txtnrSerie)
		Me.Controls.Add(Me.msknrNota)
		Me.Controls.Add(Me.picResto)
		Me.Controls.Add(Me.txtrecebefoco)
		Me.Controls.Add(Me.mskdtEmissao)
		Me.Controls.Add(Me.mskdtMovimento)
		Me.Controls.Add(Me.mskcdAlmoxarifado)
		Me.Controls.Add(Me.mskcdFornecedor)
		Me.Controls.Add(Me.mskcdCFOP)
		Me.Controls.Add(Me.mskcdProjeto)
		Me.Controls.Add(Me.mskcdLocalReduzido)
		Me.Controls.Add(Me.txtnrRequisicao)
		Me.Controls.Add(Me.txtnrRecibo)
		Me.Controls.Add(Me.mskNrOrdem)
		Me.Controls.Add(Me.lbldsProjeto)
		Me.Controls.Add(Me.lbldsLocal)
		Me.HelpContextID = 203050000
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(209, 165)
		Me.MaxButton = False
		Me.MDIChild = True
		Me.Name = "frmDoacao"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Entrada por Doação"
		CType(Me.txtVlNota, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtnrSerie, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.msknrNota, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.picResto, System.ComponentModel.ISupportInitialize).EndInit()
		Me.picResto.ResumeLayout(False)
		CType(Me.txtvlCustoUnitario, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtsgUnidade, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtvlCustoMedio, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtqtdeMaterial, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtrecebefoco, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskdtEmissao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdCFOP, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdProjeto, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskcdLocalReduzido, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtnrRequisicao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtnrRecibo, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskNrOrdem, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
    Public WithEvents chkAplicacaoImediata As SUControls.SUCheckBox
    Public WithEvents txtVlNota As SUControls.SUMask
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public trgMaterial_L01C03 As SUControls.SUGridColumn
    Public trgMaterial_L01C04 As SUControls.SUGridColumn
    Public trgMaterial_L01C05 As SUControls.SUGridColumn
    Public trgMaterial_L01C06 As SUControls.SUGridColumn
    Public WithEvents txtnrSerie As SUControls.SUMask
    Public WithEvents msknrNota As SUControls.SUMask
    Public WithEvents picResto As SUControls.SUPictureBox
    Public WithEvents txtvlCustoUnitario As SUControls.SUMask
    Public WithEvents txtsgUnidade As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents txtvlCustoMedio As SUControls.SUMask
    Public WithEvents txtqtdeMaterial As SUControls.SUMask
    Public WithEvents txtrecebefoco As SUControls.SUMask
    Public WithEvents mskdtEmissao As SUControls.SUMask
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdFornecedor As SUControls.SUMask
    Public WithEvents mskcdCFOP As SUControls.SUMask
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents mskcdLocalReduzido As SUControls.SUMask
    Public WithEvents txtnrRequisicao As SUControls.SUMask
    Public WithEvents txtnrRecibo As SUControls.SUMask
    Public WithEvents mskNrOrdem As SUControls.SUMask
    Public WithEvents lbldsProjeto As SUControls.SULabel
    Public WithEvents lbldsLocal As SUControls.SULabel
	Friend WithEvents cmdCadFornecedor As SUControls.SUFocuslessButton
End Class
