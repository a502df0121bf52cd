Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGerenciaNFE
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public WithEvents txtSaida As SUControls.SUTextBox
    Public WithEvents pnlProgresso As SUControls.SUPictureBox
    Public WithEvents btnCancelarProcessamento As SUControls.SUCommandButton
    Public WithEvents progressBar As SUControls.SUProgressBar
    Public WithEvents lblStatusProgresso As SUControls.SULabel
    Public WithEvents pnlMovDescarte As SUControls.SUPictureBox
    Public WithEvents btnCancelarDescarte As SUControls.SUCommandButton
    Public WithEvents btnGravar As SUControls.SUCommandButton
    Public WithEvents cboMotivoDescarte As SUControls.SUComboBox
    Public WithEvents lblMotivoDescarte As SUControls.SULabel
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B05 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B06 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B07 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B08 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B09 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B10 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B11 As SUControls.SUButtonBarButton
    Public WithEvents SSTabNota As SUControls.SUSSTab
    Public WithEvents SSTabNota_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents cboCritica As SUControls.SUComboBox
    Public WithEvents fraDescarte As SUControls.SUFrame
    Public WithEvents mskDtDescarte0 As SUControls.SUMask
    Public WithEvents mskDtDescarte1 As SUControls.SUMask
    Public WithEvents mskCdUsuarioDescarte As SUControls.SUMask
    Public WithEvents mskCdMotivoDescarte As SUControls.SUMask
    Public WithEvents Label1_004 As SUControls.SULabel
    Public WithEvents fraProcessamento As SUControls.SUFrame
    Public WithEvents mskDtProcessamento0 As SUControls.SUMask
    Public WithEvents mskDtProcessamento1 As SUControls.SUMask
    Public WithEvents mskCdUsuarioProcessamento As SUControls.SUMask
    Public WithEvents Label1_001 As SUControls.SULabel
    Public WithEvents fraInformacoesGerais As SUControls.SUFrame
    Public WithEvents fraEmitente As SUControls.SUFrame
    Public WithEvents fraTpDocPesqEmitente As SUControls.SUFrame
    Public WithEvents optTpDocPesqEmitente0 As SUControls.SUOptionButton
    Public WithEvents optTpDocPesqEmitente1 As SUControls.SUOptionButton
    Public WithEvents optTpDocPesqEmitente2 As SUControls.SUOptionButton
    Public WithEvents optTpDocPesqEmitente3 As SUControls.SUOptionButton
    Public WithEvents mskNrCPFEmitente As SUControls.SUMask
    Public WithEvents mskNrInscricaoMunicipalEmitente As SUControls.SUMask
    Public WithEvents mskNrCNPJEmitente As SUControls.SUMask
    Public WithEvents mskNrInscricaoEstadualEmitente As SUControls.SUMask
    Public WithEvents mskNrNFE_NFSE As SUControls.SUMask
    Public WithEvents mskDtEmissao0 As SUControls.SUMask
    Public WithEvents mskDtEmissao1 As SUControls.SUMask
    Public WithEvents mskNrProtocolo As SUControls.SUMask
    Public WithEvents Label10 As SUControls.SULabel
    Public WithEvents cboTpNFE_NFSE As SUControls.SUComboBox
    Public WithEvents cboSituacao As SUControls.SUComboBox
    Public WithEvents fraTpDocumento As SUControls.SUFrame
    Public WithEvents optTpDocumento1 As SUControls.SUOptionButton
    Public WithEvents optTpDocumento0 As SUControls.SUOptionButton
    Public WithEvents txtLocalNFE_NFSE As SUControls.SUMask
    Public WithEvents fraImportacao As SUControls.SUFrame
    Public WithEvents mskCdUsuarioImportacao As SUControls.SUMask
    Public WithEvents mskDtImportacao1 As SUControls.SUMask
    Public WithEvents mskDtImportacao0 As SUControls.SUMask
    Public WithEvents Label12 As SUControls.SULabel
    Public WithEvents mskDtRecebimentoArquivo0 As SUControls.SUMask
    Public WithEvents mskDtRecebimentoArquivo1 As SUControls.SUMask
    Public WithEvents lblCritica As SUControls.SULabel
    Public WithEvents lblADataRecebimentoArquivo As SUControls.SULabel
    Public WithEvents lblTpNFE_NFSE As SUControls.SULabel
    Public WithEvents lblSituacaoNFE_NFSE As SUControls.SULabel
    Public WithEvents SSTabNota_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents trgDocumentos As SUControls.SUGrid
    Public trgDocumentos_L01 As SUControls.SUGridLayout
    Public trgDocumentos_L01C01 As SUControls.SUGridColumn
    Public trgDocumentos_L01C01V01 As SUControls.SUGridVListItem
    Public trgDocumentos_L01C01V02 As SUControls.SUGridVListItem
    Public trgDocumentos_L01C02 As SUControls.SUGridColumn
    Public trgDocumentos_L01C03 As SUControls.SUGridColumn
    Public trgDocumentos_L01C04 As SUControls.SUGridColumn
    Public trgDocumentos_L01C05 As SUControls.SUGridColumn
    Public trgDocumentos_L01C06 As SUControls.SUGridColumn
    Public trgDocumentos_L01C07 As SUControls.SUGridColumn
    Public trgDocumentos_L01C08 As SUControls.SUGridColumn
    Public trgDocumentos_L01C09 As SUControls.SUGridColumn
    Public trgDocumentos_L01C10 As SUControls.SUGridColumn
    Public trgDocumentos_L01C11 As SUControls.SUGridColumn
    Public trgDocumentos_L01C12 As SUControls.SUGridColumn
    Public trgDocumentos_L01C13 As SUControls.SUGridColumn
    Public trgDocumentos_L01C14 As SUControls.SUGridColumn
    Public trgDocumentos_L01C15 As SUControls.SUGridColumn
    Public trgDocumentos_L01C16 As SUControls.SUGridColumn
    Public trgDocumentos_L01C17 As SUControls.SUGridColumn
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGerenciaNFE))
        Dim SuButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton4 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton5 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton6 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton7 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton8 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton9 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton10 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuButtonBarButton11 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn1 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridVListItem1 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridVListItem2 As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn3 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn8 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn12 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn13 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn15 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn16 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn17 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Me.txtSaida = New SUControls.SUTextBox()
        Me.pnlProgresso = New SUControls.SUPictureBox()
        Me.btnCancelarProcessamento = New SUControls.SUCommandButton()
        Me.progressBar = New SUControls.SUProgressBar()
        Me.lblStatusProgresso = New SUControls.SULabel()
        Me.pnlMovDescarte = New SUControls.SUPictureBox()
        Me.btnCancelarDescarte = New SUControls.SUCommandButton()
        Me.btnGravar = New SUControls.SUCommandButton()
        Me.cboMotivoDescarte = New SUControls.SUComboBox()
        Me.lblMotivoDescarte = New SUControls.SULabel()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.SSTabNota = New SUControls.SUSSTab()
        Me.SSTabNota_TabPage0 = New System.Windows.Forms.TabPage()
        Me.cboCritica = New SUControls.SUComboBox()
        Me.fraDescarte = New SUControls.SUFrame()
        Me.mskDtDescarte0 = New SUControls.SUMask()
        Me.mskDtDescarte1 = New SUControls.SUMask()
        Me.mskCdUsuarioDescarte = New SUControls.SUMask()
        Me.mskCdMotivoDescarte = New SUControls.SUMask()
        Me.Label1_004 = New SUControls.SULabel()
        Me.fraProcessamento = New SUControls.SUFrame()
        Me.mskDtProcessamento0 = New SUControls.SUMask()
        Me.mskDtProcessamento1 = New SUControls.SUMask()
        Me.mskCdUsuarioProcessamento = New SUControls.SUMask()
        Me.Label1_001 = New SUControls.SULabel()
        Me.fraInformacoesGerais = New SUControls.SUFrame()
        Me.fraEmitente = New SUControls.SUFrame()
        Me.fraTpDocPesqEmitente = New SUControls.SUFrame()
        Me.optTpDocPesqEmitente0 = New SUControls.SUOptionButton()
        Me.optTpDocPesqEmitente1 = New SUControls.SUOptionButton()
        Me.optTpDocPesqEmitente2 = New SUControls.SUOptionButton()
        Me.optTpDocPesqEmitente3 = New SUControls.SUOptionButton()
        Me.mskNrCPFEmitente = New SUControls.SUMask()
        Me.mskNrInscricaoMunicipalEmitente = New SUControls.SUMask()
        Me.mskNrCNPJEmitente = New SUControls.SUMask()
        Me.mskNrInscricaoEstadualEmitente = New SUControls.SUMask()
        Me.mskNrNFE_NFSE = New SUControls.SUMask()
        Me.mskDtEmissao0 = New SUControls.SUMask()
        Me.mskDtEmissao1 = New SUControls.SUMask()
        Me.mskNrProtocolo = New SUControls.SUMask()
        Me.Label10 = New SUControls.SULabel()
        Me.cboTpNFE_NFSE = New SUControls.SUComboBox()
        Me.cboSituacao = New SUControls.SUComboBox()
        Me.fraTpDocumento = New SUControls.SUFrame()
        Me.optTpDocumento1 = New SUControls.SUOptionButton()
        Me.optTpDocumento0 = New SUControls.SUOptionButton()
        Me.txtLocalNFE_NFSE = New SUControls.SUMask()
        Me.fraImportacao = New SUControls.SUFrame()
        Me.mskCdUsuarioImportacao = New SUControls.SUMask()
        Me.mskDtImportacao1 = New SUControls.SUMask()
        Me.mskDtImportacao0 = New SUControls.SUMask()
        Me.Label12 = New SUControls.SULabel()
        Me.mskDtRecebimentoArquivo0 = New SUControls.SUMask()
        Me.mskDtRecebimentoArquivo1 = New SUControls.SUMask()
        Me.lblCritica = New SUControls.SULabel()
        Me.lblADataRecebimentoArquivo = New SUControls.SULabel()
        Me.lblTpNFE_NFSE = New SUControls.SULabel()
        Me.lblSituacaoNFE_NFSE = New SUControls.SULabel()
        Me.SSTabNota_TabPage1 = New System.Windows.Forms.TabPage()
        Me.trgDocumentos = New SUControls.SUGrid()
        CType(Me.pnlProgresso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgresso.SuspendLayout()
        CType(Me.pnlMovDescarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMovDescarte.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSTabNota, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTabNota.SuspendLayout()
        Me.SSTabNota_TabPage0.SuspendLayout()
        Me.fraDescarte.SuspendLayout()
        CType(Me.mskDtDescarte0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtDescarte1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdUsuarioDescarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdMotivoDescarte, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraProcessamento.SuspendLayout()
        CType(Me.mskDtProcessamento0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtProcessamento1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdUsuarioProcessamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraInformacoesGerais.SuspendLayout()
        Me.fraEmitente.SuspendLayout()
        Me.fraTpDocPesqEmitente.SuspendLayout()
        CType(Me.mskNrCPFEmitente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrInscricaoMunicipalEmitente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrCNPJEmitente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrInscricaoEstadualEmitente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrNFE_NFSE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtEmissao0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtEmissao1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrProtocolo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraTpDocumento.SuspendLayout()
        CType(Me.txtLocalNFE_NFSE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraImportacao.SuspendLayout()
        CType(Me.mskCdUsuarioImportacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtImportacao1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtImportacao0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtRecebimentoArquivo0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtRecebimentoArquivo1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTabNota_TabPage1.SuspendLayout()
        CType(Me.trgDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSaida
        '
        Me.txtSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSaida.Location = New System.Drawing.Point(984, 66)
        Me.txtSaida.Multiline = True
        Me.txtSaida.Name = "txtSaida"
        Me.txtSaida.Size = New System.Drawing.Size(55, 37)
        Me.txtSaida.TabIndex = 57
        Me.txtSaida.Text = "XML" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'pnlProgresso
        '
        Me.pnlProgresso.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlProgresso.BorderStyle = VB6BorderStyleConstants.vbBSNone
        Me.pnlProgresso.Controls.Add(Me.btnCancelarProcessamento)
        Me.pnlProgresso.Controls.Add(Me.progressBar)
        Me.pnlProgresso.Controls.Add(Me.lblStatusProgresso)
        Me.pnlProgresso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlProgresso.ForeColor = System.Drawing.SystemColors.Control
        Me.pnlProgresso.Location = New System.Drawing.Point(12, 590)
        Me.pnlProgresso.Name = "pnlProgresso"
        Me.pnlProgresso.Size = New System.Drawing.Size(609, 109)
        Me.pnlProgresso.TabIndex = 50
        Me.pnlProgresso.Visible = False
        '
        'btnCancelarProcessamento
        '
        Me.btnCancelarProcessamento.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarProcessamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelarProcessamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelarProcessamento.Location = New System.Drawing.Point(256, 76)
        Me.btnCancelarProcessamento.Name = "btnCancelarProcessamento"
        Me.btnCancelarProcessamento.Size = New System.Drawing.Size(87, 23)
        Me.btnCancelarProcessamento.TabIndex = 52
        Me.btnCancelarProcessamento.Text = "Cancelar"
        Me.btnCancelarProcessamento.UseVisualStyleBackColor = False
        '
        'progressBar
        '
        Me.progressBar.Align = VBRUN.AlignConstants.vbAlignNone
        Me.progressBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.progressBar.Location = New System.Drawing.Point(36, 40)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(543, 33)
        Me.progressBar.TabIndex = 51
        '
        'lblStatusProgresso
        '
        Me.lblStatusProgresso.BackColor = System.Drawing.SystemColors.Control
        Me.lblStatusProgresso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatusProgresso.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStatusProgresso.Location = New System.Drawing.Point(36, 20)
        Me.lblStatusProgresso.Name = "lblStatusProgresso"
        Me.lblStatusProgresso.Size = New System.Drawing.Size(541, 13)
        Me.lblStatusProgresso.TabIndex = 53
        Me.lblStatusProgresso.Text = "Status"
        '
        'pnlMovDescarte
        '
        Me.pnlMovDescarte.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlMovDescarte.BorderStyle = VB6BorderStyleConstants.vbBSNone
        Me.pnlMovDescarte.Controls.Add(Me.btnCancelarDescarte)
        Me.pnlMovDescarte.Controls.Add(Me.btnGravar)
        Me.pnlMovDescarte.Controls.Add(Me.cboMotivoDescarte)
        Me.pnlMovDescarte.Controls.Add(Me.lblMotivoDescarte)
        Me.pnlMovDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlMovDescarte.ForeColor = System.Drawing.SystemColors.Control
        Me.pnlMovDescarte.Location = New System.Drawing.Point(632, 590)
        Me.pnlMovDescarte.Name = "pnlMovDescarte"
        Me.pnlMovDescarte.Size = New System.Drawing.Size(481, 79)
        Me.pnlMovDescarte.TabIndex = 40
        Me.pnlMovDescarte.Visible = False
        '
        'btnCancelarDescarte
        '
        Me.btnCancelarDescarte.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancelarDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancelarDescarte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancelarDescarte.Location = New System.Drawing.Point(378, 44)
        Me.btnCancelarDescarte.Name = "btnCancelarDescarte"
        Me.btnCancelarDescarte.Size = New System.Drawing.Size(87, 23)
        Me.btnCancelarDescarte.TabIndex = 43
        Me.btnCancelarDescarte.Text = "Cancelar"
        Me.btnCancelarDescarte.UseVisualStyleBackColor = False
        '
        'btnGravar
        '
        Me.btnGravar.BackColor = System.Drawing.SystemColors.Control
        Me.btnGravar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGravar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnGravar.Location = New System.Drawing.Point(284, 44)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(87, 23)
        Me.btnGravar.TabIndex = 44
        Me.btnGravar.Text = "Gravar"
        Me.btnGravar.UseVisualStyleBackColor = False
        '
        'cboMotivoDescarte
        '
        Me.cboMotivoDescarte.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMotivoDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboMotivoDescarte.Location = New System.Drawing.Point(126, 12)
        Me.cboMotivoDescarte.Name = "cboMotivoDescarte"
        Me.cboMotivoDescarte.Size = New System.Drawing.Size(339, 21)
        Me.cboMotivoDescarte.Style = VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboMotivoDescarte.TabIndex = 42
        '
        'lblMotivoDescarte
        '
        Me.lblMotivoDescarte.BackColor = System.Drawing.SystemColors.Control
        Me.lblMotivoDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotivoDescarte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMotivoDescarte.Location = New System.Drawing.Point(22, 16)
        Me.lblMotivoDescarte.Name = "lblMotivoDescarte"
        Me.lblMotivoDescarte.Size = New System.Drawing.Size(103, 15)
        Me.lblMotivoDescarte.TabIndex = 41
        Me.lblMotivoDescarte.Text = "Motivo do Descarte:"
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "C"
        SuButtonBarButton1.[Default] = True
        SuButtonBarButton1.Text = "Consulta"
        SuButtonBarButton2.AccessKey = "A"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Atualiza"
        SuButtonBarButton3.AccessKey = "P"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Importa"
        SuButtonBarButton4.AccessKey = "X"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.Picture = CType(resources.GetObject("SuButtonBarButton4.Picture"), System.Drawing.Image)
        SuButtonBarButton4.Text = "Exporta"
        SuButtonBarButton5.AccessKey = "D"
        SuButtonBarButton5.CausesValidation = False
        SuButtonBarButton5.Picture = CType(resources.GetObject("SuButtonBarButton5.Picture"), System.Drawing.Image)
        SuButtonBarButton5.Text = "Descarta"
        SuButtonBarButton6.AccessKey = "Z"
        SuButtonBarButton6.CausesValidation = False
        SuButtonBarButton6.Picture = CType(resources.GetObject("SuButtonBarButton6.Picture"), System.Drawing.Image)
        SuButtonBarButton6.Text = "Remove Crítica de Razão Social Divergente"
        SuButtonBarButton7.AccessKey = "S"
        SuButtonBarButton7.CausesValidation = False
        SuButtonBarButton7.Picture = CType(resources.GetObject("SuButtonBarButton7.Picture"), System.Drawing.Image)
        SuButtonBarButton7.Text = "Valida NF-e no SEFAZ"
        SuButtonBarButton8.AccessKey = "V"
        SuButtonBarButton8.CausesValidation = False
        SuButtonBarButton8.Picture = CType(resources.GetObject("SuButtonBarButton8.Picture"), System.Drawing.Image)
        SuButtonBarButton8.Text = "Visualiza"
        SuButtonBarButton9.AccessKey = "E"
        SuButtonBarButton9.CausesValidation = False
        SuButtonBarButton9.[Default] = True
        SuButtonBarButton9.Text = "Exclui"
        SuButtonBarButton10.AccessKey = "I"
        SuButtonBarButton10.CausesValidation = False
        SuButtonBarButton10.[Default] = True
        SuButtonBarButton10.Text = "Imprime"
        SuButtonBarButton11.AccessKey = "L"
        SuButtonBarButton11.CausesValidation = False
        SuButtonBarButton11.[Default] = True
        SuButtonBarButton11.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton6)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton7)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton8)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton9)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton10)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton11)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(972, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'SSTabNota
        '
        Me.SSTabNota.Controls.Add(Me.SSTabNota_TabPage0)
        Me.SSTabNota.Controls.Add(Me.SSTabNota_TabPage1)
        Me.SSTabNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabNota.ItemSize = New System.Drawing.Size(62, 20)
        Me.SSTabNota.Location = New System.Drawing.Point(4, 44)
        Me.SSTabNota.Multiline = True
        Me.SSTabNota.Name = "SSTabNota"
        Me.SSTabNota.SelectedIndex = 0
        Me.SSTabNota.ShowToolTips = True
        Me.SSTabNota.Size = New System.Drawing.Size(964, 541)
        Me.SSTabNota.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.SSTabNota.Tab = 1
        Me.SSTabNota.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.SSTabNota.TabIndex = 0
        Me.SSTabNota.TabMaxWidth = 0.0!
        '
        'SSTabNota_TabPage0
        '
        Me.SSTabNota_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.SSTabNota_TabPage0.Controls.Add(Me.cboCritica)
        Me.SSTabNota_TabPage0.Controls.Add(Me.fraDescarte)
        Me.SSTabNota_TabPage0.Controls.Add(Me.fraProcessamento)
        Me.SSTabNota_TabPage0.Controls.Add(Me.fraInformacoesGerais)
        Me.SSTabNota_TabPage0.Controls.Add(Me.cboTpNFE_NFSE)
        Me.SSTabNota_TabPage0.Controls.Add(Me.cboSituacao)
        Me.SSTabNota_TabPage0.Controls.Add(Me.fraTpDocumento)
        Me.SSTabNota_TabPage0.Controls.Add(Me.txtLocalNFE_NFSE)
        Me.SSTabNota_TabPage0.Controls.Add(Me.fraImportacao)
        Me.SSTabNota_TabPage0.Controls.Add(Me.mskDtRecebimentoArquivo0)
        Me.SSTabNota_TabPage0.Controls.Add(Me.mskDtRecebimentoArquivo1)
        Me.SSTabNota_TabPage0.Controls.Add(Me.lblCritica)
        Me.SSTabNota_TabPage0.Controls.Add(Me.lblADataRecebimentoArquivo)
        Me.SSTabNota_TabPage0.Controls.Add(Me.lblTpNFE_NFSE)
        Me.SSTabNota_TabPage0.Controls.Add(Me.lblSituacaoNFE_NFSE)
        Me.SSTabNota_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabNota_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.SSTabNota_TabPage0.Name = "SSTabNota_TabPage0"
        Me.SSTabNota_TabPage0.Size = New System.Drawing.Size(956, 513)
        Me.SSTabNota_TabPage0.TabIndex = 0
        Me.SSTabNota_TabPage0.Text = "Parâmetros de Pesquisa"
        '
        'cboCritica
        '
        Me.cboCritica.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCritica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboCritica.Location = New System.Drawing.Point(336, 110)
        Me.cboCritica.Name = "cboCritica"
        Me.cboCritica.Size = New System.Drawing.Size(241, 21)
        Me.cboCritica.Style = VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboCritica.TabIndex = 7
        '
        'fraDescarte
        '
        Me.fraDescarte.BackColor = System.Drawing.SystemColors.Control
        Me.fraDescarte.Controls.Add(Me.mskDtDescarte0)
        Me.fraDescarte.Controls.Add(Me.mskDtDescarte1)
        Me.fraDescarte.Controls.Add(Me.mskCdUsuarioDescarte)
        Me.fraDescarte.Controls.Add(Me.mskCdMotivoDescarte)
        Me.fraDescarte.Controls.Add(Me.Label1_004)
        Me.fraDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraDescarte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraDescarte.Location = New System.Drawing.Point(204, 414)
        Me.fraDescarte.Name = "fraDescarte"
        Me.fraDescarte.Size = New System.Drawing.Size(573, 81)
        Me.fraDescarte.TabIndex = 14
        Me.fraDescarte.TabStop = False
        Me.fraDescarte.Text = "Descarte"
        '
        'mskDtDescarte0
        '
        Me.mskDtDescarte0.Caption = "Período:"
        Me.mskDtDescarte0.ConsiderNullAsZero = False
        Me.mskDtDescarte0.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtDescarte0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtDescarte0.KeyPreview = True
        Me.mskDtDescarte0.Location = New System.Drawing.Point(82, 34)
        Me.mskDtDescarte0.Mask = "DD/MM/YYYY"
        Me.mskDtDescarte0.Name = "mskDtDescarte0"
        Me.mskDtDescarte0.Size = New System.Drawing.Size(132, 20)
        Me.mskDtDescarte0.TabIndex = 1
        '
        'mskDtDescarte1
        '
        Me.mskDtDescarte1.ConsiderNullAsZero = False
        Me.mskDtDescarte1.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtDescarte1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtDescarte1.KeyPreview = True
        Me.mskDtDescarte1.Location = New System.Drawing.Point(236, 34)
        Me.mskDtDescarte1.Mask = "DD/MM/YYYY"
        Me.mskDtDescarte1.Name = "mskDtDescarte1"
        Me.mskDtDescarte1.Size = New System.Drawing.Size(80, 20)
        Me.mskDtDescarte1.TabIndex = 2
        '
        'mskCdUsuarioDescarte
        '
        Me.mskCdUsuarioDescarte.Alignment = SUControls.SUMaskAlignment.sumalEsquerda
        Me.mskCdUsuarioDescarte.Caption = "Usuário:"
        Me.mskCdUsuarioDescarte.ConsiderNullAsZero = False
        Me.mskCdUsuarioDescarte.DataType = SUControls.SUMaskDataType.sumadtLetra
        Me.mskCdUsuarioDescarte.DescriptionLength = 30
        Me.mskCdUsuarioDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdUsuarioDescarte.HelpButton = True
        Me.mskCdUsuarioDescarte.KeyPreview = True
        Me.mskCdUsuarioDescarte.Location = New System.Drawing.Point(86, 56)
        Me.mskCdUsuarioDescarte.Mask = "####"
        Me.mskCdUsuarioDescarte.Name = "mskCdUsuarioDescarte"
        Me.mskCdUsuarioDescarte.Size = New System.Drawing.Size(441, 20)
        Me.mskCdUsuarioDescarte.TabIndex = 4
        '
        'mskCdMotivoDescarte
        '
        Me.mskCdMotivoDescarte.Alignment = SUControls.SUMaskAlignment.sumalEsquerda
        Me.mskCdMotivoDescarte.Caption = "Motivo:"
        Me.mskCdMotivoDescarte.ConsiderNullAsZero = False
        Me.mskCdMotivoDescarte.DataType = SUControls.SUMaskDataType.sumadtLetra
        Me.mskCdMotivoDescarte.DescriptionLength = 30
        Me.mskCdMotivoDescarte.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdMotivoDescarte.HelpButton = True
        Me.mskCdMotivoDescarte.KeyPreview = True
        Me.mskCdMotivoDescarte.Location = New System.Drawing.Point(90, 12)
        Me.mskCdMotivoDescarte.Mask = "##"
        Me.mskCdMotivoDescarte.Name = "mskCdMotivoDescarte"
        Me.mskCdMotivoDescarte.Size = New System.Drawing.Size(423, 20)
        Me.mskCdMotivoDescarte.TabIndex = 0
        '
        'Label1_004
        '
        Me.Label1_004.AutoSize = True
        Me.Label1_004.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_004.Location = New System.Drawing.Point(220, 38)
        Me.Label1_004.Name = "Label1_004"
        Me.Label1_004.Size = New System.Drawing.Size(13, 13)
        Me.Label1_004.TabIndex = 3
        Me.Label1_004.Text = "a"
        '
        'fraProcessamento
        '
        Me.fraProcessamento.BackColor = System.Drawing.SystemColors.Control
        Me.fraProcessamento.Controls.Add(Me.mskDtProcessamento0)
        Me.fraProcessamento.Controls.Add(Me.mskDtProcessamento1)
        Me.fraProcessamento.Controls.Add(Me.mskCdUsuarioProcessamento)
        Me.fraProcessamento.Controls.Add(Me.Label1_001)
        Me.fraProcessamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraProcessamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraProcessamento.Location = New System.Drawing.Point(783, 424)
        Me.fraProcessamento.Name = "fraProcessamento"
        Me.fraProcessamento.Size = New System.Drawing.Size(573, 61)
        Me.fraProcessamento.TabIndex = 14
        Me.fraProcessamento.TabStop = False
        Me.fraProcessamento.Text = "Processamento"
        '
        'mskDtProcessamento0
        '
        Me.mskDtProcessamento0.Caption = "Período:"
        Me.mskDtProcessamento0.ConsiderNullAsZero = False
        Me.mskDtProcessamento0.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtProcessamento0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtProcessamento0.KeyPreview = True
        Me.mskDtProcessamento0.Location = New System.Drawing.Point(82, 16)
        Me.mskDtProcessamento0.Mask = "DD/MM/YYYY"
        Me.mskDtProcessamento0.Name = "mskDtProcessamento0"
        Me.mskDtProcessamento0.Size = New System.Drawing.Size(130, 20)
        Me.mskDtProcessamento0.TabIndex = 0
        '
        'mskDtProcessamento1
        '
        Me.mskDtProcessamento1.ConsiderNullAsZero = False
        Me.mskDtProcessamento1.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtProcessamento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtProcessamento1.HelpContextID = 8
        Me.mskDtProcessamento1.KeyPreview = True
        Me.mskDtProcessamento1.Location = New System.Drawing.Point(232, 16)
        Me.mskDtProcessamento1.Mask = "DD/MM/YYYY"
        Me.mskDtProcessamento1.Name = "mskDtProcessamento1"
        Me.mskDtProcessamento1.Size = New System.Drawing.Size(78, 20)
        Me.mskDtProcessamento1.TabIndex = 2
        '
        'mskCdUsuarioProcessamento
        '
        Me.mskCdUsuarioProcessamento.Alignment = SUControls.SUMaskAlignment.sumalEsquerda
        Me.mskCdUsuarioProcessamento.Caption = "Usuário:"
        Me.mskCdUsuarioProcessamento.ConsiderNullAsZero = False
        Me.mskCdUsuarioProcessamento.DataType = SUControls.SUMaskDataType.sumadtLetra
        Me.mskCdUsuarioProcessamento.DescriptionLength = 30
        Me.mskCdUsuarioProcessamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdUsuarioProcessamento.HelpButton = True
        Me.mskCdUsuarioProcessamento.KeyPreview = True
        Me.mskCdUsuarioProcessamento.Location = New System.Drawing.Point(86, 38)
        Me.mskCdUsuarioProcessamento.Mask = "####"
        Me.mskCdUsuarioProcessamento.Name = "mskCdUsuarioProcessamento"
        Me.mskCdUsuarioProcessamento.Size = New System.Drawing.Size(441, 20)
        Me.mskCdUsuarioProcessamento.TabIndex = 3
        '
        'Label1_001
        '
        Me.Label1_001.AutoSize = True
        Me.Label1_001.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_001.Location = New System.Drawing.Point(218, 20)
        Me.Label1_001.Name = "Label1_001"
        Me.Label1_001.Size = New System.Drawing.Size(13, 13)
        Me.Label1_001.TabIndex = 1
        Me.Label1_001.Text = "a"
        '
        'fraInformacoesGerais
        '
        Me.fraInformacoesGerais.BackColor = System.Drawing.SystemColors.Control
        Me.fraInformacoesGerais.Controls.Add(Me.fraEmitente)
        Me.fraInformacoesGerais.Controls.Add(Me.mskNrNFE_NFSE)
        Me.fraInformacoesGerais.Controls.Add(Me.mskDtEmissao0)
        Me.fraInformacoesGerais.Controls.Add(Me.mskDtEmissao1)
        Me.fraInformacoesGerais.Controls.Add(Me.mskNrProtocolo)
        Me.fraInformacoesGerais.Controls.Add(Me.Label10)
        Me.fraInformacoesGerais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraInformacoesGerais.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraInformacoesGerais.Location = New System.Drawing.Point(204, 180)
        Me.fraInformacoesGerais.Name = "fraInformacoesGerais"
        Me.fraInformacoesGerais.Size = New System.Drawing.Size(573, 171)
        Me.fraInformacoesGerais.TabIndex = 12
        Me.fraInformacoesGerais.TabStop = False
        Me.fraInformacoesGerais.Text = "Informações Gerais da NF-e"
        '
        'fraEmitente
        '
        Me.fraEmitente.BackColor = System.Drawing.SystemColors.Control
        Me.fraEmitente.Controls.Add(Me.fraTpDocPesqEmitente)
        Me.fraEmitente.Controls.Add(Me.mskNrCPFEmitente)
        Me.fraEmitente.Controls.Add(Me.mskNrInscricaoMunicipalEmitente)
        Me.fraEmitente.Controls.Add(Me.mskNrCNPJEmitente)
        Me.fraEmitente.Controls.Add(Me.mskNrInscricaoEstadualEmitente)
        Me.fraEmitente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraEmitente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraEmitente.Location = New System.Drawing.Point(76, 36)
        Me.fraEmitente.Name = "fraEmitente"
        Me.fraEmitente.Size = New System.Drawing.Size(481, 83)
        Me.fraEmitente.TabIndex = 1
        Me.fraEmitente.TabStop = False
        Me.fraEmitente.Text = "Emitente"
        '
        'fraTpDocPesqEmitente
        '
        Me.fraTpDocPesqEmitente.BackColor = System.Drawing.SystemColors.Control
        Me.fraTpDocPesqEmitente.Controls.Add(Me.optTpDocPesqEmitente0)
        Me.fraTpDocPesqEmitente.Controls.Add(Me.optTpDocPesqEmitente1)
        Me.fraTpDocPesqEmitente.Controls.Add(Me.optTpDocPesqEmitente2)
        Me.fraTpDocPesqEmitente.Controls.Add(Me.optTpDocPesqEmitente3)
        Me.fraTpDocPesqEmitente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTpDocPesqEmitente.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTpDocPesqEmitente.Location = New System.Drawing.Point(8, 14)
        Me.fraTpDocPesqEmitente.Name = "fraTpDocPesqEmitente"
        Me.fraTpDocPesqEmitente.Size = New System.Drawing.Size(365, 41)
        Me.fraTpDocPesqEmitente.TabIndex = 0
        Me.fraTpDocPesqEmitente.TabStop = False
        Me.fraTpDocPesqEmitente.Text = "Documento de Pesquisa"
        '
        'optTpDocPesqEmitente0
        '
        Me.optTpDocPesqEmitente0.BackColor = System.Drawing.SystemColors.Control
        Me.optTpDocPesqEmitente0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTpDocPesqEmitente0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTpDocPesqEmitente0.Location = New System.Drawing.Point(6, 20)
        Me.optTpDocPesqEmitente0.Name = "optTpDocPesqEmitente0"
        Me.optTpDocPesqEmitente0.Size = New System.Drawing.Size(57, 18)
        Me.optTpDocPesqEmitente0.TabIndex = 0
        Me.optTpDocPesqEmitente0.TabStop = True
        Me.optTpDocPesqEmitente0.Text = "CPF"
        Me.optTpDocPesqEmitente0.UseVisualStyleBackColor = False
        '
        'optTpDocPesqEmitente1
        '
        Me.optTpDocPesqEmitente1.BackColor = System.Drawing.SystemColors.Control
        Me.optTpDocPesqEmitente1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTpDocPesqEmitente1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTpDocPesqEmitente1.Location = New System.Drawing.Point(63, 20)
        Me.optTpDocPesqEmitente1.Name = "optTpDocPesqEmitente1"
        Me.optTpDocPesqEmitente1.Size = New System.Drawing.Size(65, 18)
        Me.optTpDocPesqEmitente1.TabIndex = 1
        Me.optTpDocPesqEmitente1.TabStop = True
        Me.optTpDocPesqEmitente1.Text = "CNPJ"
        Me.optTpDocPesqEmitente1.UseVisualStyleBackColor = False
        '
        'optTpDocPesqEmitente2
        '
        Me.optTpDocPesqEmitente2.BackColor = System.Drawing.SystemColors.Control
        Me.optTpDocPesqEmitente2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTpDocPesqEmitente2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTpDocPesqEmitente2.Location = New System.Drawing.Point(129, 20)
        Me.optTpDocPesqEmitente2.Name = "optTpDocPesqEmitente2"
        Me.optTpDocPesqEmitente2.Size = New System.Drawing.Size(123, 18)
        Me.optTpDocPesqEmitente2.TabIndex = 2
        Me.optTpDocPesqEmitente2.TabStop = True
        Me.optTpDocPesqEmitente2.Text = "Inscrição Estadual"
        Me.optTpDocPesqEmitente2.UseVisualStyleBackColor = False
        '
        'optTpDocPesqEmitente3
        '
        Me.optTpDocPesqEmitente3.BackColor = System.Drawing.SystemColors.Control
        Me.optTpDocPesqEmitente3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTpDocPesqEmitente3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTpDocPesqEmitente3.Location = New System.Drawing.Point(252, 20)
        Me.optTpDocPesqEmitente3.Name = "optTpDocPesqEmitente3"
        Me.optTpDocPesqEmitente3.Size = New System.Drawing.Size(133, 18)
        Me.optTpDocPesqEmitente3.TabIndex = 3
        Me.optTpDocPesqEmitente3.TabStop = True
        Me.optTpDocPesqEmitente3.Text = "Inscrição Municipal"
        Me.optTpDocPesqEmitente3.UseVisualStyleBackColor = False
        '
        'mskNrCPFEmitente
        '
        Me.mskNrCPFEmitente.Caption = "Número:"
        Me.mskNrCPFEmitente.ConsiderNullAsZero = False
        Me.mskNrCPFEmitente.DataType = SUControls.SUMaskDataType.sumadtLetra
        Me.mskNrCPFEmitente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCPFEmitente.HelpButton = True
        Me.mskNrCPFEmitente.KeyPreview = True
        Me.mskNrCPFEmitente.Location = New System.Drawing.Point(10, 58)
        Me.mskNrCPFEmitente.Mask = "000.000.###-##"
        Me.mskNrCPFEmitente.Name = "mskNrCPFEmitente"
        Me.mskNrCPFEmitente.Size = New System.Drawing.Size(156, 20)
        Me.mskNrCPFEmitente.TabIndex = 2
        '
        'mskNrInscricaoMunicipalEmitente
        '
        Me.mskNrInscricaoMunicipalEmitente.Caption = "Número:"
        Me.mskNrInscricaoMunicipalEmitente.ConsiderNullAsZero = False
        Me.mskNrInscricaoMunicipalEmitente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrInscricaoMunicipalEmitente.HelpButton = True
        Me.mskNrInscricaoMunicipalEmitente.KeyPreview = True
        Me.mskNrInscricaoMunicipalEmitente.Location = New System.Drawing.Point(376, 32)
        Me.mskNrInscricaoMunicipalEmitente.MaxLength = 15
        Me.mskNrInscricaoMunicipalEmitente.Name = "mskNrInscricaoMunicipalEmitente"
        Me.mskNrInscricaoMunicipalEmitente.Size = New System.Drawing.Size(190, 20)
        Me.mskNrInscricaoMunicipalEmitente.TabIndex = 1
        Me.mskNrInscricaoMunicipalEmitente.Visible = False
        '
        'mskNrCNPJEmitente
        '
        Me.mskNrCNPJEmitente.Caption = "Número:"
        Me.mskNrCNPJEmitente.ConsiderNullAsZero = False
        Me.mskNrCNPJEmitente.DataType = SUControls.SUMaskDataType.sumadtLetra
        Me.mskNrCNPJEmitente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrCNPJEmitente.HelpButton = True
        Me.mskNrCNPJEmitente.KeyPreview = True
        Me.mskNrCNPJEmitente.Location = New System.Drawing.Point(172, 58)
        Me.mskNrCNPJEmitente.Mask = "00.000.###/####-##"
        Me.mskNrCNPJEmitente.Name = "mskNrCNPJEmitente"
        Me.mskNrCNPJEmitente.Size = New System.Drawing.Size(182, 20)
        Me.mskNrCNPJEmitente.TabIndex = 3
        Me.mskNrCNPJEmitente.Visible = False
        '
        'mskNrInscricaoEstadualEmitente
        '
        Me.mskNrInscricaoEstadualEmitente.Caption = "Número:"
        Me.mskNrInscricaoEstadualEmitente.ConsiderNullAsZero = False
        Me.mskNrInscricaoEstadualEmitente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrInscricaoEstadualEmitente.HelpButton = True
        Me.mskNrInscricaoEstadualEmitente.KeyPreview = True
        Me.mskNrInscricaoEstadualEmitente.Location = New System.Drawing.Point(376, 56)
        Me.mskNrInscricaoEstadualEmitente.MaxLength = 15
        Me.mskNrInscricaoEstadualEmitente.Name = "mskNrInscricaoEstadualEmitente"
        Me.mskNrInscricaoEstadualEmitente.Size = New System.Drawing.Size(190, 20)
        Me.mskNrInscricaoEstadualEmitente.TabIndex = 4
        Me.mskNrInscricaoEstadualEmitente.Visible = False
        '
        'mskNrNFE_NFSE
        '
        Me.mskNrNFE_NFSE.Caption = "NF-e:"
        Me.mskNrNFE_NFSE.ConsiderNullAsZero = False
        Me.mskNrNFE_NFSE.DataType = SUControls.SUMaskDataType.sumadtLetra
        Me.mskNrNFE_NFSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrNFE_NFSE.KeyPreview = True
        Me.mskNrNFE_NFSE.Location = New System.Drawing.Point(96, 16)
        Me.mskNrNFE_NFSE.Mask = "###############"
        Me.mskNrNFE_NFSE.Name = "mskNrNFE_NFSE"
        Me.mskNrNFE_NFSE.Size = New System.Drawing.Size(151, 20)
        Me.mskNrNFE_NFSE.TabIndex = 0
        '
        'mskDtEmissao0
        '
        Me.mskDtEmissao0.Caption = "Período de Emissão:"
        Me.mskDtEmissao0.ConsiderNullAsZero = False
        Me.mskDtEmissao0.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtEmissao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtEmissao0.KeyPreview = True
        Me.mskDtEmissao0.Location = New System.Drawing.Point(26, 122)
        Me.mskDtEmissao0.Mask = "DD/MM/YYYY"
        Me.mskDtEmissao0.Name = "mskDtEmissao0"
        Me.mskDtEmissao0.Size = New System.Drawing.Size(188, 20)
        Me.mskDtEmissao0.TabIndex = 2
        '
        'mskDtEmissao1
        '
        Me.mskDtEmissao1.ConsiderNullAsZero = False
        Me.mskDtEmissao1.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtEmissao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtEmissao1.KeyPreview = True
        Me.mskDtEmissao1.Location = New System.Drawing.Point(236, 122)
        Me.mskDtEmissao1.Mask = "DD/MM/YYYY"
        Me.mskDtEmissao1.Name = "mskDtEmissao1"
        Me.mskDtEmissao1.Size = New System.Drawing.Size(80, 20)
        Me.mskDtEmissao1.TabIndex = 3
        '
        'mskNrProtocolo
        '
        Me.mskNrProtocolo.Caption = "Protocolo de Autorização:"
        Me.mskNrProtocolo.DataType = SUControls.SUMaskDataType.sumadtLetra
        Me.mskNrProtocolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrProtocolo.KeyPreview = True
        Me.mskNrProtocolo.Location = New System.Drawing.Point(2, 144)
        Me.mskNrProtocolo.Mask = "###############"
        Me.mskNrProtocolo.Name = "mskNrProtocolo"
        Me.mskNrProtocolo.Size = New System.Drawing.Size(284, 20)
        Me.mskNrProtocolo.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(220, 126)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(13, 13)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "a"
        '
        'cboTpNFE_NFSE
        '
        Me.cboTpNFE_NFSE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTpNFE_NFSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTpNFE_NFSE.Location = New System.Drawing.Point(336, 58)
        Me.cboTpNFE_NFSE.Name = "cboTpNFE_NFSE"
        Me.cboTpNFE_NFSE.Size = New System.Drawing.Size(147, 21)
        Me.cboTpNFE_NFSE.Style = VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboTpNFE_NFSE.TabIndex = 3
        '
        'cboSituacao
        '
        Me.cboSituacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSituacao.Location = New System.Drawing.Point(336, 84)
        Me.cboSituacao.Name = "cboSituacao"
        Me.cboSituacao.Size = New System.Drawing.Size(213, 21)
        Me.cboSituacao.Style = VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboSituacao.TabIndex = 5
        '
        'fraTpDocumento
        '
        Me.fraTpDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.fraTpDocumento.Controls.Add(Me.optTpDocumento1)
        Me.fraTpDocumento.Controls.Add(Me.optTpDocumento0)
        Me.fraTpDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTpDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTpDocumento.Location = New System.Drawing.Point(336, 14)
        Me.fraTpDocumento.Name = "fraTpDocumento"
        Me.fraTpDocumento.Size = New System.Drawing.Size(133, 39)
        Me.fraTpDocumento.TabIndex = 1
        Me.fraTpDocumento.TabStop = False
        Me.fraTpDocumento.Text = "Tipo de Documento"
        '
        'optTpDocumento1
        '
        Me.optTpDocumento1.BackColor = System.Drawing.SystemColors.Control
        Me.optTpDocumento1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTpDocumento1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTpDocumento1.Location = New System.Drawing.Point(67, 18)
        Me.optTpDocumento1.Name = "optTpDocumento1"
        Me.optTpDocumento1.Size = New System.Drawing.Size(65, 18)
        Me.optTpDocumento1.TabIndex = 3
        Me.optTpDocumento1.TabStop = True
        Me.optTpDocumento1.Text = "NFS-e"
        Me.optTpDocumento1.UseVisualStyleBackColor = False
        '
        'optTpDocumento0
        '
        Me.optTpDocumento0.BackColor = System.Drawing.SystemColors.Control
        Me.optTpDocumento0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTpDocumento0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTpDocumento0.Location = New System.Drawing.Point(10, 18)
        Me.optTpDocumento0.Name = "optTpDocumento0"
        Me.optTpDocumento0.Size = New System.Drawing.Size(59, 18)
        Me.optTpDocumento0.TabIndex = 2
        Me.optTpDocumento0.TabStop = True
        Me.optTpDocumento0.Text = "NF-e"
        Me.optTpDocumento0.UseVisualStyleBackColor = False
        '
        'txtLocalNFE_NFSE
        '
        Me.txtLocalNFE_NFSE.Caption = "Local NF-e recebidos:"
        Me.txtLocalNFE_NFSE.ConsiderNullAsZero = False
        Me.txtLocalNFE_NFSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalNFE_NFSE.HelpButton = True
        Me.txtLocalNFE_NFSE.KeyPreview = True
        Me.txtLocalNFE_NFSE.Location = New System.Drawing.Point(224, 136)
        Me.txtLocalNFE_NFSE.MaxLength = 256
        Me.txtLocalNFE_NFSE.Name = "txtLocalNFE_NFSE"
        Me.txtLocalNFE_NFSE.Size = New System.Drawing.Size(546, 20)
        Me.txtLocalNFE_NFSE.TabIndex = 8
        Me.txtLocalNFE_NFSE.Version = SUControls.SUMaskButton.sumbSelVarios
        '
        'fraImportacao
        '
        Me.fraImportacao.BackColor = System.Drawing.SystemColors.Control
        Me.fraImportacao.Controls.Add(Me.mskCdUsuarioImportacao)
        Me.fraImportacao.Controls.Add(Me.mskDtImportacao1)
        Me.fraImportacao.Controls.Add(Me.mskDtImportacao0)
        Me.fraImportacao.Controls.Add(Me.Label12)
        Me.fraImportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraImportacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraImportacao.Location = New System.Drawing.Point(204, 352)
        Me.fraImportacao.Name = "fraImportacao"
        Me.fraImportacao.Size = New System.Drawing.Size(573, 61)
        Me.fraImportacao.TabIndex = 13
        Me.fraImportacao.TabStop = False
        Me.fraImportacao.Text = "Importação"
        '
        'mskCdUsuarioImportacao
        '
        Me.mskCdUsuarioImportacao.Alignment = SUControls.SUMaskAlignment.sumalEsquerda
        Me.mskCdUsuarioImportacao.Caption = "Usuário:"
        Me.mskCdUsuarioImportacao.ConsiderNullAsZero = False
        Me.mskCdUsuarioImportacao.DataType = SUControls.SUMaskDataType.sumadtLetra
        Me.mskCdUsuarioImportacao.DescriptionLength = 30
        Me.mskCdUsuarioImportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdUsuarioImportacao.HelpButton = True
        Me.mskCdUsuarioImportacao.KeyPreview = True
        Me.mskCdUsuarioImportacao.Location = New System.Drawing.Point(86, 36)
        Me.mskCdUsuarioImportacao.Mask = "####"
        Me.mskCdUsuarioImportacao.Name = "mskCdUsuarioImportacao"
        Me.mskCdUsuarioImportacao.Size = New System.Drawing.Size(441, 20)
        Me.mskCdUsuarioImportacao.TabIndex = 2
        '
        'mskDtImportacao1
        '
        Me.mskDtImportacao1.ConsiderNullAsZero = False
        Me.mskDtImportacao1.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtImportacao1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtImportacao1.KeyPreview = True
        Me.mskDtImportacao1.Location = New System.Drawing.Point(238, 14)
        Me.mskDtImportacao1.Mask = "DD/MM/YYYY"
        Me.mskDtImportacao1.Name = "mskDtImportacao1"
        Me.mskDtImportacao1.Size = New System.Drawing.Size(80, 20)
        Me.mskDtImportacao1.TabIndex = 1
        '
        'mskDtImportacao0
        '
        Me.mskDtImportacao0.Caption = "Período:"
        Me.mskDtImportacao0.ConsiderNullAsZero = False
        Me.mskDtImportacao0.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtImportacao0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtImportacao0.KeyPreview = True
        Me.mskDtImportacao0.Location = New System.Drawing.Point(82, 14)
        Me.mskDtImportacao0.Mask = "DD/MM/YYYY"
        Me.mskDtImportacao0.Name = "mskDtImportacao0"
        Me.mskDtImportacao0.Size = New System.Drawing.Size(132, 20)
        Me.mskDtImportacao0.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(222, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(13, 13)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "a"
        '
        'mskDtRecebimentoArquivo0
        '
        Me.mskDtRecebimentoArquivo0.Caption = "Data do Recebimento do Arquivo:"
        Me.mskDtRecebimentoArquivo0.ConsiderNullAsZero = False
        Me.mskDtRecebimentoArquivo0.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtRecebimentoArquivo0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtRecebimentoArquivo0.KeyPreview = True
        Me.mskDtRecebimentoArquivo0.Location = New System.Drawing.Point(164, 160)
        Me.mskDtRecebimentoArquivo0.Mask = "DD/MM/YYYY"
        Me.mskDtRecebimentoArquivo0.Name = "mskDtRecebimentoArquivo0"
        Me.mskDtRecebimentoArquivo0.Size = New System.Drawing.Size(252, 20)
        Me.mskDtRecebimentoArquivo0.TabIndex = 9
        '
        'mskDtRecebimentoArquivo1
        '
        Me.mskDtRecebimentoArquivo1.ConsiderNullAsZero = False
        Me.mskDtRecebimentoArquivo1.DataType = SUControls.SUMaskDataType.sumadtData
        Me.mskDtRecebimentoArquivo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtRecebimentoArquivo1.KeyPreview = True
        Me.mskDtRecebimentoArquivo1.Location = New System.Drawing.Point(438, 160)
        Me.mskDtRecebimentoArquivo1.Mask = "DD/MM/YYYY"
        Me.mskDtRecebimentoArquivo1.Name = "mskDtRecebimentoArquivo1"
        Me.mskDtRecebimentoArquivo1.Size = New System.Drawing.Size(80, 20)
        Me.mskDtRecebimentoArquivo1.TabIndex = 11
        '
        'lblCritica
        '
        Me.lblCritica.BackColor = System.Drawing.SystemColors.Control
        Me.lblCritica.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCritica.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCritica.Location = New System.Drawing.Point(244, 116)
        Me.lblCritica.Name = "lblCritica"
        Me.lblCritica.Size = New System.Drawing.Size(83, 15)
        Me.lblCritica.TabIndex = 6
        Me.lblCritica.Text = "Crítica:"
        Me.lblCritica.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblADataRecebimentoArquivo
        '
        Me.lblADataRecebimentoArquivo.AutoSize = True
        Me.lblADataRecebimentoArquivo.BackColor = System.Drawing.SystemColors.Control
        Me.lblADataRecebimentoArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADataRecebimentoArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblADataRecebimentoArquivo.Location = New System.Drawing.Point(422, 164)
        Me.lblADataRecebimentoArquivo.Name = "lblADataRecebimentoArquivo"
        Me.lblADataRecebimentoArquivo.Size = New System.Drawing.Size(13, 13)
        Me.lblADataRecebimentoArquivo.TabIndex = 10
        Me.lblADataRecebimentoArquivo.Text = "a"
        '
        'lblTpNFE_NFSE
        '
        Me.lblTpNFE_NFSE.AutoSize = True
        Me.lblTpNFE_NFSE.BackColor = System.Drawing.SystemColors.Control
        Me.lblTpNFE_NFSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTpNFE_NFSE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTpNFE_NFSE.Location = New System.Drawing.Point(255, 64)
        Me.lblTpNFE_NFSE.Name = "lblTpNFE_NFSE"
        Me.lblTpNFE_NFSE.Size = New System.Drawing.Size(72, 13)
        Me.lblTpNFE_NFSE.TabIndex = 2
        Me.lblTpNFE_NFSE.Text = "Tipo de NF-e:"
        Me.lblTpNFE_NFSE.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSituacaoNFE_NFSE
        '
        Me.lblSituacaoNFE_NFSE.AutoSize = True
        Me.lblSituacaoNFE_NFSE.BackColor = System.Drawing.SystemColors.Control
        Me.lblSituacaoNFE_NFSE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacaoNFE_NFSE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSituacaoNFE_NFSE.Location = New System.Drawing.Point(275, 90)
        Me.lblSituacaoNFE_NFSE.Name = "lblSituacaoNFE_NFSE"
        Me.lblSituacaoNFE_NFSE.Size = New System.Drawing.Size(52, 13)
        Me.lblSituacaoNFE_NFSE.TabIndex = 4
        Me.lblSituacaoNFE_NFSE.Text = "Situação:"
        Me.lblSituacaoNFE_NFSE.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SSTabNota_TabPage1
        '
        Me.SSTabNota_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.SSTabNota_TabPage1.Controls.Add(Me.trgDocumentos)
        Me.SSTabNota_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSTabNota_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.SSTabNota_TabPage1.Name = "SSTabNota_TabPage1"
        Me.SSTabNota_TabPage1.Size = New System.Drawing.Size(956, 513)
        Me.SSTabNota_TabPage1.TabIndex = 1
        Me.SSTabNota_TabPage1.Text = "Relação de Documento(s) Pesquisado(s)"
        '
        'trgDocumentos
        '
        Me.trgDocumentos.AutoRedraw = True
        Me.trgDocumentos.Editable = True
        Me.trgDocumentos.FillStyle = VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDocumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDocumentos.KeyPreview = True
        SuGridVListItem1.Data = "0"
        SuGridVListItem1.Picture = CType(resources.GetObject("SuGridVListItem1.Picture"), System.Drawing.Image)
        SuGridVListItem1.Text = ""
        SuGridVListItem2.Data = "-1"
        SuGridVListItem2.Picture = CType(resources.GetObject("SuGridVListItem2.Picture"), System.Drawing.Image)
        SuGridVListItem2.Text = ""
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "X"
        SuGridColumn1.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VList.Add(SuGridVListItem2)
        SuGridColumn1.VListCycle = True
        SuGridColumn1.VListDefault = 1
        SuGridColumn1.VListStyle = 80
        SuGridColumn1.VListTranslate = True
        SuGridColumn1.Width = 3
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn2.Header = "Tipo NFe"
        SuGridColumn2.HeaderAlign = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn2.Mask = "&&&&&"
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 20
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Alignment = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn3.Header = "Arquivo"
        SuGridColumn3.HeaderAlign = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn3.Length = 10
        SuGridColumn3.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn3.ToolTipType = SUControls.SUGridToolTipType.sugtitAdaptativo
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 50
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn4.Header = "Num. da NF-e"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn4.ToolTipType = SUControls.SUGridToolTipType.sugtitAdaptativo
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 45
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn5.Header = "Emitente"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn5.Length = 0
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn5.ToolTipType = SUControls.SUGridToolTipType.sugtitAdaptativo
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 20
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Header = "Emissão"
        SuGridColumn6.Length = 0
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 10
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn7.Header = "Num. Nota Fiscal"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn7.Length = 0
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 10
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn8.Alignment = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn8.Header = "Série"
        SuGridColumn8.HeaderAlign = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn8.Length = 0
        SuGridColumn8.Mask = "000"
        SuGridColumn8.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn8.VListStyle = 0
        SuGridColumn8.Width = 9
        SuGridColumn8.ZeroIsValid = False
        SuGridColumn9.Alignment = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn9.Header = "Protocolo de Autorização"
        SuGridColumn9.HeaderAlign = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn9.Length = 0
        SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 20
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn10.Alignment = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn10.Header = "Valor"
        SuGridColumn10.HeaderAlign = SUControls.SUGridAlignment.sugalCentro
        SuGridColumn10.Length = 0
        SuGridColumn10.Mask = "0.00"
        SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn10.ToolTipType = SUControls.SUGridToolTipType.sugtitAdaptativo
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 13
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn11.Header = "Importação"
        SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.Width = 10
        SuGridColumn11.ZeroIsValid = False
        SuGridColumn12.Alignment = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn12.Header = "Usuário Importação"
        SuGridColumn12.HeaderAlign = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn12.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn12.ToolTipType = SUControls.SUGridToolTipType.sugtitAdaptativo
        SuGridColumn12.VListStyle = 0
        SuGridColumn12.Width = 30
        SuGridColumn12.ZeroIsValid = False
        SuGridColumn13.Header = "Descarte"
        SuGridColumn13.Mask = "&&&&&"
        SuGridColumn13.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn13.VListStyle = 0
        SuGridColumn13.Width = 10
        SuGridColumn13.ZeroIsValid = False
        SuGridColumn14.Alignment = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn14.Header = "Usuario Descarte"
        SuGridColumn14.HeaderAlign = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn14.Mask = "&&&&&"
        SuGridColumn14.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn14.VListStyle = 0
        SuGridColumn14.Width = 30
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn15.Header = "Processamento"
        SuGridColumn15.Mask = "&&&&&"
        SuGridColumn15.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn15.VListStyle = 0
        SuGridColumn15.Width = 13
        SuGridColumn15.ZeroIsValid = False
        SuGridColumn16.Alignment = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn16.Header = "Usuario Processamento"
        SuGridColumn16.HeaderAlign = SUControls.SUGridAlignment.sugalEsquerda
        SuGridColumn16.Mask = "&&&&&"
        SuGridColumn16.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn16.VListStyle = 0
        SuGridColumn16.Width = 30
        SuGridColumn16.ZeroIsValid = False
        SuGridColumn17.Header = "Recebimento"
        SuGridColumn17.Mask = "&&&&&"
        SuGridColumn17.Scrollbar = SUControls.SUGridScrollBar.sugsbNone
        SuGridColumn17.ToolTipType = SUControls.SUGridToolTipType.sugtitAdaptativo
        SuGridColumn17.VListStyle = 0
        SuGridColumn17.Width = 12
        SuGridColumn17.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        SuGridLayout1.Columns.Add(SuGridColumn8)
        SuGridLayout1.Columns.Add(SuGridColumn9)
        SuGridLayout1.Columns.Add(SuGridColumn10)
        SuGridLayout1.Columns.Add(SuGridColumn11)
        SuGridLayout1.Columns.Add(SuGridColumn12)
        SuGridLayout1.Columns.Add(SuGridColumn13)
        SuGridLayout1.Columns.Add(SuGridColumn14)
        SuGridLayout1.Columns.Add(SuGridColumn15)
        SuGridLayout1.Columns.Add(SuGridColumn16)
        SuGridLayout1.Columns.Add(SuGridColumn17)
        Me.trgDocumentos.Layouts.Add(SuGridLayout1)
        Me.trgDocumentos.LineInsertType = SUControls.SUGridLineInsertType.sugInsDisable
        Me.trgDocumentos.Location = New System.Drawing.Point(10, 6)
        Me.trgDocumentos.Name = "trgDocumentos"
        Me.trgDocumentos.Size = New System.Drawing.Size(941, 502)
        Me.trgDocumentos.TabIndex = 39
        '
        'frmGerenciaNFE
        '
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(972, 587)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.txtSaida)
        Me.Controls.Add(Me.pnlProgresso)
        Me.Controls.Add(Me.pnlMovDescarte)
        Me.Controls.Add(Me.SSTabNota)
        Me.HelpContextID = 203010000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(263, 112)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmGerenciaNFE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Gerenciamento da NF-e/NFS-e"
        CType(Me.pnlProgresso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgresso.ResumeLayout(False)
        CType(Me.pnlMovDescarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMovDescarte.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSTabNota, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTabNota.ResumeLayout(False)
        Me.SSTabNota_TabPage0.ResumeLayout(False)
        Me.SSTabNota_TabPage0.PerformLayout()
        Me.fraDescarte.ResumeLayout(False)
        Me.fraDescarte.PerformLayout()
        CType(Me.mskDtDescarte0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtDescarte1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdUsuarioDescarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdMotivoDescarte, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraProcessamento.ResumeLayout(False)
        Me.fraProcessamento.PerformLayout()
        CType(Me.mskDtProcessamento0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtProcessamento1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdUsuarioProcessamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraInformacoesGerais.ResumeLayout(False)
        Me.fraInformacoesGerais.PerformLayout()
        Me.fraEmitente.ResumeLayout(False)
        Me.fraTpDocPesqEmitente.ResumeLayout(False)
        CType(Me.mskNrCPFEmitente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrInscricaoMunicipalEmitente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrCNPJEmitente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrInscricaoEstadualEmitente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrNFE_NFSE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtEmissao0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtEmissao1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrProtocolo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraTpDocumento.ResumeLayout(False)
        CType(Me.txtLocalNFE_NFSE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraImportacao.ResumeLayout(False)
        Me.fraImportacao.PerformLayout()
        CType(Me.mskCdUsuarioImportacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtImportacao1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtImportacao0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtRecebimentoArquivo0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtRecebimentoArquivo1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTabNota_TabPage1.ResumeLayout(False)
        CType(Me.trgDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
