<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBalancete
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

    ' NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    ' Pode ser modificado utilizando-se o Windows Form Designer.  
    ' Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBalancete))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.mskCdUnidadeGestora = New SUControls.SUMask()
        Me.txtTipo = New SUControls.SUMask()
        Me.locdtFim = New SUControls.SUMask()
        Me.locdtInicio = New SUControls.SUMask()
        Me.mskAnoReferencia = New SUControls.SUMask()
        Me.panOrdem = New SUControls.SUPictureBox()
        Me.fraCasasDecimais = New SUControls.SUFrame()
        Me.chkexibir_total_08_casas_decimais = New SUControls.SUCheckBox()
        Me.Frame1 = New SUControls.SUFrame()
        Me.chkListarTodosNiveis = New SUControls.SUCheckBox()
        Me.chkListarMatSemSaldo = New SUControls.SUCheckBox()
        Me.chkListarValores = New SUControls.SUCheckBox()
        Me.fraTotal = New SUControls.SUFrame()
        Me.chkAlmoxarifado = New SUControls.SUCheckBox()
        Me.chkClassificacao = New SUControls.SUCheckBox()
        Me.fraMaterial = New SUControls.SUFrame()
        Me.optDescricaoMaterial1 = New SUControls.SUOptionButton()
        Me.optDescricaoMaterial0 = New SUControls.SUOptionButton()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.optListaTotal = New SUControls.SUOptionButton()
        Me.optListaMaterial = New SUControls.SUOptionButton()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.optSintetico = New SUControls.SUOptionButton()
        Me.optAnalitico = New SUControls.SUOptionButton()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton()
        Me.optMaterialNumerico = New SUControls.SUOptionButton()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.optAlmoxarifadoAlfabetico = New SUControls.SUOptionButton()
        Me.optAlmoxarifadoNumerico = New SUControls.SUOptionButton()
        Me.mskdtMovimento = New SUControls.SUMask()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.mskDataReferencia = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.lbldsClassificacao = New SUControls.SULabel()
        Me.lbldsAlmoxarifado = New SUControls.SULabel()
        CType(Me.mskCdUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.locdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.locdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskAnoReferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panOrdem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOrdem.SuspendLayout()
        Me.fraCasasDecimais.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraTotal.SuspendLayout()
        Me.fraMaterial.SuspendLayout()
        Me.Frame3D4.SuspendLayout()
        Me.Frame3D3.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDataReferencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskCdUnidadeGestora
        '
        Me.mskCdUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskCdUnidadeGestora.ConsiderNullAsZero = False
        Me.mskCdUnidadeGestora.DataType = SUControls.SUMaskDataType.CusInteger
        Me.mskCdUnidadeGestora.DescriptionLength = 28
        Me.mskCdUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdUnidadeGestora.HelpButton = True
        Me.mskCdUnidadeGestora.KeyPreview = True
        Me.mskCdUnidadeGestora.Location = New System.Drawing.Point(38, 68)
        Me.mskCdUnidadeGestora.Mask = "0000"
        Me.mskCdUnidadeGestora.Name = "mskCdUnidadeGestora"
        Me.mskCdUnidadeGestora.Size = New System.Drawing.Size(463, 20)
        Me.mskCdUnidadeGestora.TabIndex = 8
        '
        'txtTipo
        '
        Me.txtTipo.ConsiderNullAsZero = False
        Me.txtTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipo.KeyPreview = True
        Me.txtTipo.Location = New System.Drawing.Point(458, 409)
        Me.txtTipo.MaxLength = 15
        Me.txtTipo.Name = "txtTipo"
        Me.txtTipo.Size = New System.Drawing.Size(69, 20)
        Me.txtTipo.TabIndex = 3
        Me.txtTipo.TabStop = False
        Me.txtTipo.Visible = False
        '
        'locdtFim
        '
        Me.locdtFim.ConsiderNullAsZero = False
        Me.locdtFim.DataType = SUControls.SUMaskDataType.CusDate
        Me.locdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.locdtFim.HelpContextID = 12
        Me.locdtFim.KeyPreview = True
        Me.locdtFim.Location = New System.Drawing.Point(266, 409)
        Me.locdtFim.Mask = "DD/MM/YYYY"
        Me.locdtFim.Name = "locdtFim"
        Me.locdtFim.Scrollbars = SUControls.SUMaskScrollbars.suHorizontal
        Me.locdtFim.Size = New System.Drawing.Size(85, 20)
        Me.locdtFim.TabIndex = 1
        Me.locdtFim.Visible = False
        '
        'locdtInicio
        '
        Me.locdtInicio.ConsiderNullAsZero = False
        Me.locdtInicio.DataType = SUControls.SUMaskDataType.CusDate
        Me.locdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.locdtInicio.HelpContextID = 1
        Me.locdtInicio.KeyPreview = True
        Me.locdtInicio.Location = New System.Drawing.Point(174, 409)
        Me.locdtInicio.Mask = "DD/MM/YYYY"
        Me.locdtInicio.Name = "locdtInicio"
        Me.locdtInicio.Scrollbars = SUControls.SUMaskScrollbars.suHorizontal
        Me.locdtInicio.Size = New System.Drawing.Size(85, 20)
        Me.locdtInicio.TabIndex = 0
        Me.locdtInicio.Visible = False
        '
        'mskAnoReferencia
        '
        Me.mskAnoReferencia.Caption = "Ano Referência:"
        Me.mskAnoReferencia.ConsiderNullAsZero = False
        Me.mskAnoReferencia.DataType = SUControls.SUMaskDataType.CusDate
        Me.mskAnoReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskAnoReferencia.HelpContextID = 1
        Me.mskAnoReferencia.KeyPreview = True
        Me.mskAnoReferencia.Location = New System.Drawing.Point(208, 43)
        Me.mskAnoReferencia.Mask = "YYYY"
        Me.mskAnoReferencia.Name = "mskAnoReferencia"
        Me.mskAnoReferencia.Scrollbars = SUControls.SUMaskScrollbars.suHorizontal
        Me.mskAnoReferencia.Size = New System.Drawing.Size(126, 20)
        Me.mskAnoReferencia.TabIndex = 5
        Me.mskAnoReferencia.Visible = False
        '
        'panOrdem
        '
        Me.panOrdem.BackColor = System.Drawing.SystemColors.Control
        Me.panOrdem.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.panOrdem.Controls.Add(Me.fraCasasDecimais)
        Me.panOrdem.Controls.Add(Me.Frame1)
        Me.panOrdem.Controls.Add(Me.fraTotal)
        Me.panOrdem.Controls.Add(Me.fraMaterial)
        Me.panOrdem.Controls.Add(Me.Frame3D4)
        Me.panOrdem.Controls.Add(Me.Frame3D3)
        Me.panOrdem.Controls.Add(Me.Frame3D2)
        Me.panOrdem.Controls.Add(Me.Frame3D1)
        Me.panOrdem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panOrdem.ForeColor = System.Drawing.SystemColors.Control
        Me.panOrdem.Location = New System.Drawing.Point(4, 168)
        Me.panOrdem.Name = "panOrdem"
        Me.panOrdem.Size = New System.Drawing.Size(502, 261)
        Me.panOrdem.TabIndex = 15
        '
        'fraCasasDecimais
        '
        Me.fraCasasDecimais.BackColor = System.Drawing.SystemColors.Control
        Me.fraCasasDecimais.Controls.Add(Me.chkexibir_total_08_casas_decimais)
        Me.fraCasasDecimais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraCasasDecimais.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraCasasDecimais.Location = New System.Drawing.Point(8, 205)
        Me.fraCasasDecimais.Name = "fraCasasDecimais"
        Me.fraCasasDecimais.Size = New System.Drawing.Size(485, 54)
        Me.fraCasasDecimais.TabIndex = 7
        Me.fraCasasDecimais.TabStop = False
        '
        'chkexibir_total_08_casas_decimais
        '
        Me.chkexibir_total_08_casas_decimais.BackColor = System.Drawing.SystemColors.Control
        Me.chkexibir_total_08_casas_decimais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkexibir_total_08_casas_decimais.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkexibir_total_08_casas_decimais.Location = New System.Drawing.Point(8, 24)
        Me.chkexibir_total_08_casas_decimais.Name = "chkexibir_total_08_casas_decimais"
        Me.chkexibir_total_08_casas_decimais.Size = New System.Drawing.Size(211, 18)
        Me.chkexibir_total_08_casas_decimais.TabIndex = 0
        Me.chkexibir_total_08_casas_decimais.Text = "E&xibir os totais com 8 casas decimais"
        Me.chkexibir_total_08_casas_decimais.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.chkListarTodosNiveis)
        Me.Frame1.Controls.Add(Me.chkListarMatSemSaldo)
        Me.Frame1.Controls.Add(Me.chkListarValores)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 149)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(485, 57)
        Me.Frame1.TabIndex = 7
        Me.Frame1.TabStop = False
        '
        'chkListarTodosNiveis
        '
        Me.chkListarTodosNiveis.BackColor = System.Drawing.SystemColors.Control
        Me.chkListarTodosNiveis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListarTodosNiveis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListarTodosNiveis.HelpContextID = 11
        Me.chkListarTodosNiveis.Location = New System.Drawing.Point(279, 24)
        Me.chkListarTodosNiveis.Name = "chkListarTodosNiveis"
        Me.chkListarTodosNiveis.Size = New System.Drawing.Size(195, 18)
        Me.chkListarTodosNiveis.TabIndex = 2
        Me.chkListarTodosNiveis.Text = "Listar todos níveis da classi&ficação"
        Me.chkListarTodosNiveis.UseVisualStyleBackColor = False
        Me.chkListarTodosNiveis.Visible = False
        '
        'chkListarMatSemSaldo
        '
        Me.chkListarMatSemSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.chkListarMatSemSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListarMatSemSaldo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListarMatSemSaldo.Location = New System.Drawing.Point(8, 24)
        Me.chkListarMatSemSaldo.Name = "chkListarMatSemSaldo"
        Me.chkListarMatSemSaldo.Size = New System.Drawing.Size(155, 18)
        Me.chkListarMatSemSaldo.TabIndex = 0
        Me.chkListarMatSemSaldo.Text = "Listar materiais sem sal&do"
        Me.chkListarMatSemSaldo.UseVisualStyleBackColor = False
        Me.chkListarMatSemSaldo.Visible = False
        '
        'chkListarValores
        '
        Me.chkListarValores.BackColor = System.Drawing.SystemColors.Control
        Me.chkListarValores.Checked = True
        Me.chkListarValores.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkListarValores.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListarValores.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListarValores.HelpContextID = 11
        Me.chkListarValores.Location = New System.Drawing.Point(176, 24)
        Me.chkListarValores.Name = "chkListarValores"
        Me.chkListarValores.Size = New System.Drawing.Size(95, 18)
        Me.chkListarValores.TabIndex = 1
        Me.chkListarValores.Text = "Listar valores"
        Me.chkListarValores.UseVisualStyleBackColor = False
        Me.chkListarValores.Visible = False
        '
        'fraTotal
        '
        Me.fraTotal.BackColor = System.Drawing.SystemColors.Control
        Me.fraTotal.Controls.Add(Me.chkAlmoxarifado)
        Me.fraTotal.Controls.Add(Me.chkClassificacao)
        Me.fraTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTotal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTotal.Location = New System.Drawing.Point(8, 108)
        Me.fraTotal.Name = "fraTotal"
        Me.fraTotal.Size = New System.Drawing.Size(485, 41)
        Me.fraTotal.TabIndex = 6
        Me.fraTotal.TabStop = False
        '
        'chkAlmoxarifado
        '
        Me.chkAlmoxarifado.BackColor = System.Drawing.SystemColors.Control
        Me.chkAlmoxarifado.Checked = True
        Me.chkAlmoxarifado.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAlmoxarifado.HelpContextID = 12
        Me.chkAlmoxarifado.Location = New System.Drawing.Point(8, 12)
        Me.chkAlmoxarifado.Name = "chkAlmoxarifado"
        Me.chkAlmoxarifado.Size = New System.Drawing.Size(203, 21)
        Me.chkAlmoxarifado.TabIndex = 0
        Me.chkAlmoxarifado.Text = "Listar Totais Gerais por &Almoxarifado"
        Me.chkAlmoxarifado.UseVisualStyleBackColor = False
        '
        'chkClassificacao
        '
        Me.chkClassificacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkClassificacao.HelpContextID = 12
        Me.chkClassificacao.Location = New System.Drawing.Point(279, 12)
        Me.chkClassificacao.Name = "chkClassificacao"
        Me.chkClassificacao.Size = New System.Drawing.Size(199, 21)
        Me.chkClassificacao.TabIndex = 1
        Me.chkClassificacao.Text = "Listar Totais &Gerais por Classificação"
        Me.chkClassificacao.UseVisualStyleBackColor = False
        '
        'fraMaterial
        '
        Me.fraMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial1)
        Me.fraMaterial.Controls.Add(Me.optDescricaoMaterial0)
        Me.fraMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMaterial.Location = New System.Drawing.Point(363, 8)
        Me.fraMaterial.Name = "fraMaterial"
        Me.fraMaterial.Size = New System.Drawing.Size(129, 97)
        Me.fraMaterial.TabIndex = 3
        Me.fraMaterial.TabStop = False
        Me.fraMaterial.Text = "Descrição do material"
        '
        'optDescricaoMaterial1
        '
        Me.optDescricaoMaterial1.AutoSize = True
        Me.optDescricaoMaterial1.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricaoMaterial1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricaoMaterial1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricaoMaterial1.HelpContextID = 10
        Me.optDescricaoMaterial1.Location = New System.Drawing.Point(16, 22)
        Me.optDescricaoMaterial1.Name = "optDescricaoMaterial1"
        Me.optDescricaoMaterial1.Size = New System.Drawing.Size(73, 17)
        Me.optDescricaoMaterial1.TabIndex = 0
        Me.optDescricaoMaterial1.TabStop = True
        Me.optDescricaoMaterial1.Text = "Abre&viada"
        Me.optDescricaoMaterial1.UseVisualStyleBackColor = False
        '
        'optDescricaoMaterial0
        '
        Me.optDescricaoMaterial0.AutoSize = True
        Me.optDescricaoMaterial0.BackColor = System.Drawing.SystemColors.Control
        Me.optDescricaoMaterial0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDescricaoMaterial0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDescricaoMaterial0.HelpContextID = 10
        Me.optDescricaoMaterial0.Location = New System.Drawing.Point(16, 50)
        Me.optDescricaoMaterial0.Name = "optDescricaoMaterial0"
        Me.optDescricaoMaterial0.Size = New System.Drawing.Size(69, 17)
        Me.optDescricaoMaterial0.TabIndex = 1
        Me.optDescricaoMaterial0.TabStop = True
        Me.optDescricaoMaterial0.Text = "Com&pleta"
        Me.optDescricaoMaterial0.UseVisualStyleBackColor = False
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.optListaTotal)
        Me.Frame3D4.Controls.Add(Me.optListaMaterial)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(169, 59)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(185, 46)
        Me.Frame3D4.TabIndex = 5
        Me.Frame3D4.TabStop = False
        Me.Frame3D4.Text = "Listagem"
        '
        'optListaTotal
        '
        Me.optListaTotal.AutoSize = True
        Me.optListaTotal.BackColor = System.Drawing.SystemColors.Control
        Me.optListaTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListaTotal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListaTotal.HelpContextID = 7
        Me.optListaTotal.Location = New System.Drawing.Point(81, 19)
        Me.optListaTotal.Name = "optListaTotal"
        Me.optListaTotal.Size = New System.Drawing.Size(95, 17)
        Me.optListaTotal.TabIndex = 1
        Me.optListaTotal.TabStop = True
        Me.optListaTotal.Text = "Som&ente totais"
        Me.optListaTotal.UseVisualStyleBackColor = False
        '
        'optListaMaterial
        '
        Me.optListaMaterial.AutoSize = True
        Me.optListaMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.optListaMaterial.Checked = True
        Me.optListaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListaMaterial.HelpContextID = 7
        Me.optListaMaterial.Location = New System.Drawing.Point(4, 19)
        Me.optListaMaterial.Name = "optListaMaterial"
        Me.optListaMaterial.Size = New System.Drawing.Size(67, 17)
        Me.optListaMaterial.TabIndex = 0
        Me.optListaMaterial.TabStop = True
        Me.optListaMaterial.Text = "&Materiais"
        Me.optListaMaterial.UseVisualStyleBackColor = False
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.optSintetico)
        Me.Frame3D3.Controls.Add(Me.optAnalitico)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(170, 7)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(184, 46)
        Me.Frame3D3.TabIndex = 2
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Nível de detalhe"
        '
        'optSintetico
        '
        Me.optSintetico.AutoSize = True
        Me.optSintetico.BackColor = System.Drawing.SystemColors.Control
        Me.optSintetico.Checked = True
        Me.optSintetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSintetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSintetico.HelpContextID = 8
        Me.optSintetico.Location = New System.Drawing.Point(6, 19)
        Me.optSintetico.Name = "optSintetico"
        Me.optSintetico.Size = New System.Drawing.Size(66, 17)
        Me.optSintetico.TabIndex = 0
        Me.optSintetico.TabStop = True
        Me.optSintetico.Text = "&Sintético"
        Me.optSintetico.UseVisualStyleBackColor = False
        '
        'optAnalitico
        '
        Me.optAnalitico.AutoSize = True
        Me.optAnalitico.BackColor = System.Drawing.SystemColors.Control
        Me.optAnalitico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAnalitico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAnalitico.HelpContextID = 8
        Me.optAnalitico.Location = New System.Drawing.Point(80, 19)
        Me.optAnalitico.Name = "optAnalitico"
        Me.optAnalitico.Size = New System.Drawing.Size(67, 17)
        Me.optAnalitico.TabIndex = 1
        Me.optAnalitico.TabStop = True
        Me.optAnalitico.Text = "Analític&o"
        Me.optAnalitico.UseVisualStyleBackColor = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optMaterialAlfabetico)
        Me.Frame3D2.Controls.Add(Me.optMaterialNumerico)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(7, 58)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(158, 46)
        Me.Frame3D2.TabIndex = 4
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Material"
        '
        'optMaterialAlfabetico
        '
        Me.optMaterialAlfabetico.AutoSize = True
        Me.optMaterialAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialAlfabetico.HelpContextID = 6
        Me.optMaterialAlfabetico.Location = New System.Drawing.Point(80, 19)
        Me.optMaterialAlfabetico.Name = "optMaterialAlfabetico"
        Me.optMaterialAlfabetico.Size = New System.Drawing.Size(72, 17)
        Me.optMaterialAlfabetico.TabIndex = 1
        Me.optMaterialAlfabetico.TabStop = True
        Me.optMaterialAlfabetico.Text = "Alfabéti&co"
        Me.optMaterialAlfabetico.UseVisualStyleBackColor = False
        '
        'optMaterialNumerico
        '
        Me.optMaterialNumerico.AutoSize = True
        Me.optMaterialNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialNumerico.Checked = True
        Me.optMaterialNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialNumerico.HelpContextID = 6
        Me.optMaterialNumerico.Location = New System.Drawing.Point(9, 19)
        Me.optMaterialNumerico.Name = "optMaterialNumerico"
        Me.optMaterialNumerico.Size = New System.Drawing.Size(70, 17)
        Me.optMaterialNumerico.TabIndex = 0
        Me.optMaterialNumerico.TabStop = True
        Me.optMaterialNumerico.Text = "Numé&rico"
        Me.optMaterialNumerico.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoAlfabetico)
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoNumerico)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(7, 7)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(157, 46)
        Me.Frame3D1.TabIndex = 1
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Almoxarifado"
        '
        'optAlmoxarifadoAlfabetico
        '
        Me.optAlmoxarifadoAlfabetico.AutoSize = True
        Me.optAlmoxarifadoAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifadoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifadoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifadoAlfabetico.HelpContextID = 5
        Me.optAlmoxarifadoAlfabetico.Location = New System.Drawing.Point(80, 20)
        Me.optAlmoxarifadoAlfabetico.Name = "optAlmoxarifadoAlfabetico"
        Me.optAlmoxarifadoAlfabetico.Size = New System.Drawing.Size(72, 17)
        Me.optAlmoxarifadoAlfabetico.TabIndex = 1
        Me.optAlmoxarifadoAlfabetico.TabStop = True
        Me.optAlmoxarifadoAlfabetico.Text = "Alfa&bético"
        Me.optAlmoxarifadoAlfabetico.UseVisualStyleBackColor = False
        '
        'optAlmoxarifadoNumerico
        '
        Me.optAlmoxarifadoNumerico.AutoSize = True
        Me.optAlmoxarifadoNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifadoNumerico.Checked = True
        Me.optAlmoxarifadoNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifadoNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifadoNumerico.HelpContextID = 5
        Me.optAlmoxarifadoNumerico.Location = New System.Drawing.Point(9, 20)
        Me.optAlmoxarifadoNumerico.Name = "optAlmoxarifadoNumerico"
        Me.optAlmoxarifadoNumerico.Size = New System.Drawing.Size(70, 17)
        Me.optAlmoxarifadoNumerico.TabIndex = 0
        Me.optAlmoxarifadoNumerico.TabStop = True
        Me.optAlmoxarifadoNumerico.Text = "&Numérico"
        Me.optAlmoxarifadoNumerico.UseVisualStyleBackColor = False
        '
        'mskdtMovimento
        '
        Me.mskdtMovimento.ConsiderNullAsZero = False
        Me.mskdtMovimento.DataType = SUControls.SUMaskDataType.CusDate
        Me.mskdtMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtMovimento.HelpContextID = 1
        Me.mskdtMovimento.KeyPreview = True
        Me.mskdtMovimento.Location = New System.Drawing.Point(362, 409)
        Me.mskdtMovimento.Mask = "DD/MM/YYYY"
        Me.mskdtMovimento.Name = "mskdtMovimento"
        Me.mskdtMovimento.Scrollbars = SUControls.SUMaskScrollbars.suHorizontal
        Me.mskdtMovimento.Size = New System.Drawing.Size(85, 20)
        Me.mskdtMovimento.TabIndex = 2
        Me.mskdtMovimento.Visible = False
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.CusInteger
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 3
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(54, 120)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.suHorizontal
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(160, 20)
        Me.mskcdClasseReduzido.TabIndex = 11
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Código do Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.CusInteger
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 2
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(6, 94)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.suHorizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(182, 20)
        Me.mskcdAlmoxarifado.TabIndex = 9
        '
        'mskDataReferencia
        '
        Me.mskDataReferencia.Caption = "Mês/Ano Referência:"
        Me.mskDataReferencia.ConsiderNullAsZero = False
        Me.mskDataReferencia.DataType = SUControls.SUMaskDataType.CusDate
        Me.mskDataReferencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDataReferencia.HelpContextID = 1
        Me.mskDataReferencia.KeyPreview = True
        Me.mskDataReferencia.Location = New System.Drawing.Point(18, 43)
        Me.mskDataReferencia.Mask = "MM/YYYY"
        Me.mskDataReferencia.Name = "mskDataReferencia"
        Me.mskDataReferencia.Scrollbars = SUControls.SUMaskScrollbars.suHorizontal
        Me.mskDataReferencia.Size = New System.Drawing.Size(174, 20)
        Me.mskDataReferencia.TabIndex = 4
        Me.mskDataReferencia.Visible = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "I"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Imprime"
        SuButtonBarButton2.AccessKey = "T"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Balancetes Armazenados"
        SuButtonBarButton3.AccessKey = "L"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(504, 39)
        Me.sbbButtonBar.TabIndex = 16
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Código do Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.CusInteger
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 4
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(30, 145)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.suHorizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(174, 20)
        Me.mskcdMaterial.TabIndex = 13
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.Blue
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(207, 149)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(290, 13)
        Me.lbldaMaterial.TabIndex = 14
        Me.lbldaMaterial.Text = "Zero - Todos"
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.Blue
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(217, 125)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(280, 13)
        Me.lbldsClassificacao.TabIndex = 12
        Me.lbldsClassificacao.Text = "Zero - Todas"
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.Blue
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(196, 98)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(303, 13)
        Me.lbldsAlmoxarifado.TabIndex = 10
        Me.lbldsAlmoxarifado.Text = "Zero - Todos"
        '
        'frmBalancete
        '
        Me.BorderStyle = CType(1, VBLibrary.VBRUN.FormBorderStyleConstants)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(504, 434)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskCdUnidadeGestora)
        Me.Controls.Add(Me.txtTipo)
        Me.Controls.Add(Me.locdtFim)
        Me.Controls.Add(Me.locdtInicio)
        Me.Controls.Add(Me.mskAnoReferencia)
        Me.Controls.Add(Me.panOrdem)
        Me.Controls.Add(Me.mskdtMovimento)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskDataReferencia)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.lbldaMaterial)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldsAlmoxarifado)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(715, 176)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmBalancete"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Balancete Mensal"
        CType(Me.mskCdUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.locdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.locdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskAnoReferencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panOrdem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOrdem.ResumeLayout(False)
        Me.fraCasasDecimais.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.fraTotal.ResumeLayout(False)
        Me.fraMaterial.ResumeLayout(False)
        Me.fraMaterial.PerformLayout()
        Me.Frame3D4.ResumeLayout(False)
        Me.Frame3D4.PerformLayout()
        Me.Frame3D3.ResumeLayout(False)
        Me.Frame3D3.PerformLayout()
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D2.PerformLayout()
        Me.Frame3D1.ResumeLayout(False)
        Me.Frame3D1.PerformLayout()
        CType(Me.mskdtMovimento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDataReferencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents mskCdUnidadeGestora As SUControls.SUMask
    Public WithEvents txtTipo As SUControls.SUMask
    Public WithEvents locdtFim As SUControls.SUMask
    Public WithEvents locdtInicio As SUControls.SUMask
    Public WithEvents mskAnoReferencia As SUControls.SUMask
    Public WithEvents panOrdem As SUControls.SUPictureBox
    Public WithEvents Frame1 As SUControls.SUFrame
    Public WithEvents chkListarTodosNiveis As SUControls.SUCheckBox
    Public WithEvents chkListarMatSemSaldo As SUControls.SUCheckBox
    Public WithEvents chkListarValores As SUControls.SUCheckBox
    Public WithEvents fraTotal As SUControls.SUFrame
    Public WithEvents chkAlmoxarifado As SUControls.SUCheckBox
    Public WithEvents chkClassificacao As SUControls.SUCheckBox
    Public WithEvents fraMaterial As SUControls.SUFrame
    Public WithEvents optDescricaoMaterial1 As SUControls.SUOptionButton
    Public WithEvents optDescricaoMaterial0 As SUControls.SUOptionButton
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents optListaTotal As SUControls.SUOptionButton
    Public WithEvents optListaMaterial As SUControls.SUOptionButton
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents fraCasasDecimais As SUControls.SUFrame
    Public WithEvents chkexibir_total_08_casas_decimais As SUControls.SUCheckBox
    Public WithEvents mskdtMovimento As SUControls.SUMask
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskDataReferencia As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents optAlmoxarifadoAlfabetico As SUControls.SUOptionButton
    Public WithEvents optAlmoxarifadoNumerico As SUControls.SUOptionButton
    Public WithEvents optSintetico As SUControls.SUOptionButton
    Public WithEvents optAnalitico As SUControls.SUOptionButton
End Class
