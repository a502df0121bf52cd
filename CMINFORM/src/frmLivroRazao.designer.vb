<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLivroRazao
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

    'Required by the Visual Basic Form Designer
    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Visual Basic Form Designer
    ' It can be modified using the Visual Basic Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SbbButtonSetup1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SbbButtonSetup2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.SSPanel1 = New SUControls.SUPictureBox()
        Me.optPorDescricao = New SUControls.SUOptionButton()
        Me.optPorCodigo = New SUControls.SUOptionButton()
        Me.ssfraTermo = New SUControls.SUFrame()
        Me.ocxRegistro = New SUControls.SUMask()
        Me.ocxDaFirma = New SUControls.SUMask()
        Me.ocxFarmacia = New SUControls.SUMask()
        Me.ocxFarmaceutico = New SUControls.SUMask()
        Me.ocxEstabelecida = New SUControls.SUMask()
        Me.ocxNumero = New SUControls.SUMask()
        Me.ocxNaCidade = New SUControls.SUMask()
        Me.ocxEstado = New SUControls.SUMask()
        Me.ocxInscEst = New SUControls.SUMask()
        Me.ocxInscEstGeral = New SUControls.SUMask()
        Me.ocxLocalData = New SUControls.SUMask()
        Me.lblInscCadGeral = New SUControls.SULabel()
        Me.chkEmitirTermo = New SUControls.SUCheckBox()
        Me.chkListaObsReq = New SUControls.SUCheckBox()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.mskdtInicial = New SUControls.SUMask()
        Me.mskCdAlmoxarifado = New SUControls.SUMask()
        Me.mskClassificacao = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.Label1 = New SUControls.SULabel()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        Me.ssfraTermo.SuspendLayout()
        CType(Me.ocxRegistro, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxDaFirma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxFarmacia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxFarmaceutico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxEstabelecida, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxNumero, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxNaCidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxEstado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxInscEst, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxInscEstGeral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ocxLocalData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskClassificacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.SSPanel1.Controls.Add(Me.optPorDescricao)
        Me.SSPanel1.Controls.Add(Me.optPorCodigo)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(94, 166)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(261, 21)
        Me.SSPanel1.TabIndex = 10
        '
        'optPorDescricao
        '
        Me.optPorDescricao.BackColor = System.Drawing.SystemColors.Control
        Me.optPorDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPorDescricao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPorDescricao.Location = New System.Drawing.Point(132, 4)
        Me.optPorDescricao.Name = "optPorDescricao"
        Me.optPorDescricao.Size = New System.Drawing.Size(135, 18)
        Me.optPorDescricao.TabIndex = 1
        Me.optPorDescricao.TabStop = True
        Me.optPorDescricao.Text = "&Descrição do Material"
        Me.optPorDescricao.UseVisualStyleBackColor = False
        '
        'optPorCodigo
        '
        Me.optPorCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.optPorCodigo.Checked = True
        Me.optPorCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPorCodigo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPorCodigo.Location = New System.Drawing.Point(0, 4)
        Me.optPorCodigo.Name = "optPorCodigo"
        Me.optPorCodigo.Size = New System.Drawing.Size(135, 18)
        Me.optPorCodigo.TabIndex = 0
        Me.optPorCodigo.TabStop = True
        Me.optPorCodigo.Text = "&Código do Material"
        Me.optPorCodigo.UseVisualStyleBackColor = False
        '
        'ssfraTermo
        '
        Me.ssfraTermo.BackColor = System.Drawing.SystemColors.Control
        Me.ssfraTermo.Controls.Add(Me.ocxRegistro)
        Me.ssfraTermo.Controls.Add(Me.ocxDaFirma)
        Me.ssfraTermo.Controls.Add(Me.ocxFarmacia)
        Me.ssfraTermo.Controls.Add(Me.ocxFarmaceutico)
        Me.ssfraTermo.Controls.Add(Me.ocxEstabelecida)
        Me.ssfraTermo.Controls.Add(Me.ocxNumero)
        Me.ssfraTermo.Controls.Add(Me.ocxNaCidade)
        Me.ssfraTermo.Controls.Add(Me.ocxEstado)
        Me.ssfraTermo.Controls.Add(Me.ocxInscEst)
        Me.ssfraTermo.Controls.Add(Me.ocxInscEstGeral)
        Me.ssfraTermo.Controls.Add(Me.ocxLocalData)
        Me.ssfraTermo.Controls.Add(Me.lblInscCadGeral)
        Me.ssfraTermo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ssfraTermo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ssfraTermo.Location = New System.Drawing.Point(4, 214)
        Me.ssfraTermo.Name = "ssfraTermo"
        Me.ssfraTermo.Size = New System.Drawing.Size(593, 229)
        Me.ssfraTermo.TabIndex = 13
        Me.ssfraTermo.TabStop = False
        Me.ssfraTermo.Text = "Termo de Abertura/Encerramento:"
        Me.ssfraTermo.Visible = False
        '
        'ocxRegistro
        '
        Me.ocxRegistro.Caption = "Registro de:"
        Me.ocxRegistro.ConsiderNullAsZero = False
        Me.ocxRegistro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxRegistro.KeyPreview = True
        Me.ocxRegistro.Location = New System.Drawing.Point(32, 24)
        Me.ocxRegistro.MaxLength = 60
        Me.ocxRegistro.Name = "ocxRegistro"
        Me.ocxRegistro.Size = New System.Drawing.Size(553, 20)
        Me.ocxRegistro.TabIndex = 0
        '
        'ocxDaFirma
        '
        Me.ocxDaFirma.Caption = "da firma:"
        Me.ocxDaFirma.ConsiderNullAsZero = False
        Me.ocxDaFirma.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxDaFirma.KeyPreview = True
        Me.ocxDaFirma.Location = New System.Drawing.Point(52, 44)
        Me.ocxDaFirma.MaxLength = 63
        Me.ocxDaFirma.Name = "ocxDaFirma"
        Me.ocxDaFirma.Size = New System.Drawing.Size(533, 20)
        Me.ocxDaFirma.TabIndex = 1
        '
        'ocxFarmacia
        '
        Me.ocxFarmacia.Caption = "Farmácia:"
        Me.ocxFarmacia.ConsiderNullAsZero = False
        Me.ocxFarmacia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxFarmacia.KeyPreview = True
        Me.ocxFarmacia.Location = New System.Drawing.Point(44, 64)
        Me.ocxFarmacia.MaxLength = 63
        Me.ocxFarmacia.Name = "ocxFarmacia"
        Me.ocxFarmacia.Size = New System.Drawing.Size(541, 20)
        Me.ocxFarmacia.TabIndex = 2
        '
        'ocxFarmaceutico
        '
        Me.ocxFarmaceutico.Caption = "Farmacêutico:"
        Me.ocxFarmaceutico.ConsiderNullAsZero = False
        Me.ocxFarmaceutico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxFarmaceutico.KeyPreview = True
        Me.ocxFarmaceutico.Location = New System.Drawing.Point(24, 84)
        Me.ocxFarmaceutico.MaxLength = 56
        Me.ocxFarmaceutico.Name = "ocxFarmaceutico"
        Me.ocxFarmaceutico.Size = New System.Drawing.Size(561, 20)
        Me.ocxFarmaceutico.TabIndex = 3
        '
        'ocxEstabelecida
        '
        Me.ocxEstabelecida.Caption = "Estabelecido à:"
        Me.ocxEstabelecida.ConsiderNullAsZero = False
        Me.ocxEstabelecida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxEstabelecida.KeyPreview = True
        Me.ocxEstabelecida.Location = New System.Drawing.Point(16, 104)
        Me.ocxEstabelecida.MaxLength = 44
        Me.ocxEstabelecida.Name = "ocxEstabelecida"
        Me.ocxEstabelecida.Size = New System.Drawing.Size(465, 20)
        Me.ocxEstabelecida.TabIndex = 4
        '
        'ocxNumero
        '
        Me.ocxNumero.Caption = "Nº:"
        Me.ocxNumero.ConsiderNullAsZero = False
        Me.ocxNumero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxNumero.KeyPreview = True
        Me.ocxNumero.Location = New System.Drawing.Point(488, 104)
        Me.ocxNumero.MaxLength = 8
        Me.ocxNumero.Name = "ocxNumero"
        Me.ocxNumero.Size = New System.Drawing.Size(97, 20)
        Me.ocxNumero.TabIndex = 5
        '
        'ocxNaCidade
        '
        Me.ocxNaCidade.Caption = "Na cidade de:"
        Me.ocxNaCidade.ConsiderNullAsZero = False
        Me.ocxNaCidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxNaCidade.KeyPreview = True
        Me.ocxNaCidade.Location = New System.Drawing.Point(24, 124)
        Me.ocxNaCidade.MaxLength = 30
        Me.ocxNaCidade.Name = "ocxNaCidade"
        Me.ocxNaCidade.Size = New System.Drawing.Size(313, 20)
        Me.ocxNaCidade.TabIndex = 6
        '
        'ocxEstado
        '
        Me.ocxEstado.Caption = "Estado de:"
        Me.ocxEstado.ConsiderNullAsZero = False
        Me.ocxEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxEstado.KeyPreview = True
        Me.ocxEstado.Location = New System.Drawing.Point(344, 124)
        Me.ocxEstado.MaxLength = 20
        Me.ocxEstado.Name = "ocxEstado"
        Me.ocxEstado.Size = New System.Drawing.Size(241, 20)
        Me.ocxEstado.TabIndex = 7
        '
        'ocxInscEst
        '
        Me.ocxInscEst.Caption = "Insc. Estadual Nº:"
        Me.ocxInscEst.ConsiderNullAsZero = False
        Me.ocxInscEst.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxInscEst.KeyPreview = True
        Me.ocxInscEst.Location = New System.Drawing.Point(4, 144)
        Me.ocxInscEst.MaxLength = 15
        Me.ocxInscEst.Name = "ocxInscEst"
        Me.ocxInscEst.Size = New System.Drawing.Size(333, 20)
        Me.ocxInscEst.TabIndex = 8
        '
        'ocxInscEstGeral
        '
        Me.ocxInscEstGeral.Caption = "nº:"
        Me.ocxInscEstGeral.ConsiderNullAsZero = False
        Me.ocxInscEstGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxInscEstGeral.KeyPreview = True
        Me.ocxInscEstGeral.Location = New System.Drawing.Point(76, 184)
        Me.ocxInscEstGeral.MaxLength = 63
        Me.ocxInscEstGeral.Name = "ocxInscEstGeral"
        Me.ocxInscEstGeral.Size = New System.Drawing.Size(509, 20)
        Me.ocxInscEstGeral.TabIndex = 10
        '
        'ocxLocalData
        '
        Me.ocxLocalData.Caption = "Local/Data:"
        Me.ocxLocalData.ConsiderNullAsZero = False
        Me.ocxLocalData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxLocalData.KeyPreview = True
        Me.ocxLocalData.Location = New System.Drawing.Point(32, 204)
        Me.ocxLocalData.MaxLength = 75
        Me.ocxLocalData.Name = "ocxLocalData"
        Me.ocxLocalData.Size = New System.Drawing.Size(553, 20)
        Me.ocxLocalData.TabIndex = 11
        '
        'lblInscCadGeral
        '
        Me.lblInscCadGeral.AutoSize = True
        Me.lblInscCadGeral.BackColor = System.Drawing.SystemColors.Control
        Me.lblInscCadGeral.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInscCadGeral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInscCadGeral.Location = New System.Drawing.Point(8, 168)
        Me.lblInscCadGeral.Name = "lblInscCadGeral"
        Me.lblInscCadGeral.Size = New System.Drawing.Size(336, 13)
        Me.lblInscCadGeral.TabIndex = 9
        Me.lblInscCadGeral.Text = "Inscrição no Cadastro Geral do Contribuinte do Ministério da Fazenda:"
        '
        'chkEmitirTermo
        '
        Me.chkEmitirTermo.BackColor = System.Drawing.SystemColors.Control
        Me.chkEmitirTermo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmitirTermo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEmitirTermo.Location = New System.Drawing.Point(290, 192)
        Me.chkEmitirTermo.Name = "chkEmitirTermo"
        Me.chkEmitirTermo.Size = New System.Drawing.Size(226, 18)
        Me.chkEmitirTermo.TabIndex = 12
        Me.chkEmitirTermo.Text = "Emitir &Termo de Abertura/Encerramento"
        Me.chkEmitirTermo.UseVisualStyleBackColor = False
        '
        'chkListaObsReq
        '
        Me.chkListaObsReq.BackColor = System.Drawing.SystemColors.Control
        Me.chkListaObsReq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListaObsReq.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkListaObsReq.Location = New System.Drawing.Point(94, 192)
        Me.chkListaObsReq.Name = "chkListaObsReq"
        Me.chkListaObsReq.Size = New System.Drawing.Size(206, 18)
        Me.chkListaObsReq.TabIndex = 11
        Me.chkListaObsReq.Text = "Listar &observações das requisições"
        Me.chkListaObsReq.UseVisualStyleBackColor = False
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.Data
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(174, 46)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Left
        Me.mskdtFinal.Size = New System.Drawing.Size(101, 20)
        Me.mskdtFinal.TabIndex = 1
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.Data
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(66, 46)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Left
        Me.mskdtInicial.Size = New System.Drawing.Size(101, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'mskCdAlmoxarifado
        '
        Me.mskCdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.right
        Me.mskCdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskCdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskCdAlmoxarifado.DataType = SUControls.SUMaskDataType.Codigo
        Me.mskCdAlmoxarifado.DescriptionLength = 38
        Me.mskCdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdAlmoxarifado.HelpButton = True
        Me.mskCdAlmoxarifado.KeyPreview = True
        Me.mskCdAlmoxarifado.Location = New System.Drawing.Point(22, 94)
        Me.mskCdAlmoxarifado.Mask = "####"
        Me.mskCdAlmoxarifado.Name = "mskCdAlmoxarifado"
        Me.mskCdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Left
        Me.mskCdAlmoxarifado.Size = New System.Drawing.Size(574, 20)
        Me.mskCdAlmoxarifado.TabIndex = 3
        '
        'mskClassificacao
        '
        Me.mskClassificacao.Alignment = SUControls.SUMaskAlignment.right
        Me.mskClassificacao.Caption = "Classificação:"
        Me.mskClassificacao.ConsiderNullAsZero = False
        Me.mskClassificacao.DataType = SUControls.SUMaskDataType.Codigo
        Me.mskClassificacao.DescriptionLength = 38
        Me.mskClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskClassificacao.HelpButton = True
        Me.mskClassificacao.KeyPreview = True
        Me.mskClassificacao.Location = New System.Drawing.Point(18, 118)
        Me.mskClassificacao.Mask = "#######"
        Me.mskClassificacao.Name = "mskClassificacao"
        Me.mskClassificacao.Scrollbars = SUControls.SUMaskScrollbars.Left
        Me.mskClassificacao.Size = New System.Drawing.Size(578, 20)
        Me.mskClassificacao.TabIndex = 5
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.right
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Codigo
        Me.mskcdMaterial.DescriptionLength = 38
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(46, 142)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Left
        Me.mskcdMaterial.Size = New System.Drawing.Size(550, 20)
        Me.mskcdMaterial.TabIndex = 7
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonSetup1.AccessKey = "I"
        SbbButtonSetup1.[Default] = True
        SbbButtonSetup1.Text = "Imprime"
        SbbButtonSetup2.AccessKey = "L"
        SbbButtonSetup2.CausesValidation = False
        SbbButtonSetup2.[Default] = True
        SbbButtonSetup2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonSetup1)
        Me.sbbButtonBar.Buttons.Add(SbbButtonSetup2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(599, 39)
        Me.sbbButtonBar.TabIndex = 8
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.right
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Codigo
        Me.mskUnidadeGestora.DescriptionLength = 38
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(2, 70)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(593, 20)
        Me.mskUnidadeGestora.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(26, 172)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Ordenar por:"
        '
        'frmLivroRazao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(599, 214)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.ssfraTermo)
        Me.Controls.Add(Me.chkEmitirTermo)
        Me.Controls.Add(Me.chkListaObsReq)
        Me.Controls.Add(Me.mskdtFinal)
        Me.Controls.Add(Me.mskdtInicial)
        Me.Controls.Add(Me.mskCdAlmoxarifado)
        Me.Controls.Add(Me.mskClassificacao)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.Label1)
        Me.HelpContextID = 410000000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(152, 213)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmLivroRazao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Livro Razão de Medicamentos Controlados"
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        Me.ssfraTermo.ResumeLayout(False)
        Me.ssfraTermo.PerformLayout()
        CType(Me.ocxRegistro, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxDaFirma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxFarmacia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxFarmaceutico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxEstabelecida, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxNumero, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxNaCidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxEstado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxInscEst, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxInscEstGeral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ocxLocalData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskClassificacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents SSPanel1 As SUControls.SUPictureBox
    Public WithEvents optPorDescricao As SUControls.SUOptionButton
    Public WithEvents optPorCodigo As SUControls.SUOptionButton
    Public WithEvents ssfraTermo As SUControls.SUFrame
    Public WithEvents ocxRegistro As SUControls.SUMask
    Public WithEvents ocxDaFirma As SUControls.SUMask
    Public WithEvents ocxFarmacia As SUControls.SUMask
    Public WithEvents ocxFarmaceutico As SUControls.SUMask
    Public WithEvents ocxEstabelecida As SUControls.SUMask
    Public WithEvents ocxNumero As SUControls.SUMask
    Public WithEvents ocxNaCidade As SUControls.SUMask
    Public WithEvents ocxEstado As SUControls.SUMask
    Public WithEvents ocxInscEst As SUControls.SUMask
    Public WithEvents ocxInscEstGeral As SUControls.SUMask
    Public WithEvents ocxLocalData As SUControls.SUMask
    Public WithEvents lblInscCadGeral As SUControls.SULabel
    Public WithEvents chkEmitirTermo As SUControls.SUCheckBox
    Public WithEvents chkListaObsReq As SUControls.SUCheckBox
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents mskCdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskClassificacao As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents Label1 As SUControls.SULabel
End Class
