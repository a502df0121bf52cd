<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioTCERJ2017
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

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
    Dim sbbButtonBar_B01 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim sbbButtonBar_B02 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Me.sbbButtonBar = New SUControls.SUButtonBar()
    Me.fraTipoModelo = New SUControls.SUFrame()
    Me.optModelo27 = New SUControls.SUOptionButton()
    Me.optModelo20 = New SUControls.SUOptionButton()
    Me.optModelo17 = New SUControls.SUOptionButton()
    Me.fraModelo30 = New SUControls.SUFrame()
    Me.fraModelo30Declaracao = New SUControls.SUFrame()
    Me.optModelo30PossuiParidade = New SUControls.SUOptionButton()
    Me.optModelo30NaoPossuiParidade = New SUControls.SUOptionButton()
    Me.frmModelo30ResponsavelContabil = New SUControls.SUFrame()
    Me.mskModelo30ResponsavelContabilCRC = New SUControls.SUMask()
    Me.mskModelo30ResponsavelContabilMatricula = New SUControls.SUMask()
    Me.mskModelo30ResponsavelContabilNome = New SUControls.SUMask()
    Me.mskModelo30ResponsavelContabilData = New SUControls.SUMask()
    Me.frmModelo30ResponsavelAlmoxarifado = New SUControls.SUFrame()
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula = New SUControls.SUMask()
    Me.mskModelo30ResponsavelAlmoxarifadoNome = New SUControls.SUMask()
    Me.mskModelo30ResponsavelAlmoxarifadoData = New SUControls.SUMask()
    Me.fraModelo30Filtro = New SUControls.SUFrame()
    Me.mskModelo30FiltroAlmoxarifado = New SUControls.SUMask()
    Me.mskModelo30FiltroUnidadeGestora = New SUControls.SUMask()
    Me.mskModelo30FiltroDataFinal = New SUControls.SUMask()
    Me.mskModelo30FiltroDataInicial = New SUControls.SUMask()
    Me.fraModelo21 = New SUControls.SUFrame()
    Me.fraModelo21Exercicio = New SUControls.SUFrame()
    Me.mskModelo21Exercicio = New SUControls.SUMask()
    Me.mskModelo21UnidadeGestora = New SUControls.SUMask()
    Me.fraModelo21Autenticacao = New SUControls.SUFrame()
    Me.mskModelo21AutenticacaoCargo = New SUControls.SUMask()
    Me.mskModelo21AutenticacaoMatricula = New SUControls.SUMask()
    Me.mskModelo21AutenticacaoNome = New SUControls.SUMask()
    Me.mskModelo21AutenticacaoData = New SUControls.SUMask()
    Me.fraModelo24 = New SUControls.SUFrame()
    Me.fraModelo24Declaracao = New SUControls.SUFrame()
    Me.optModelo24PossuiParidade = New SUControls.SUOptionButton()
    Me.optModelo24NaoPossuiParidade = New SUControls.SUOptionButton()
    Me.fraModelo24Substituto = New SUControls.SUFrame()
    Me.mskModelo24SubstitutoMatricula = New SUControls.SUMask()
    Me.mskModelo24SubstitutoNome = New SUControls.SUMask()
    Me.mskModelo24SubstitutoData = New SUControls.SUMask()
    Me.fraModelo24Contabil = New SUControls.SUFrame()
    Me.mskModelo24ContabilCrc = New SUControls.SUMask()
    Me.mskModelo24ContabilMatricula = New SUControls.SUMask()
    Me.mskModelo24ContabilNome = New SUControls.SUMask()
    Me.mskModelo24ContabilData = New SUControls.SUMask()
    Me.fraModelo24Substituido = New SUControls.SUFrame()
    Me.mskModelo24SubstituidoMatricula = New SUControls.SUMask()
    Me.mskModelo24SubstituidoNome = New SUControls.SUMask()
    Me.mskModelo24SubstituidoData = New SUControls.SUMask()
    Me.fraModelo24Exercicio = New SUControls.SUFrame()
    Me.mskModelo24Exercicio = New SUControls.SUMask()
    Me.mskModelo24UnidadeGestora = New SUControls.SUMask()
    DirectCast(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraTipoModelo.SuspendLayout()
    Me.fraModelo30.SuspendLayout()
    Me.frmModelo30ResponsavelContabil.SuspendLayout()
    DirectCast(Me.mskModelo30ResponsavelContabilCRC, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo30ResponsavelContabilMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo30ResponsavelContabilNome, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo30ResponsavelContabilData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.frmModelo30ResponsavelAlmoxarifado.SuspendLayout()
    DirectCast(Me.mskModelo30ResponsavelAlmoxarifadoMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo30ResponsavelAlmoxarifadoNome, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo30ResponsavelAlmoxarifadoData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraModelo30Filtro.SuspendLayout()
    DirectCast(Me.mskModelo30FiltroAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo30FiltroUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo30FiltroDataFinal, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo30FiltroDataInicial, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraModelo30Declaracao.SuspendLayout()
    Me.fraModelo21.SuspendLayout()
    Me.fraModelo21Exercicio.SuspendLayout()
    DirectCast(Me.mskModelo21Exercicio, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo21UnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraModelo21Autenticacao.SuspendLayout()
    DirectCast(Me.mskModelo21AutenticacaoCargo, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo21AutenticacaoMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo21AutenticacaoNome, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo21AutenticacaoData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraModelo24.SuspendLayout()
    Me.fraModelo24Substituto.SuspendLayout()
    DirectCast(Me.mskModelo24SubstitutoMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo24SubstitutoNome, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo24SubstitutoData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraModelo24Contabil.SuspendLayout()
    DirectCast(Me.mskModelo24ContabilCrc, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo24ContabilMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo24ContabilNome, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo24ContabilData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraModelo24Substituido.SuspendLayout()
    DirectCast(Me.mskModelo24SubstituidoMatricula, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo24SubstituidoNome, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo24SubstituidoData, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraModelo24Exercicio.SuspendLayout()
    DirectCast(Me.mskModelo24Exercicio, System.ComponentModel.ISupportInitialize).BeginInit()
    DirectCast(Me.mskModelo24UnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraModelo24Declaracao.SuspendLayout()
    Me.SuspendLayout()
    '
    'sbbButtonBar
    '
    Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
    Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
    sbbButtonBar_B01.AccessKey = "I"
    sbbButtonBar_B01.Default = True
    sbbButtonBar_B01.Text = "Imprime"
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
    Me.sbbButtonBar.Size = New System.Drawing.Size(839, 39)
    Me.sbbButtonBar.TabIndex = 0
    '
    'fraTipoModelo
    '
    Me.fraTipoModelo.BackColor = System.Drawing.SystemColors.Control
    Me.fraTipoModelo.Controls.Add(Me.optModelo27)
    Me.fraTipoModelo.Controls.Add(Me.optModelo20)
    Me.fraTipoModelo.Controls.Add(Me.optModelo17)
    Me.fraTipoModelo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraTipoModelo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraTipoModelo.Location = New System.Drawing.Point(12, 45)
    Me.fraTipoModelo.Name = "fraTipoModelo"
    Me.fraTipoModelo.Size = New System.Drawing.Size(820, 70)
    Me.fraTipoModelo.TabIndex = 1
    Me.fraTipoModelo.TabStop = False
    Me.fraTipoModelo.Text = "Modelo "
    '
    'optModelo27
    '
    Me.optModelo27.BackColor = System.Drawing.SystemColors.Control
    Me.optModelo27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optModelo27.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optModelo27.Location = New System.Drawing.Point(7, 48)
    Me.optModelo27.Name = "optModelo27"
    Me.optModelo27.Size = New System.Drawing.Size(444, 18)
    Me.optModelo27.TabIndex = 2
    Me.optModelo27.TabStop = True
    Me.optModelo27.Text = "Modelo 27 - Demonstrativo da Movimentação dos Bens em Almoxarifado no Exercício"
    Me.optModelo27.UseVisualStyleBackColor = False
    '
    'optModelo20
    '
    Me.optModelo20.BackColor = System.Drawing.SystemColors.Control
    Me.optModelo20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optModelo20.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optModelo20.Location = New System.Drawing.Point(7, 32)
    Me.optModelo20.Name = "optModelo20"
    Me.optModelo20.Size = New System.Drawing.Size(444, 18)
    Me.optModelo20.TabIndex = 1
    Me.optModelo20.TabStop = True
    Me.optModelo20.Text = "Modelo 20 - Termo de Transferência de Responsabilidade - Almoxarifado"
    Me.optModelo20.UseVisualStyleBackColor = False
    '
    'optModelo17
    '
    Me.optModelo17.BackColor = System.Drawing.SystemColors.Control
    Me.optModelo17.Checked = True
    Me.optModelo17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optModelo17.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optModelo17.Location = New System.Drawing.Point(7, 16)
    Me.optModelo17.Name = "optModelo17"
    Me.optModelo17.Size = New System.Drawing.Size(436, 18)
    Me.optModelo17.TabIndex = 0
    Me.optModelo17.TabStop = True
    Me.optModelo17.Text = "Modelo 17 - Cadastro de Responsáveis"
    Me.optModelo17.UseVisualStyleBackColor = False
    '
    'fraModelo30
    '
    Me.fraModelo30.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo30.Controls.Add(Me.frmModelo30ResponsavelContabil)
    Me.fraModelo30.Controls.Add(Me.frmModelo30ResponsavelAlmoxarifado)
    Me.fraModelo30.Controls.Add(Me.fraModelo30Filtro)
    Me.fraModelo30.Controls.Add(Me.fraModelo30Declaracao)
    Me.fraModelo30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo30.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo30.Location = New System.Drawing.Point(855, 558)
    Me.fraModelo30.Name = "fraModelo30"
    Me.fraModelo30.Size = New System.Drawing.Size(820, 394)
    Me.fraModelo30.TabIndex = 2
    Me.fraModelo30.TabStop = False
    '
    'frmModelo30ResponsavelContabil
    '
    Me.frmModelo30ResponsavelContabil.BackColor = System.Drawing.SystemColors.Control
    Me.frmModelo30ResponsavelContabil.Controls.Add(Me.mskModelo30ResponsavelContabilCRC)
    Me.frmModelo30ResponsavelContabil.Controls.Add(Me.mskModelo30ResponsavelContabilMatricula)
    Me.frmModelo30ResponsavelContabil.Controls.Add(Me.mskModelo30ResponsavelContabilNome)
    Me.frmModelo30ResponsavelContabil.Controls.Add(Me.mskModelo30ResponsavelContabilData)
    Me.frmModelo30ResponsavelContabil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.frmModelo30ResponsavelContabil.ForeColor = System.Drawing.SystemColors.ControlText
    Me.frmModelo30ResponsavelContabil.Location = New System.Drawing.Point(8, 214)
    Me.frmModelo30ResponsavelContabil.Name = "frmModelo30ResponsavelContabil"
    Me.frmModelo30ResponsavelContabil.Size = New System.Drawing.Size(805, 125)
    Me.frmModelo30ResponsavelContabil.TabIndex = 2
    Me.frmModelo30ResponsavelContabil.TabStop = False
    Me.frmModelo30ResponsavelContabil.Text = "Informações do Responsável pelos Setor Contábil"
    '
    'mskModelo30ResponsavelContabilCRC
    '
    Me.mskModelo30ResponsavelContabilCRC.Caption = "CRC-RJ:"
    Me.mskModelo30ResponsavelContabilCRC.ConsiderNullAsZero = False
    Me.mskModelo30ResponsavelContabilCRC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30ResponsavelContabilCRC.KeyPreview = True
    Me.mskModelo30ResponsavelContabilCRC.Location = New System.Drawing.Point(47, 71)
    Me.mskModelo30ResponsavelContabilCRC.MaxLength = 32767
    Me.mskModelo30ResponsavelContabilCRC.Name = "mskModelo30ResponsavelContabilCRC"
    Me.mskModelo30ResponsavelContabilCRC.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo30ResponsavelContabilCRC.Size = New System.Drawing.Size(193, 20)
    Me.mskModelo30ResponsavelContabilCRC.TabIndex = 2
    '
    'mskModelo30ResponsavelContabilMatricula
    '
    Me.mskModelo30ResponsavelContabilMatricula.Caption = "Matrícula:"
    Me.mskModelo30ResponsavelContabilMatricula.ConsiderNullAsZero = False
    Me.mskModelo30ResponsavelContabilMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30ResponsavelContabilMatricula.KeyPreview = True
    Me.mskModelo30ResponsavelContabilMatricula.Location = New System.Drawing.Point(43, 45)
    Me.mskModelo30ResponsavelContabilMatricula.MaxLength = 32767
    Me.mskModelo30ResponsavelContabilMatricula.Name = "mskModelo30ResponsavelContabilMatricula"
    Me.mskModelo30ResponsavelContabilMatricula.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo30ResponsavelContabilMatricula.Size = New System.Drawing.Size(197, 20)
    Me.mskModelo30ResponsavelContabilMatricula.TabIndex = 1
    '
    'mskModelo30ResponsavelContabilNome
    '
    Me.mskModelo30ResponsavelContabilNome.Caption = "Nome:"
    Me.mskModelo30ResponsavelContabilNome.ConsiderNullAsZero = False
    Me.mskModelo30ResponsavelContabilNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30ResponsavelContabilNome.KeyPreview = True
    Me.mskModelo30ResponsavelContabilNome.Location = New System.Drawing.Point(59, 19)
    Me.mskModelo30ResponsavelContabilNome.MaxLength = 32767
    Me.mskModelo30ResponsavelContabilNome.Name = "mskModelo30ResponsavelContabilNome"
    Me.mskModelo30ResponsavelContabilNome.Size = New System.Drawing.Size(432, 20)
    Me.mskModelo30ResponsavelContabilNome.TabIndex = 0
    '
    'mskModelo30ResponsavelContabilData
    '
    Me.mskModelo30ResponsavelContabilData.Caption = "Data:"
    Me.mskModelo30ResponsavelContabilData.ConsiderNullAsZero = False
    Me.mskModelo30ResponsavelContabilData.DataType = SUControls.SUMaskDataType.suiDateTime
    Me.mskModelo30ResponsavelContabilData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30ResponsavelContabilData.KeyPreview = True
    Me.mskModelo30ResponsavelContabilData.Location = New System.Drawing.Point(63, 97)
    Me.mskModelo30ResponsavelContabilData.Mask = "DD/MM/YYYY"
    Me.mskModelo30ResponsavelContabilData.Name = "mskModelo30ResponsavelContabilData"
    Me.mskModelo30ResponsavelContabilData.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo30ResponsavelContabilData.Size = New System.Drawing.Size(118, 20)
    Me.mskModelo30ResponsavelContabilData.TabIndex = 3
    '
    'frmModelo30ResponsavelAlmoxarifado
    '
    Me.frmModelo30ResponsavelAlmoxarifado.BackColor = System.Drawing.SystemColors.Control
    Me.frmModelo30ResponsavelAlmoxarifado.Controls.Add(Me.mskModelo30ResponsavelAlmoxarifadoMatricula)
    Me.frmModelo30ResponsavelAlmoxarifado.Controls.Add(Me.mskModelo30ResponsavelAlmoxarifadoNome)
    Me.frmModelo30ResponsavelAlmoxarifado.Controls.Add(Me.mskModelo30ResponsavelAlmoxarifadoData)
    Me.frmModelo30ResponsavelAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.frmModelo30ResponsavelAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
    Me.frmModelo30ResponsavelAlmoxarifado.Location = New System.Drawing.Point(7, 110)
    Me.frmModelo30ResponsavelAlmoxarifado.Name = "frmModelo30ResponsavelAlmoxarifado"
    Me.frmModelo30ResponsavelAlmoxarifado.Size = New System.Drawing.Size(805, 98)
    Me.frmModelo30ResponsavelAlmoxarifado.TabIndex = 1
    Me.frmModelo30ResponsavelAlmoxarifado.TabStop = False
    Me.frmModelo30ResponsavelAlmoxarifado.Text = "Informações do Responsável pelos Bens em Almoxarifado"
    '
    'mskModelo30ResponsavelAlmoxarifadoMatricula
    '
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.Caption = "Matrícula:"
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.ConsiderNullAsZero = False
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.KeyPreview = True
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.Location = New System.Drawing.Point(44, 45)
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.MaxLength = 32767
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.Name = "mskModelo30ResponsavelAlmoxarifadoMatricula"
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.Size = New System.Drawing.Size(198, 20)
    Me.mskModelo30ResponsavelAlmoxarifadoMatricula.TabIndex = 1
    '
    'mskModelo30ResponsavelAlmoxarifadoNome
    '
    Me.mskModelo30ResponsavelAlmoxarifadoNome.Caption = "Nome:"
    Me.mskModelo30ResponsavelAlmoxarifadoNome.ConsiderNullAsZero = False
    Me.mskModelo30ResponsavelAlmoxarifadoNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30ResponsavelAlmoxarifadoNome.KeyPreview = True
    Me.mskModelo30ResponsavelAlmoxarifadoNome.Location = New System.Drawing.Point(60, 19)
    Me.mskModelo30ResponsavelAlmoxarifadoNome.MaxLength = 32767
    Me.mskModelo30ResponsavelAlmoxarifadoNome.Name = "mskModelo30ResponsavelAlmoxarifadoNome"
    Me.mskModelo30ResponsavelAlmoxarifadoNome.Size = New System.Drawing.Size(433, 20)
    Me.mskModelo30ResponsavelAlmoxarifadoNome.TabIndex = 0
    '
    'mskModelo30ResponsavelAlmoxarifadoData
    '
    Me.mskModelo30ResponsavelAlmoxarifadoData.Caption = "Data:"
    Me.mskModelo30ResponsavelAlmoxarifadoData.ConsiderNullAsZero = False
    Me.mskModelo30ResponsavelAlmoxarifadoData.DataType = SUControls.SUMaskDataType.suiDateTime
    Me.mskModelo30ResponsavelAlmoxarifadoData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30ResponsavelAlmoxarifadoData.KeyPreview = True
    Me.mskModelo30ResponsavelAlmoxarifadoData.Location = New System.Drawing.Point(64, 71)
    Me.mskModelo30ResponsavelAlmoxarifadoData.Mask = "DD/MM/YYYY"
    Me.mskModelo30ResponsavelAlmoxarifadoData.Name = "mskModelo30ResponsavelAlmoxarifadoData"
    Me.mskModelo30ResponsavelAlmoxarifadoData.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo30ResponsavelAlmoxarifadoData.Size = New System.Drawing.Size(118, 20)
    Me.mskModelo30ResponsavelAlmoxarifadoData.TabIndex = 2
    '
    'fraModelo30Filtro
    '
    Me.fraModelo30Filtro.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo30Filtro.Controls.Add(Me.mskModelo30FiltroAlmoxarifado)
    Me.fraModelo30Filtro.Controls.Add(Me.mskModelo30FiltroUnidadeGestora)
    Me.fraModelo30Filtro.Controls.Add(Me.mskModelo30FiltroDataFinal)
    Me.fraModelo30Filtro.Controls.Add(Me.mskModelo30FiltroDataInicial)
    Me.fraModelo30Filtro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo30Filtro.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo30Filtro.Location = New System.Drawing.Point(7, 8)
    Me.fraModelo30Filtro.Name = "fraModelo30Filtro"
    Me.fraModelo30Filtro.Size = New System.Drawing.Size(805, 95)
    Me.fraModelo30Filtro.TabIndex = 0
    Me.fraModelo30Filtro.TabStop = False
    '
    'mskModelo30FiltroAlmoxarifado
    '
    Me.mskModelo30FiltroAlmoxarifado.Alignment = SUControls.SUMaskAlignment.suiLeft
    Me.mskModelo30FiltroAlmoxarifado.Caption = "Almoxarifado:"
    Me.mskModelo30FiltroAlmoxarifado.ConsiderNullAsZero = False
    Me.mskModelo30FiltroAlmoxarifado.DataType = SUControls.SUMaskDataType.suiString
    Me.mskModelo30FiltroAlmoxarifado.DescriptionLength = 30
    Me.mskModelo30FiltroAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30FiltroAlmoxarifado.HelpButton = True
    Me.mskModelo30FiltroAlmoxarifado.KeyPreview = True
    Me.mskModelo30FiltroAlmoxarifado.Location = New System.Drawing.Point(28, 67)
    Me.mskModelo30FiltroAlmoxarifado.Mask = "###0"
    Me.mskModelo30FiltroAlmoxarifado.Name = "mskModelo30FiltroAlmoxarifado"
    Me.mskModelo30FiltroAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo30FiltroAlmoxarifado.Size = New System.Drawing.Size(465, 20)
    Me.mskModelo30FiltroAlmoxarifado.TabIndex = 3
    '
    'mskModelo30FiltroUnidadeGestora
    '
    Me.mskModelo30FiltroUnidadeGestora.Alignment = SUControls.SUMaskAlignment.suiLeft
    Me.mskModelo30FiltroUnidadeGestora.Caption = "Unidade Gestora:"
    Me.mskModelo30FiltroUnidadeGestora.ConsiderNullAsZero = False
    Me.mskModelo30FiltroUnidadeGestora.DataType = SUControls.SUMaskDataType.suiString
    Me.mskModelo30FiltroUnidadeGestora.DescriptionLength = 30
    Me.mskModelo30FiltroUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30FiltroUnidadeGestora.HelpButton = True
    Me.mskModelo30FiltroUnidadeGestora.KeyPreview = True
    Me.mskModelo30FiltroUnidadeGestora.Location = New System.Drawing.Point(8, 41)
    Me.mskModelo30FiltroUnidadeGestora.Mask = "0000"
    Me.mskModelo30FiltroUnidadeGestora.Name = "mskModelo30FiltroUnidadeGestora"
    Me.mskModelo30FiltroUnidadeGestora.Size = New System.Drawing.Size(485, 20)
    Me.mskModelo30FiltroUnidadeGestora.TabIndex = 2
    '
    'mskModelo30FiltroDataFinal
    '
    Me.mskModelo30FiltroDataFinal.Caption = "Data Final:"
    Me.mskModelo30FiltroDataFinal.ConsiderNullAsZero = False
    Me.mskModelo30FiltroDataFinal.DataType = SUControls.SUMaskDataType.suiDateTime
    Me.mskModelo30FiltroDataFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30FiltroDataFinal.HelpContextID = 1
    Me.mskModelo30FiltroDataFinal.KeyPreview = True
    Me.mskModelo30FiltroDataFinal.Location = New System.Drawing.Point(188, 15)
    Me.mskModelo30FiltroDataFinal.Mask = "DD/MM/YYYY"
    Me.mskModelo30FiltroDataFinal.Name = "mskModelo30FiltroDataFinal"
    Me.mskModelo30FiltroDataFinal.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo30FiltroDataFinal.Size = New System.Drawing.Size(139, 20)
    Me.mskModelo30FiltroDataFinal.TabIndex = 1
    '
    'mskModelo30FiltroDataInicial
    '
    Me.mskModelo30FiltroDataInicial.Caption = "Data Inicial:"
    Me.mskModelo30FiltroDataInicial.ConsiderNullAsZero = False
    Me.mskModelo30FiltroDataInicial.DataType = SUControls.SUMaskDataType.suiDateTime
    Me.mskModelo30FiltroDataInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo30FiltroDataInicial.KeyPreview = True
    Me.mskModelo30FiltroDataInicial.Location = New System.Drawing.Point(36, 15)
    Me.mskModelo30FiltroDataInicial.Mask = "DD/MM/YYYY"
    Me.mskModelo30FiltroDataInicial.Name = "mskModelo30FiltroDataInicial"
    Me.mskModelo30FiltroDataInicial.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo30FiltroDataInicial.Size = New System.Drawing.Size(146, 20)
    Me.mskModelo30FiltroDataInicial.TabIndex = 0
    '
    'fraModelo30Declaracao
    '
    Me.fraModelo30Declaracao.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo30Declaracao.Controls.Add(Me.optModelo30PossuiParidade)
    Me.fraModelo30Declaracao.Controls.Add(Me.optModelo30NaoPossuiParidade)
    Me.fraModelo30Declaracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo30Declaracao.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo30Declaracao.Location = New System.Drawing.Point(7, 345)
    Me.fraModelo30Declaracao.Name = "fraModelo24Declaracao"
    Me.fraModelo30Declaracao.Size = New System.Drawing.Size(805, 41)
    Me.fraModelo30Declaracao.TabIndex = 29
    Me.fraModelo30Declaracao.TabStop = False
    Me.fraModelo30Declaracao.Text = "Imprime Declaração"
    '
    'optModelo30NaoPossuiParidade
    '
    Me.optModelo30NaoPossuiParidade.BackColor = System.Drawing.SystemColors.Control
    Me.optModelo30NaoPossuiParidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optModelo30NaoPossuiParidade.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optModelo30NaoPossuiParidade.Location = New System.Drawing.Point(246, 20)
    Me.optModelo30NaoPossuiParidade.Name = "OptModelo30NaoPossuiParidade"
    Me.optModelo30NaoPossuiParidade.Size = New System.Drawing.Size(158, 18)
    Me.optModelo30NaoPossuiParidade.TabIndex = 4
    Me.optModelo30NaoPossuiParidade.TabStop = True
    Me.optModelo30NaoPossuiParidade.Text = "Não Possui Paridade"
    Me.optModelo30NaoPossuiParidade.UseVisualStyleBackColor = False
    '
    'optModelo30PossuiParidade
    '
    Me.optModelo30PossuiParidade.BackColor = System.Drawing.SystemColors.Control
    Me.optModelo30PossuiParidade.Checked = True
    Me.optModelo30PossuiParidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optModelo30PossuiParidade.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optModelo30PossuiParidade.Location = New System.Drawing.Point(9, 19)
    Me.optModelo30PossuiParidade.Name = "optModelo30PossuiParidade"
    Me.optModelo30PossuiParidade.Size = New System.Drawing.Size(204, 18)
    Me.optModelo30PossuiParidade.TabIndex = 3
    Me.optModelo30PossuiParidade.TabStop = True
    Me.optModelo30PossuiParidade.Text = "Possui Paridade"
    Me.optModelo30PossuiParidade.UseVisualStyleBackColor = False
    '
    'fraModelo21
    '
    Me.fraModelo21.Controls.Add(Me.fraModelo21Exercicio)
    Me.fraModelo21.Controls.Add(Me.fraModelo21Autenticacao)
    Me.fraModelo21.Location = New System.Drawing.Point(855, 125)
    Me.fraModelo21.Name = "fraModelo21"
    Me.fraModelo21.Size = New System.Drawing.Size(820, 427)
    Me.fraModelo21.TabIndex = 3
    Me.fraModelo21.TabStop = False
    '
    'fraModelo21Exercicio
    '
    Me.fraModelo21Exercicio.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo21Exercicio.Controls.Add(Me.mskModelo21Exercicio)
    Me.fraModelo21Exercicio.Controls.Add(Me.mskModelo21UnidadeGestora)
    Me.fraModelo21Exercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo21Exercicio.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo21Exercicio.Location = New System.Drawing.Point(7, 8)
    Me.fraModelo21Exercicio.Name = "fraModelo21Exercicio"
    Me.fraModelo21Exercicio.Size = New System.Drawing.Size(805, 72)
    Me.fraModelo21Exercicio.TabIndex = 0
    Me.fraModelo21Exercicio.TabStop = False
    '
    'mskModelo21Exercicio
    '
    Me.mskModelo21Exercicio.Alignment = SUControls.SUMaskAlignment.suiLeft
    Me.mskModelo21Exercicio.Caption = "Exercício:"
    Me.mskModelo21Exercicio.ConsiderNullAsZero = False
    Me.mskModelo21Exercicio.DataType = SUControls.SUMaskDataType.suiString
    Me.mskModelo21Exercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo21Exercicio.KeyPreview = True
    Me.mskModelo21Exercicio.Location = New System.Drawing.Point(44, 15)
    Me.mskModelo21Exercicio.Mask = "0000"
    Me.mskModelo21Exercicio.Name = "mskModelo21Exercicio"
    Me.mskModelo21Exercicio.Size = New System.Drawing.Size(92, 20)
    Me.mskModelo21Exercicio.TabIndex = 0
    '
    'mskModelo21UnidadeGestora
    '
    Me.mskModelo21UnidadeGestora.Alignment = SUControls.SUMaskAlignment.suiLeft
    Me.mskModelo21UnidadeGestora.Caption = "Unidade Gestora:"
    Me.mskModelo21UnidadeGestora.ConsiderNullAsZero = False
    Me.mskModelo21UnidadeGestora.DataType = SUControls.SUMaskDataType.suiString
    Me.mskModelo21UnidadeGestora.DescriptionLength = 30
    Me.mskModelo21UnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo21UnidadeGestora.HelpButton = True
    Me.mskModelo21UnidadeGestora.KeyPreview = True
    Me.mskModelo21UnidadeGestora.Location = New System.Drawing.Point(8, 41)
    Me.mskModelo21UnidadeGestora.Mask = "0000"
    Me.mskModelo21UnidadeGestora.Name = "mskModelo21UnidadeGestora"
    Me.mskModelo21UnidadeGestora.Size = New System.Drawing.Size(485, 20)
    Me.mskModelo21UnidadeGestora.TabIndex = 1
    '
    'fraModelo21Autenticacao
    '
    Me.fraModelo21Autenticacao.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo21Autenticacao.Controls.Add(Me.mskModelo21AutenticacaoCargo)
    Me.fraModelo21Autenticacao.Controls.Add(Me.mskModelo21AutenticacaoMatricula)
    Me.fraModelo21Autenticacao.Controls.Add(Me.mskModelo21AutenticacaoNome)
    Me.fraModelo21Autenticacao.Controls.Add(Me.mskModelo21AutenticacaoData)
    Me.fraModelo21Autenticacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo21Autenticacao.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo21Autenticacao.Location = New System.Drawing.Point(7, 86)
    Me.fraModelo21Autenticacao.Name = "fraModelo21Autenticacao"
    Me.fraModelo21Autenticacao.Size = New System.Drawing.Size(805, 125)
    Me.fraModelo21Autenticacao.TabIndex = 1
    Me.fraModelo21Autenticacao.TabStop = False
    Me.fraModelo21Autenticacao.Text = "Informações da Autenticação"
    '
    'mskModelo21AutenticacaoCargo
    '
    Me.mskModelo21AutenticacaoCargo.Caption = "Cargo/Função:"
    Me.mskModelo21AutenticacaoCargo.ConsiderNullAsZero = False
    Me.mskModelo21AutenticacaoCargo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo21AutenticacaoCargo.KeyPreview = True
    Me.mskModelo21AutenticacaoCargo.Location = New System.Drawing.Point(20, 71)
    Me.mskModelo21AutenticacaoCargo.MaxLength = 32767
    Me.mskModelo21AutenticacaoCargo.Name = "mskModelo21AutenticacaoCargo"
    Me.mskModelo21AutenticacaoCargo.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo21AutenticacaoCargo.Size = New System.Drawing.Size(473, 20)
    Me.mskModelo21AutenticacaoCargo.TabIndex = 2
    '
    'mskModelo21AutenticacaoMatricula
    '
    Me.mskModelo21AutenticacaoMatricula.Caption = "Matrícula:"
    Me.mskModelo21AutenticacaoMatricula.ConsiderNullAsZero = False
    Me.mskModelo21AutenticacaoMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo21AutenticacaoMatricula.KeyPreview = True
    Me.mskModelo21AutenticacaoMatricula.Location = New System.Drawing.Point(44, 45)
    Me.mskModelo21AutenticacaoMatricula.MaxLength = 32767
    Me.mskModelo21AutenticacaoMatricula.Name = "mskModelo21AutenticacaoMatricula"
    Me.mskModelo21AutenticacaoMatricula.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo21AutenticacaoMatricula.Size = New System.Drawing.Size(197, 20)
    Me.mskModelo21AutenticacaoMatricula.TabIndex = 1
    '
    'mskModelo21AutenticacaoNome
    '
    Me.mskModelo21AutenticacaoNome.Caption = "Elaborado por:"
    Me.mskModelo21AutenticacaoNome.ConsiderNullAsZero = False
    Me.mskModelo21AutenticacaoNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo21AutenticacaoNome.KeyPreview = True
    Me.mskModelo21AutenticacaoNome.Location = New System.Drawing.Point(20, 19)
    Me.mskModelo21AutenticacaoNome.MaxLength = 32767
    Me.mskModelo21AutenticacaoNome.Name = "mskModelo21AutenticacaoNome"
    Me.mskModelo21AutenticacaoNome.Size = New System.Drawing.Size(472, 20)
    Me.mskModelo21AutenticacaoNome.TabIndex = 0
    '
    'mskModelo21AutenticacaoData
    '
    Me.mskModelo21AutenticacaoData.Caption = "Data:"
    Me.mskModelo21AutenticacaoData.ConsiderNullAsZero = False
    Me.mskModelo21AutenticacaoData.DataType = SUControls.SUMaskDataType.suiDateTime
    Me.mskModelo21AutenticacaoData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo21AutenticacaoData.KeyPreview = True
    Me.mskModelo21AutenticacaoData.Location = New System.Drawing.Point(64, 97)
    Me.mskModelo21AutenticacaoData.Mask = "DD/MM/YYYY"
    Me.mskModelo21AutenticacaoData.Name = "mskModelo21AutenticacaoData"
    Me.mskModelo21AutenticacaoData.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo21AutenticacaoData.Size = New System.Drawing.Size(118, 20)
    Me.mskModelo21AutenticacaoData.TabIndex = 3
    '
    'fraModelo24
    '
    Me.fraModelo24.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo24.Controls.Add(Me.fraModelo24Substituto)
    Me.fraModelo24.Controls.Add(Me.fraModelo24Contabil)
    Me.fraModelo24.Controls.Add(Me.fraModelo24Substituido)
    Me.fraModelo24.Controls.Add(Me.fraModelo24Exercicio)
    Me.fraModelo24.Controls.Add(Me.fraModelo24Declaracao)
    Me.fraModelo24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo24.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo24.Location = New System.Drawing.Point(12, 121)
    Me.fraModelo24.Name = "fraModelo24"
    Me.fraModelo24.Size = New System.Drawing.Size(820, 474)
    Me.fraModelo24.TabIndex = 4
    Me.fraModelo24.TabStop = False
    '
    'fraModelo24Substituto
    '
    Me.fraModelo24Substituto.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo24Substituto.Controls.Add(Me.mskModelo24SubstitutoMatricula)
    Me.fraModelo24Substituto.Controls.Add(Me.mskModelo24SubstitutoNome)
    Me.fraModelo24Substituto.Controls.Add(Me.mskModelo24SubstitutoData)
    Me.fraModelo24Substituto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo24Substituto.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo24Substituto.Location = New System.Drawing.Point(7, 190)
    Me.fraModelo24Substituto.Name = "fraModelo24Substituto"
    Me.fraModelo24Substituto.Size = New System.Drawing.Size(805, 98)
    Me.fraModelo24Substituto.TabIndex = 2
    Me.fraModelo24Substituto.TabStop = False
    Me.fraModelo24Substituto.Text = "Informações do Responsável pelos Bens  em Almoxarifado - Substituto"
    '
    'mskModelo24SubstitutoMatricula
    '
    Me.mskModelo24SubstitutoMatricula.Caption = "Matrícula:"
    Me.mskModelo24SubstitutoMatricula.ConsiderNullAsZero = False
    Me.mskModelo24SubstitutoMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24SubstitutoMatricula.KeyPreview = True
    Me.mskModelo24SubstitutoMatricula.Location = New System.Drawing.Point(43, 45)
    Me.mskModelo24SubstitutoMatricula.MaxLength = 32767
    Me.mskModelo24SubstitutoMatricula.Name = "mskModelo24SubstitutoMatricula"
    Me.mskModelo24SubstitutoMatricula.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo24SubstitutoMatricula.Size = New System.Drawing.Size(198, 20)
    Me.mskModelo24SubstitutoMatricula.TabIndex = 1
    '
    'mskModelo24SubstitutoNome
    '
    Me.mskModelo24SubstitutoNome.Caption = "Nome:"
    Me.mskModelo24SubstitutoNome.ConsiderNullAsZero = False
    Me.mskModelo24SubstitutoNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24SubstitutoNome.KeyPreview = True
    Me.mskModelo24SubstitutoNome.Location = New System.Drawing.Point(59, 19)
    Me.mskModelo24SubstitutoNome.MaxLength = 32767
    Me.mskModelo24SubstitutoNome.Name = "mskModelo24SubstitutoNome"
    Me.mskModelo24SubstitutoNome.Size = New System.Drawing.Size(433, 20)
    Me.mskModelo24SubstitutoNome.TabIndex = 0
    '
    'mskModelo24SubstitutoData
    '
    Me.mskModelo24SubstitutoData.Caption = "Data:"
    Me.mskModelo24SubstitutoData.ConsiderNullAsZero = False
    Me.mskModelo24SubstitutoData.DataType = SUControls.SUMaskDataType.suiDateTime
    Me.mskModelo24SubstitutoData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24SubstitutoData.KeyPreview = True
    Me.mskModelo24SubstitutoData.Location = New System.Drawing.Point(63, 71)
    Me.mskModelo24SubstitutoData.Mask = "DD/MM/YYYY"
    Me.mskModelo24SubstitutoData.Name = "mskModelo24SubstitutoData"
    Me.mskModelo24SubstitutoData.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo24SubstitutoData.Size = New System.Drawing.Size(118, 20)
    Me.mskModelo24SubstitutoData.TabIndex = 2
    '
    'fraModelo24Contabil
    '
    Me.fraModelo24Contabil.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo24Contabil.Controls.Add(Me.mskModelo24ContabilCrc)
    Me.fraModelo24Contabil.Controls.Add(Me.mskModelo24ContabilMatricula)
    Me.fraModelo24Contabil.Controls.Add(Me.mskModelo24ContabilNome)
    Me.fraModelo24Contabil.Controls.Add(Me.mskModelo24ContabilData)
    Me.fraModelo24Contabil.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo24Contabil.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo24Contabil.Location = New System.Drawing.Point(7, 294)
    Me.fraModelo24Contabil.Name = "fraModelo24Contabil"
    Me.fraModelo24Contabil.Size = New System.Drawing.Size(805, 125)
    Me.fraModelo24Contabil.TabIndex = 3
    Me.fraModelo24Contabil.TabStop = False
    Me.fraModelo24Contabil.Text = "Informações do Responsável pelos Setor Contábil"
    '
    'mskModelo24ContabilCrc
    '
    Me.mskModelo24ContabilCrc.Caption = "CRC-RJ:"
    Me.mskModelo24ContabilCrc.ConsiderNullAsZero = False
    Me.mskModelo24ContabilCrc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24ContabilCrc.KeyPreview = True
    Me.mskModelo24ContabilCrc.Location = New System.Drawing.Point(47, 71)
    Me.mskModelo24ContabilCrc.MaxLength = 32767
    Me.mskModelo24ContabilCrc.Name = "mskModelo24ContabilCrc"
    Me.mskModelo24ContabilCrc.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo24ContabilCrc.Size = New System.Drawing.Size(193, 20)
    Me.mskModelo24ContabilCrc.TabIndex = 2
    '
    'mskModelo24ContabilMatricula
    '
    Me.mskModelo24ContabilMatricula.Caption = "Matrícula:"
    Me.mskModelo24ContabilMatricula.ConsiderNullAsZero = False
    Me.mskModelo24ContabilMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24ContabilMatricula.KeyPreview = True
    Me.mskModelo24ContabilMatricula.Location = New System.Drawing.Point(43, 45)
    Me.mskModelo24ContabilMatricula.MaxLength = 32767
    Me.mskModelo24ContabilMatricula.Name = "mskModelo24ContabilMatricula"
    Me.mskModelo24ContabilMatricula.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo24ContabilMatricula.Size = New System.Drawing.Size(197, 20)
    Me.mskModelo24ContabilMatricula.TabIndex = 1
    '
    'mskModelo24ContabilNome
    '
    Me.mskModelo24ContabilNome.Caption = "Nome:"
    Me.mskModelo24ContabilNome.ConsiderNullAsZero = False
    Me.mskModelo24ContabilNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24ContabilNome.KeyPreview = True
    Me.mskModelo24ContabilNome.Location = New System.Drawing.Point(59, 19)
    Me.mskModelo24ContabilNome.MaxLength = 32767
    Me.mskModelo24ContabilNome.Name = "mskModelo24ContabilNome"
    Me.mskModelo24ContabilNome.Size = New System.Drawing.Size(432, 20)
    Me.mskModelo24ContabilNome.TabIndex = 0
    '
    'mskModelo24ContabilData
    '
    Me.mskModelo24ContabilData.Caption = "Data:"
    Me.mskModelo24ContabilData.ConsiderNullAsZero = False
    Me.mskModelo24ContabilData.DataType = SUControls.SUMaskDataType.suiDateTime
    Me.mskModelo24ContabilData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24ContabilData.KeyPreview = True
    Me.mskModelo24ContabilData.Location = New System.Drawing.Point(63, 97)
    Me.mskModelo24ContabilData.Mask = "DD/MM/YYYY"
    Me.mskModelo24ContabilData.Name = "mskModelo24ContabilData"
    Me.mskModelo24ContabilData.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo24ContabilData.Size = New System.Drawing.Size(118, 20)
    Me.mskModelo24ContabilData.TabIndex = 3
    '
    'fraModelo24Substituido
    '
    Me.fraModelo24Substituido.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo24Substituido.Controls.Add(Me.mskModelo24SubstituidoMatricula)
    Me.fraModelo24Substituido.Controls.Add(Me.mskModelo24SubstituidoNome)
    Me.fraModelo24Substituido.Controls.Add(Me.mskModelo24SubstituidoData)
    Me.fraModelo24Substituido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo24Substituido.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo24Substituido.Location = New System.Drawing.Point(7, 86)
    Me.fraModelo24Substituido.Name = "fraModelo24Substituido"
    Me.fraModelo24Substituido.Size = New System.Drawing.Size(805, 98)
    Me.fraModelo24Substituido.TabIndex = 1
    Me.fraModelo24Substituido.TabStop = False
    Me.fraModelo24Substituido.Text = "Informações do Responsável pelos Bens em Almoxarifado  - Substituído"
    '
    'mskModelo24SubstituidoMatricula
    '
    Me.mskModelo24SubstituidoMatricula.Caption = "Matrícula:"
    Me.mskModelo24SubstituidoMatricula.ConsiderNullAsZero = False
    Me.mskModelo24SubstituidoMatricula.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24SubstituidoMatricula.KeyPreview = True
    Me.mskModelo24SubstituidoMatricula.Location = New System.Drawing.Point(45, 45)
    Me.mskModelo24SubstituidoMatricula.MaxLength = 32767
    Me.mskModelo24SubstituidoMatricula.Name = "mskModelo24SubstituidoMatricula"
    Me.mskModelo24SubstituidoMatricula.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo24SubstituidoMatricula.Size = New System.Drawing.Size(198, 20)
    Me.mskModelo24SubstituidoMatricula.TabIndex = 1
    '
    'mskModelo24SubstituidoNome
    '
    Me.mskModelo24SubstituidoNome.Caption = "Nome:"
    Me.mskModelo24SubstituidoNome.ConsiderNullAsZero = False
    Me.mskModelo24SubstituidoNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24SubstituidoNome.KeyPreview = True
    Me.mskModelo24SubstituidoNome.Location = New System.Drawing.Point(61, 19)
    Me.mskModelo24SubstituidoNome.MaxLength = 32767
    Me.mskModelo24SubstituidoNome.Name = "mskModelo24SubstituidoNome"
    Me.mskModelo24SubstituidoNome.Size = New System.Drawing.Size(433, 20)
    Me.mskModelo24SubstituidoNome.TabIndex = 0
    '
    'mskModelo24SubstituidoData
    '
    Me.mskModelo24SubstituidoData.Caption = "Data:"
    Me.mskModelo24SubstituidoData.ConsiderNullAsZero = False
    Me.mskModelo24SubstituidoData.DataType = SUControls.SUMaskDataType.suiDateTime
    Me.mskModelo24SubstituidoData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24SubstituidoData.KeyPreview = True
    Me.mskModelo24SubstituidoData.Location = New System.Drawing.Point(65, 71)
    Me.mskModelo24SubstituidoData.Mask = "DD/MM/YYYY"
    Me.mskModelo24SubstituidoData.Name = "mskModelo24SubstituidoData"
    Me.mskModelo24SubstituidoData.Scrollbars = SUControls.SUMaskScrollbars.suiBoth
    Me.mskModelo24SubstituidoData.Size = New System.Drawing.Size(118, 20)
    Me.mskModelo24SubstituidoData.TabIndex = 2
    '
    'fraModelo24Exercicio
    '
    Me.fraModelo24Exercicio.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo24Exercicio.Controls.Add(Me.mskModelo24Exercicio)
    Me.fraModelo24Exercicio.Controls.Add(Me.mskModelo24UnidadeGestora)
    Me.fraModelo24Exercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo24Exercicio.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo24Exercicio.Location = New System.Drawing.Point(7, 8)
    Me.fraModelo24Exercicio.Name = "fraModelo24Exercicio"
    Me.fraModelo24Exercicio.Size = New System.Drawing.Size(805, 72)
    Me.fraModelo24Exercicio.TabIndex = 0
    Me.fraModelo24Exercicio.TabStop = False
    '
    'mskModelo24Exercicio
    '
    Me.mskModelo24Exercicio.Alignment = SUControls.SUMaskAlignment.suiLeft
    Me.mskModelo24Exercicio.Caption = "Exercício:"
    Me.mskModelo24Exercicio.ConsiderNullAsZero = False
    Me.mskModelo24Exercicio.DataType = SUControls.SUMaskDataType.suiString
    Me.mskModelo24Exercicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24Exercicio.KeyPreview = True
    Me.mskModelo24Exercicio.Location = New System.Drawing.Point(44, 15)
    Me.mskModelo24Exercicio.Mask = "0000"
    Me.mskModelo24Exercicio.Name = "mskModelo24Exercicio"
    Me.mskModelo24Exercicio.Size = New System.Drawing.Size(92, 20)
    Me.mskModelo24Exercicio.TabIndex = 0
    '
    'mskModelo24UnidadeGestora
    '
    Me.mskModelo24UnidadeGestora.Alignment = SUControls.SUMaskAlignment.suiLeft
    Me.mskModelo24UnidadeGestora.Caption = "Unidade Gestora:"
    Me.mskModelo24UnidadeGestora.ConsiderNullAsZero = False
    Me.mskModelo24UnidadeGestora.DataType = SUControls.SUMaskDataType.suiString
    Me.mskModelo24UnidadeGestora.DescriptionLength = 30
    Me.mskModelo24UnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskModelo24UnidadeGestora.HelpButton = True
    Me.mskModelo24UnidadeGestora.KeyPreview = True
    Me.mskModelo24UnidadeGestora.Location = New System.Drawing.Point(8, 41)
    Me.mskModelo24UnidadeGestora.Mask = "0000"
    Me.mskModelo24UnidadeGestora.Name = "mskModelo24UnidadeGestora"
    Me.mskModelo24UnidadeGestora.Size = New System.Drawing.Size(485, 20)
    Me.mskModelo24UnidadeGestora.TabIndex = 1
    '
    'fraModelo24Declaracao
    '
    Me.fraModelo24Declaracao.BackColor = System.Drawing.SystemColors.Control
    Me.fraModelo24Declaracao.Controls.Add(Me.optModelo24NaoPossuiParidade)
    Me.fraModelo24Declaracao.Controls.Add(Me.optModelo24PossuiParidade)
    Me.fraModelo24Declaracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraModelo24Declaracao.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraModelo24Declaracao.Location = New System.Drawing.Point(7, 425)
    Me.fraModelo24Declaracao.Name = "fraModelo24Declaracao"
    Me.fraModelo24Declaracao.Size = New System.Drawing.Size(805, 41)
    Me.fraModelo24Declaracao.TabIndex = 29
    Me.fraModelo24Declaracao.TabStop = False
    Me.fraModelo24Declaracao.Text = "Imprime Declaração"
    '
    'optModelo24NaoPossuiParidade
    '
    Me.optModelo24NaoPossuiParidade.BackColor = System.Drawing.SystemColors.Control
    Me.optModelo24NaoPossuiParidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optModelo24NaoPossuiParidade.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optModelo24NaoPossuiParidade.Location = New System.Drawing.Point(246, 20)
    Me.optModelo24NaoPossuiParidade.Name = "OptModelo24NaoPossuiParidade"
    Me.optModelo24NaoPossuiParidade.Size = New System.Drawing.Size(158, 18)
    Me.optModelo24NaoPossuiParidade.TabIndex = 4
    Me.optModelo24NaoPossuiParidade.TabStop = True
    Me.optModelo24NaoPossuiParidade.Text = "Não Possui Paridade"
    Me.optModelo24NaoPossuiParidade.UseVisualStyleBackColor = False
    '
    'optModelo24PossuiParidade
    '
    Me.optModelo24PossuiParidade.BackColor = System.Drawing.SystemColors.Control
    Me.optModelo24PossuiParidade.Checked = True
    Me.optModelo24PossuiParidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optModelo24PossuiParidade.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optModelo24PossuiParidade.Location = New System.Drawing.Point(9, 19)
    Me.optModelo24PossuiParidade.Name = "optModelo24PossuiParidade"
    Me.optModelo24PossuiParidade.Size = New System.Drawing.Size(204, 18)
    Me.optModelo24PossuiParidade.TabIndex = 3
    Me.optModelo24PossuiParidade.TabStop = True
    Me.optModelo24PossuiParidade.Text = "Possui Paridade"
    Me.optModelo24PossuiParidade.UseVisualStyleBackColor = False
    '
    'frmRelatorioTCERJ2017
    '
    Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
    Me.CancelButton = Me.sbbButtonBar
    Me.ClientSize = New System.Drawing.Size(839, 602)
    Me.Controls.Add(Me.fraModelo24)
    Me.Controls.Add(Me.fraModelo21)
    Me.Controls.Add(Me.fraModelo30)
    Me.Controls.Add(Me.fraTipoModelo)
    Me.Controls.Add(Me.sbbButtonBar)
    Me.HelpContextID = 412010000
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(292, 391)
    Me.MaxButton = False
    Me.MDIChild = True
    Me.Name = "frmRelatorioTCERJ2017"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Relatórios TCE/RJ - Deliberação 277 de 24 de agosto de 2017"
    DirectCast(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraTipoModelo.ResumeLayout(False)
    Me.fraModelo30.ResumeLayout(False)
    Me.frmModelo30ResponsavelContabil.ResumeLayout(False)
    DirectCast(Me.mskModelo30ResponsavelContabilCRC, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo30ResponsavelContabilMatricula, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo30ResponsavelContabilNome, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo30ResponsavelContabilData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.frmModelo30ResponsavelAlmoxarifado.ResumeLayout(False)
    DirectCast(Me.mskModelo30ResponsavelAlmoxarifadoMatricula, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo30ResponsavelAlmoxarifadoNome, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo30ResponsavelAlmoxarifadoData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraModelo30Filtro.ResumeLayout(False)
    DirectCast(Me.mskModelo30FiltroAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo30FiltroUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo30FiltroDataFinal, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo30FiltroDataInicial, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraModelo30Declaracao.ResumeLayout(False)
    Me.fraModelo21.ResumeLayout(False)
    Me.fraModelo21Exercicio.ResumeLayout(False)
    DirectCast(Me.mskModelo21Exercicio, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo21UnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraModelo21Autenticacao.ResumeLayout(False)
    DirectCast(Me.mskModelo21AutenticacaoCargo, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo21AutenticacaoMatricula, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo21AutenticacaoNome, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo21AutenticacaoData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraModelo24.ResumeLayout(False)
    Me.fraModelo24Substituto.ResumeLayout(False)
    DirectCast(Me.mskModelo24SubstitutoMatricula, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo24SubstitutoNome, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo24SubstitutoData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraModelo24Contabil.ResumeLayout(False)
    DirectCast(Me.mskModelo24ContabilCrc, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo24ContabilMatricula, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo24ContabilNome, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo24ContabilData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraModelo24Substituido.ResumeLayout(False)
    DirectCast(Me.mskModelo24SubstituidoMatricula, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo24SubstituidoNome, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo24SubstituidoData, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraModelo24Exercicio.ResumeLayout(False)
    DirectCast(Me.mskModelo24Exercicio, System.ComponentModel.ISupportInitialize).EndInit()
    DirectCast(Me.mskModelo24UnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraModelo24Declaracao.ResumeLayout(False)
    Me.ResumeLayout(False)

End Sub
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents fraTipoModelo As SUControls.SUFrame
    Public WithEvents optModelo27 As SUControls.SUOptionButton
    Public WithEvents optModelo20 As SUControls.SUOptionButton
    Public WithEvents optModelo17 As SUControls.SUOptionButton
    Public WithEvents fraModelo30 As SUControls.SUFrame
    Public WithEvents frmModelo30ResponsavelContabil As SUControls.SUFrame
    Public WithEvents mskModelo30ResponsavelContabilCRC As SUControls.SUMask
    Public WithEvents mskModelo30ResponsavelContabilMatricula As SUControls.SUMask
    Public WithEvents mskModelo30ResponsavelContabilNome As SUControls.SUMask
    Public WithEvents mskModelo30ResponsavelContabilData As SUControls.SUMask
    Public WithEvents frmModelo30ResponsavelAlmoxarifado As SUControls.SUFrame
    Public WithEvents mskModelo30ResponsavelAlmoxarifadoMatricula As SUControls.SUMask
    Public WithEvents mskModelo30ResponsavelAlmoxarifadoNome As SUControls.SUMask
    Public WithEvents mskModelo30ResponsavelAlmoxarifadoData As SUControls.SUMask
    Public WithEvents fraModelo30Filtro As SUControls.SUFrame
    Public WithEvents mskModelo30FiltroAlmoxarifado As SUControls.SUMask
    Public WithEvents mskModelo30FiltroUnidadeGestora As SUControls.SUMask
    Public WithEvents mskModelo30FiltroDataFinal As SUControls.SUMask
    Public WithEvents mskModelo30FiltroDataInicial As SUControls.SUMask
    Public WithEvents fraModelo30Declaracao As SUControls.SUFrame
    Public WithEvents optModelo30PossuiParidade As SUControls.SUOptionButton
    Public WithEvents optModelo30NaoPossuiParidade As SUControls.SUOptionButton
    Friend WithEvents fraModelo21 As SUControls.SUFrame
    Public WithEvents fraModelo21Autenticacao As SUControls.SUFrame
    Public WithEvents mskModelo21AutenticacaoCargo As SUControls.SUMask
    Public WithEvents mskModelo21AutenticacaoMatricula As SUControls.SUMask
    Public WithEvents mskModelo21AutenticacaoNome As SUControls.SUMask
    Public WithEvents mskModelo21AutenticacaoData As SUControls.SUMask
    Public WithEvents fraModelo24 As SUControls.SUFrame
    Public WithEvents fraModelo24Contabil As SUControls.SUFrame
    Public WithEvents mskModelo24ContabilCrc As SUControls.SUMask
    Public WithEvents mskModelo24ContabilMatricula As SUControls.SUMask
    Public WithEvents mskModelo24ContabilNome As SUControls.SUMask
    Public WithEvents mskModelo24ContabilData As SUControls.SUMask
    Public WithEvents fraModelo24Substituido As SUControls.SUFrame
    Public WithEvents mskModelo24SubstituidoMatricula As SUControls.SUMask
    Public WithEvents mskModelo24SubstituidoNome As SUControls.SUMask
    Public WithEvents mskModelo24SubstituidoData As SUControls.SUMask
    Public WithEvents fraModelo24Exercicio As SUControls.SUFrame
    Public WithEvents mskModelo24UnidadeGestora As SUControls.SUMask
    Public WithEvents fraModelo24Substituto As SUControls.SUFrame
    Public WithEvents mskModelo24SubstitutoMatricula As SUControls.SUMask
    Public WithEvents mskModelo24SubstitutoNome As SUControls.SUMask
    Public WithEvents mskModelo24SubstitutoData As SUControls.SUMask
    Public WithEvents mskModelo24Exercicio As SUControls.SUMask
    Public WithEvents fraModelo21Exercicio As SUControls.SUFrame
    Public WithEvents mskModelo21Exercicio As SUControls.SUMask
    Public WithEvents mskModelo21UnidadeGestora As SUControls.SUMask
    Public WithEvents fraModelo24Declaracao As SUControls.SUFrame
    Public WithEvents optModelo24PossuiParidade As SUControls.SUOptionButton
    Public WithEvents optModelo24NaoPossuiParidade As SUControls.SUOptionButton
End Class
