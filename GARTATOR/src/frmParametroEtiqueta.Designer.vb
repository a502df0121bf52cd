<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParametroEtiqueta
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

    Public lblRepeticoes As VBLibrary.VB6ControlArray(Of SUControls.SULabel)
    Public lbldsCampo As VBLibrary.VB6ControlArray(Of SUControls.SULabel)


    ' The control arrays are built after InitializeComponent, so the form is built through
    ' InitializeComponents (the compiler-made constructor would call InitializeComponent only).
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()

        MyBase.ObjectIsInitializing = True

        ' NOTE: The following procedure is required by the Windows Form Designer
        ' It can be modified using the Form Editor.  Do not modify it using the
        ' code editor.
        InitializeComponent()

        Me.lblRepeticoes = New VBLibrary.VB6ControlArray(Of SUControls.SULabel)(Me.lblRepeticoes_000)
        Me.lbldsCampo = New VBLibrary.VB6ControlArray(Of SUControls.SULabel)(Me.lbldsCampo_000)
        MyBase.ObjectIsInitializing = False
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Form Editor.  Do not modify it using the
    'code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParametroEtiqueta))
        Me.chkNotaFiscal = New SUControls.SUCheckBox()
        Me.txtnmRelatorio = New SUControls.SUMask()
        Me.mskcdRelatorio = New SUControls.SUMask()
        Me.picPrincipal = New SUControls.SUTab()
        Me.picPrincipal_TabPage0 = New System.Windows.Forms.TabPage()
        Me.panPagina1 = New SUControls.SUPictureBox()
        Me.fraTamanhoEtiqueta = New SUControls.SUFrame()
        Me.msknrEtiquetaVertical = New SUControls.SUMask()
        Me.mskNumeroVias = New SUControls.SUMask()
        Me.msknrLinhaEtiqueta = New SUControls.SUMask()
        Me.msknrColunaEtiqueta = New SUControls.SUMask()
        Me.msknrOcorrEtiqueta = New SUControls.SUMask()
        Me.fraEspacoEntreContracheque = New SUControls.SUFrame()
        Me.cboTipoImpressora = New SUControls.SUComboBox()
        Me.cboTipoImpressao = New SUControls.SUComboBox()
        Me.msknrLinhaEntreEtiqueta = New SUControls.SUMask()
        Me.msknrColunaEntreEtiqueta = New SUControls.SUMask()
        Me.Label7 = New SUControls.SULabel()
        Me.Label2 = New SUControls.SULabel()
        Me.picPrincipal_TabPage1 = New System.Windows.Forms.TabPage()
        Me.panPagina2 = New SUControls.SUPictureBox()
        Me.hsbScroll = New SUControls.SUHScrollBar()
        Me.vsbScroll = New SUControls.SUVScrollBar()
        Me.picBordaGeral = New SUControls.SUPictureBox()
        Me.picBordaEtiqueta = New SUControls.SUPictureBox()
        Me.picEtiqueta = New SUControls.SUPictureBox()
        Me.lblRepeticoes_000 = New SUControls.SULabel()
        Me.lblnmCampo = New SUControls.SULabel()
        Me.lbldsCampo_000 = New SUControls.SULabel()
        Me.picBordaEscalaH = New SUControls.SUPictureBox()
        Me.picEscalaH = New SUControls.SUPictureBox()
        Me.picBordaEscalaV = New SUControls.SUPictureBox()
        Me.picEscalaV = New SUControls.SUPictureBox()
        Me.lblDetalhe = New SUControls.SULabel()
        Me.lbldsSubDivida = New SUControls.SULabel()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.txtnmRelatorio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdRelatorio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPrincipal.SuspendLayout()
        Me.picPrincipal_TabPage0.SuspendLayout()
        CType(Me.panPagina1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPagina1.SuspendLayout()
        Me.fraTamanhoEtiqueta.SuspendLayout()
        CType(Me.msknrEtiquetaVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNumeroVias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrLinhaEtiqueta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrColunaEtiqueta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrOcorrEtiqueta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraEspacoEntreContracheque.SuspendLayout()
        CType(Me.msknrLinhaEntreEtiqueta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrColunaEntreEtiqueta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPrincipal_TabPage1.SuspendLayout()
        CType(Me.panPagina2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPagina2.SuspendLayout()
        CType(Me.picBordaGeral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBordaGeral.SuspendLayout()
        CType(Me.picBordaEtiqueta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBordaEtiqueta.SuspendLayout()
        CType(Me.picEtiqueta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picEtiqueta.SuspendLayout()
        CType(Me.picBordaEscalaH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBordaEscalaH.SuspendLayout()
        CType(Me.picEscalaH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBordaEscalaV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBordaEscalaV.SuspendLayout()
        CType(Me.picEscalaV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkNotaFiscal
        '
        Me.chkNotaFiscal.BackColor = System.Drawing.SystemColors.Control
        Me.chkNotaFiscal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNotaFiscal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNotaFiscal.HelpContextID = 90
        Me.chkNotaFiscal.Location = New System.Drawing.Point(128, 94)
        Me.chkNotaFiscal.Name = "chkNotaFiscal"
        Me.chkNotaFiscal.Size = New System.Drawing.Size(307, 18)
        Me.chkNotaFiscal.TabIndex = 2
        Me.chkNotaFiscal.Text = "Somente Materiais das Notas Fiscais"
        Me.chkNotaFiscal.UseVisualStyleBackColor = False
        '
        'txtnmRelatorio
        '
        Me.txtnmRelatorio.Caption = "Descrição da Etiqueta:"
        Me.txtnmRelatorio.ConsiderNullAsZero = False
        Me.txtnmRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnmRelatorio.KeyPreview = True
        Me.txtnmRelatorio.Location = New System.Drawing.Point(12, 69)
        Me.txtnmRelatorio.MaxLength = 30
        Me.txtnmRelatorio.Name = "txtnmRelatorio"
        Me.txtnmRelatorio.Size = New System.Drawing.Size(417, 20)
        Me.txtnmRelatorio.TabIndex = 1
        '
        'mskcdRelatorio
        '
        Me.mskcdRelatorio.Caption = "Código da Etiqueta:"
        Me.mskcdRelatorio.ConsiderNullAsZero = False
        Me.mskcdRelatorio.DataType = SUControls.SUMaskDataType.NumeroInteiro
        Me.mskcdRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdRelatorio.HelpButton = True
        Me.mskcdRelatorio.KeyPreview = True
        Me.mskcdRelatorio.Location = New System.Drawing.Point(24, 45)
        Me.mskcdRelatorio.Mask = "##"
        Me.mskcdRelatorio.Name = "mskcdRelatorio"
        Me.mskcdRelatorio.Size = New System.Drawing.Size(145, 20)
        Me.mskcdRelatorio.TabIndex = 0
        '
        'picPrincipal
        '
        Me.picPrincipal.Controls.Add(Me.picPrincipal_TabPage0)
        Me.picPrincipal.Controls.Add(Me.picPrincipal_TabPage1)
        Me.picPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPrincipal.ItemSize = New System.Drawing.Size(62, 20)
        Me.picPrincipal.Location = New System.Drawing.Point(3, 121)
        Me.picPrincipal.Multiline = True
        Me.picPrincipal.Name = "picPrincipal"
        Me.picPrincipal.SelectedIndex = 0
        Me.picPrincipal.ShowToolTips = True
        Me.picPrincipal.Size = New System.Drawing.Size(636, 228)
        Me.picPrincipal.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picPrincipal.Tab = 0
        Me.picPrincipal.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picPrincipal.TabIndex = 17
        Me.picPrincipal.TabMaxWidth = 0!
        Me.picPrincipal.TabStop = False
        '
        'picPrincipal_TabPage0
        '
        Me.picPrincipal_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picPrincipal_TabPage0.Controls.Add(Me.panPagina1)
        Me.picPrincipal_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPrincipal_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picPrincipal_TabPage0.Name = "picPrincipal_TabPage0"
        Me.picPrincipal_TabPage0.Size = New System.Drawing.Size(628, 200)
        Me.picPrincipal_TabPage0.TabIndex = 0
        Me.picPrincipal_TabPage0.Text = "Parametrização"
        '
        'panPagina1
        '
        Me.panPagina1.BackColor = System.Drawing.SystemColors.Control
        Me.panPagina1.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6NoBorder
        Me.panPagina1.Controls.Add(Me.fraTamanhoEtiqueta)
        Me.panPagina1.Controls.Add(Me.fraEspacoEntreContracheque)
        Me.panPagina1.Font = New System.Drawing.Font("Microsoft Sans Serif", 13.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panPagina1.ForeColor = System.Drawing.SystemColors.Control
        Me.panPagina1.Location = New System.Drawing.Point(4, 4)
        Me.panPagina1.Name = "panPagina1"
        Me.panPagina1.Size = New System.Drawing.Size(601, 200)
        Me.panPagina1.TabIndex = 14
        '
        'fraTamanhoEtiqueta
        '
        Me.fraTamanhoEtiqueta.BackColor = System.Drawing.SystemColors.Control
        Me.fraTamanhoEtiqueta.Controls.Add(Me.msknrEtiquetaVertical)
        Me.fraTamanhoEtiqueta.Controls.Add(Me.mskNumeroVias)
        Me.fraTamanhoEtiqueta.Controls.Add(Me.msknrLinhaEtiqueta)
        Me.fraTamanhoEtiqueta.Controls.Add(Me.msknrColunaEtiqueta)
        Me.fraTamanhoEtiqueta.Controls.Add(Me.msknrOcorrEtiqueta)
        Me.fraTamanhoEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTamanhoEtiqueta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTamanhoEtiqueta.Location = New System.Drawing.Point(16, 16)
        Me.fraTamanhoEtiqueta.Name = "fraTamanhoEtiqueta"
        Me.fraTamanhoEtiqueta.Size = New System.Drawing.Size(241, 169)
        Me.fraTamanhoEtiqueta.TabIndex = 16
        Me.fraTamanhoEtiqueta.TabStop = False
        Me.fraTamanhoEtiqueta.Text = "Tamanho da etiqueta e do formulário"
        '
        'msknrEtiquetaVertical
        '
        Me.msknrEtiquetaVertical.Caption = "Quantidade de Etiquetas na Vertical:"
        Me.msknrEtiquetaVertical.ConsiderNullAsZero = False
        Me.msknrEtiquetaVertical.DataType = SUControls.SUMaskDataType.NumeroInteiro
        Me.msknrEtiquetaVertical.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrEtiquetaVertical.HelpContextID = 7
        Me.msknrEtiquetaVertical.KeyPreview = True
        Me.msknrEtiquetaVertical.Location = New System.Drawing.Point(13, 114)
        Me.msknrEtiquetaVertical.Mask = "##"
        Me.msknrEtiquetaVertical.Name = "msknrEtiquetaVertical"
        Me.msknrEtiquetaVertical.Size = New System.Drawing.Size(206, 20)
        Me.msknrEtiquetaVertical.TabIndex = 6
        '
        'mskNumeroVias
        '
        Me.mskNumeroVias.Caption = "Número de Vias:"
        Me.mskNumeroVias.ConsiderNullAsZero = False
        Me.mskNumeroVias.DataType = SUControls.SUMaskDataType.NumeroInteiro
        Me.mskNumeroVias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNumeroVias.HelpContextID = 8
        Me.mskNumeroVias.KeyPreview = True
        Me.mskNumeroVias.Location = New System.Drawing.Point(109, 140)
        Me.mskNumeroVias.Mask = "##"
        Me.mskNumeroVias.Name = "mskNumeroVias"
        Me.mskNumeroVias.Size = New System.Drawing.Size(110, 20)
        Me.mskNumeroVias.TabIndex = 7
        '
        'msknrLinhaEtiqueta
        '
        Me.msknrLinhaEtiqueta.Caption = "Número de Linhas na Etiqueta:"
        Me.msknrLinhaEtiqueta.ConsiderNullAsZero = False
        Me.msknrLinhaEtiqueta.DataType = SUControls.SUMaskDataType.NumeroInteiro
        Me.msknrLinhaEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrLinhaEtiqueta.HelpContextID = 4
        Me.msknrLinhaEtiqueta.KeyPreview = True
        Me.msknrLinhaEtiqueta.Location = New System.Drawing.Point(41, 36)
        Me.msknrLinhaEtiqueta.Mask = "##"
        Me.msknrLinhaEtiqueta.Name = "msknrLinhaEtiqueta"
        Me.msknrLinhaEtiqueta.Size = New System.Drawing.Size(178, 20)
        Me.msknrLinhaEtiqueta.TabIndex = 3
        '
        'msknrColunaEtiqueta
        '
        Me.msknrColunaEtiqueta.Caption = "Número de Colunas na Etiqueta:"
        Me.msknrColunaEtiqueta.ConsiderNullAsZero = False
        Me.msknrColunaEtiqueta.DataType = SUControls.SUMaskDataType.NumeroInteiro
        Me.msknrColunaEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrColunaEtiqueta.HelpContextID = 5
        Me.msknrColunaEtiqueta.KeyPreview = True
        Me.msknrColunaEtiqueta.Location = New System.Drawing.Point(33, 62)
        Me.msknrColunaEtiqueta.Mask = "###"
        Me.msknrColunaEtiqueta.Name = "msknrColunaEtiqueta"
        Me.msknrColunaEtiqueta.Size = New System.Drawing.Size(194, 20)
        Me.msknrColunaEtiqueta.TabIndex = 4
        '
        'msknrOcorrEtiqueta
        '
        Me.msknrOcorrEtiqueta.Caption = "Quantidade de Etiquetas na Horizontal:"
        Me.msknrOcorrEtiqueta.ConsiderNullAsZero = False
        Me.msknrOcorrEtiqueta.DataType = SUControls.SUMaskDataType.NumeroInteiro
        Me.msknrOcorrEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrOcorrEtiqueta.HelpContextID = 6
        Me.msknrOcorrEtiqueta.KeyPreview = True
        Me.msknrOcorrEtiqueta.Location = New System.Drawing.Point(1, 88)
        Me.msknrOcorrEtiqueta.Mask = "##"
        Me.msknrOcorrEtiqueta.Name = "msknrOcorrEtiqueta"
        Me.msknrOcorrEtiqueta.Size = New System.Drawing.Size(218, 20)
        Me.msknrOcorrEtiqueta.TabIndex = 5
        '
        'fraEspacoEntreContracheque
        '
        Me.fraEspacoEntreContracheque.BackColor = System.Drawing.SystemColors.Control
        Me.fraEspacoEntreContracheque.Controls.Add(Me.cboTipoImpressora)
        Me.fraEspacoEntreContracheque.Controls.Add(Me.cboTipoImpressao)
        Me.fraEspacoEntreContracheque.Controls.Add(Me.msknrLinhaEntreEtiqueta)
        Me.fraEspacoEntreContracheque.Controls.Add(Me.msknrColunaEntreEtiqueta)
        Me.fraEspacoEntreContracheque.Controls.Add(Me.Label7)
        Me.fraEspacoEntreContracheque.Controls.Add(Me.Label2)
        Me.fraEspacoEntreContracheque.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraEspacoEntreContracheque.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraEspacoEntreContracheque.Location = New System.Drawing.Point(267, 16)
        Me.fraEspacoEntreContracheque.Name = "fraEspacoEntreContracheque"
        Me.fraEspacoEntreContracheque.Size = New System.Drawing.Size(315, 169)
        Me.fraEspacoEntreContracheque.TabIndex = 21
        Me.fraEspacoEntreContracheque.TabStop = False
        Me.fraEspacoEntreContracheque.Text = "Detalhes"
        '
        'cboTipoImpressora
        '
        Me.cboTipoImpressora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTipoImpressora.HelpContextID = 14
        Me.cboTipoImpressora.Location = New System.Drawing.Point(157, 76)
        Me.cboTipoImpressora.Name = "cboTipoImpressora"
        Me.cboTipoImpressora.Size = New System.Drawing.Size(129, 21)
        Me.cboTipoImpressora.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboTipoImpressora.TabIndex = 10
        '
        'cboTipoImpressao
        '
        Me.cboTipoImpressao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTipoImpressao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTipoImpressao.HelpContextID = 11
        Me.cboTipoImpressao.Location = New System.Drawing.Point(157, 103)
        Me.cboTipoImpressao.Name = "cboTipoImpressao"
        Me.cboTipoImpressao.Size = New System.Drawing.Size(85, 21)
        Me.cboTipoImpressao.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboTipoImpressao.TabIndex = 11
        '
        'msknrLinhaEntreEtiqueta
        '
        Me.msknrLinhaEntreEtiqueta.Caption = "Linhas entre Etiquetas:"
        Me.msknrLinhaEntreEtiqueta.ConsiderNullAsZero = False
        Me.msknrLinhaEntreEtiqueta.DataType = SUControls.SUMaskDataType.NumeroInteiro
        Me.msknrLinhaEntreEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrLinhaEntreEtiqueta.HelpContextID = 9
        Me.msknrLinhaEntreEtiqueta.KeyPreview = True
        Me.msknrLinhaEntreEtiqueta.Location = New System.Drawing.Point(41, 24)
        Me.msknrLinhaEntreEtiqueta.Mask = "##"
        Me.msknrLinhaEntreEtiqueta.Name = "msknrLinhaEntreEtiqueta"
        Me.msknrLinhaEntreEtiqueta.Size = New System.Drawing.Size(138, 20)
        Me.msknrLinhaEntreEtiqueta.TabIndex = 8
        '
        'msknrColunaEntreEtiqueta
        '
        Me.msknrColunaEntreEtiqueta.Caption = "Colunas entre Etiquetas:"
        Me.msknrColunaEntreEtiqueta.ConsiderNullAsZero = False
        Me.msknrColunaEntreEtiqueta.DataType = SUControls.SUMaskDataType.NumeroInteiro
        Me.msknrColunaEntreEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrColunaEntreEtiqueta.HelpContextID = 10
        Me.msknrColunaEntreEtiqueta.KeyPreview = True
        Me.msknrColunaEntreEtiqueta.Location = New System.Drawing.Point(33, 50)
        Me.msknrColunaEntreEtiqueta.Mask = "##"
        Me.msknrColunaEntreEtiqueta.Name = "msknrColunaEntreEtiqueta"
        Me.msknrColunaEntreEtiqueta.Size = New System.Drawing.Size(146, 20)
        Me.msknrColunaEntreEtiqueta.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(57, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 13)
        Me.Label7.TabIndex = 39
        Me.Label7.Text = "Tipo de Impressora:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(61, 107)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 13)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Tipo de Impressão:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picPrincipal_TabPage1
        '
        Me.picPrincipal_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picPrincipal_TabPage1.Controls.Add(Me.panPagina2)
        Me.picPrincipal_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPrincipal_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picPrincipal_TabPage1.Name = "picPrincipal_TabPage1"
        Me.picPrincipal_TabPage1.Size = New System.Drawing.Size(628, 200)
        Me.picPrincipal_TabPage1.TabIndex = 1
        Me.picPrincipal_TabPage1.Text = "Definição"
        '
        'panPagina2
        '
        Me.panPagina2.BackColor = System.Drawing.SystemColors.Control
        Me.panPagina2.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6NoBorder
        Me.panPagina2.Controls.Add(Me.hsbScroll)
        Me.panPagina2.Controls.Add(Me.vsbScroll)
        Me.panPagina2.Controls.Add(Me.picBordaGeral)
        Me.panPagina2.Controls.Add(Me.lblDetalhe)
        Me.panPagina2.Controls.Add(Me.lbldsSubDivida)
        Me.panPagina2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panPagina2.ForeColor = System.Drawing.SystemColors.Control
        Me.panPagina2.Location = New System.Drawing.Point(4, 4)
        Me.panPagina2.Name = "panPagina2"
        Me.panPagina2.Size = New System.Drawing.Size(601, 200)
        Me.panPagina2.TabIndex = 22
        '
        'hsbScroll
        '
        Me.hsbScroll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hsbScroll.HelpContextID = 99523
        Me.hsbScroll.Location = New System.Drawing.Point(8, 152)
        Me.hsbScroll.Maximum = 32767
        Me.hsbScroll.Name = "hsbScroll"
        Me.hsbScroll.Size = New System.Drawing.Size(589, 16)
        Me.hsbScroll.TabIndex = 36
        Me.hsbScroll.TabStop = True
        '
        'vsbScroll
        '
        Me.vsbScroll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vsbScroll.HelpContextID = 99524
        Me.vsbScroll.Location = New System.Drawing.Point(568, 16)
        Me.vsbScroll.Maximum = 32767
        Me.vsbScroll.Name = "vsbScroll"
        Me.vsbScroll.Size = New System.Drawing.Size(16, 146)
        Me.vsbScroll.TabIndex = 34
        Me.vsbScroll.TabStop = True
        '
        'picBordaGeral
        '
        Me.picBordaGeral.AutoRedraw = True
        Me.picBordaGeral.BackColor = System.Drawing.SystemColors.Control
        Me.picBordaGeral.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picBordaGeral.Controls.Add(Me.picBordaEtiqueta)
        Me.picBordaGeral.Controls.Add(Me.picBordaEscalaH)
        Me.picBordaGeral.Controls.Add(Me.picBordaEscalaV)
        Me.picBordaGeral.Enabled = False
        Me.picBordaGeral.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBordaGeral.ForeColor = System.Drawing.SystemColors.Control
        Me.picBordaGeral.Location = New System.Drawing.Point(8, 16)
        Me.picBordaGeral.Name = "picBordaGeral"
        Me.picBordaGeral.Size = New System.Drawing.Size(553, 137)
        Me.picBordaGeral.TabIndex = 23
        Me.picBordaGeral.TabStop = False
        '
        'picBordaEtiqueta
        '
        Me.picBordaEtiqueta.BackColor = System.Drawing.SystemColors.Control
        Me.picBordaEtiqueta.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picBordaEtiqueta.Controls.Add(Me.picEtiqueta)
        Me.picBordaEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBordaEtiqueta.ForeColor = System.Drawing.SystemColors.Control
        Me.picBordaEtiqueta.Location = New System.Drawing.Point(16, 16)
        Me.picBordaEtiqueta.Name = "picBordaEtiqueta"
        Me.picBordaEtiqueta.Size = New System.Drawing.Size(545, 105)
        Me.picBordaEtiqueta.TabIndex = 12
        Me.picBordaEtiqueta.TabStop = False
        '
        'picEtiqueta
        '
        Me.picEtiqueta.BackColor = System.Drawing.SystemColors.Window
        Me.picEtiqueta.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picEtiqueta.Controls.Add(Me.lblRepeticoes_000)
        Me.picEtiqueta.Controls.Add(Me.lblnmCampo)
        Me.picEtiqueta.Controls.Add(Me.lbldsCampo_000)
        Me.picEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEtiqueta.ForeColor = System.Drawing.SystemColors.Control
        Me.picEtiqueta.Location = New System.Drawing.Point(0, 8)
        Me.picEtiqueta.Name = "picEtiqueta"
        Me.picEtiqueta.Size = New System.Drawing.Size(585, 62)
        Me.picEtiqueta.TabIndex = 13
        Me.picEtiqueta.TabStop = False
        '
        'lblRepeticoes_000
        '
        Me.lblRepeticoes_000.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.lblRepeticoes_000.BackColor = System.Drawing.SystemColors.Info
        Me.lblRepeticoes_000.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.lblRepeticoes_000.Enabled = False
        Me.lblRepeticoes_000.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRepeticoes_000.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblRepeticoes_000.Location = New System.Drawing.Point(32, 0)
        Me.lblRepeticoes_000.Name = "lblRepeticoes_000"
        Me.lblRepeticoes_000.Size = New System.Drawing.Size(25, 15)
        Me.lblRepeticoes_000.TabIndex = 37
        Me.lblRepeticoes_000.Visible = False
        '
        'lblnmCampo
        '
        Me.lblnmCampo.AutoSize = True
        Me.lblnmCampo.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblnmCampo.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.lblnmCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmCampo.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblnmCampo.Location = New System.Drawing.Point(8, 16)
        Me.lblnmCampo.Name = "lblnmCampo"
        Me.lblnmCampo.Size = New System.Drawing.Size(2, 15)
        Me.lblnmCampo.TabIndex = 31
        Me.lblnmCampo.Visible = False
        '
        'lbldsCampo_000
        '
        Me.lbldsCampo_000.Appearance = VBLibrary.VB6AppearanceConstants.VB6Flat
        Me.lbldsCampo_000.AutoSize = True
        Me.lbldsCampo_000.BackColor = System.Drawing.SystemColors.Info
        Me.lbldsCampo_000.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.lbldsCampo_000.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsCampo_000.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lbldsCampo_000.Location = New System.Drawing.Point(8, 0)
        Me.lbldsCampo_000.Name = "lbldsCampo_000"
        Me.lbldsCampo_000.Size = New System.Drawing.Size(2, 18)
        Me.lbldsCampo_000.TabIndex = 32
        Me.lbldsCampo_000.Visible = False
        '
        'picBordaEscalaH
        '
        Me.picBordaEscalaH.AutoRedraw = True
        Me.picBordaEscalaH.BackColor = System.Drawing.SystemColors.Control
        Me.picBordaEscalaH.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picBordaEscalaH.Controls.Add(Me.picEscalaH)
        Me.picBordaEscalaH.Enabled = False
        Me.picBordaEscalaH.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBordaEscalaH.ForeColor = System.Drawing.SystemColors.Control
        Me.picBordaEscalaH.Location = New System.Drawing.Point(20, 0)
        Me.picBordaEscalaH.Name = "picBordaEscalaH"
        Me.picBordaEscalaH.Size = New System.Drawing.Size(209, 13)
        Me.picBordaEscalaH.TabIndex = 26
        Me.picBordaEscalaH.TabStop = False
        '
        'picEscalaH
        '
        Me.picEscalaH.AutoRedraw = True
        Me.picEscalaH.BackColor = System.Drawing.SystemColors.Control
        Me.picEscalaH.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picEscalaH.Enabled = False
        Me.picEscalaH.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEscalaH.ForeColor = System.Drawing.SystemColors.Control
        Me.picEscalaH.Location = New System.Drawing.Point(0, 0)
        Me.picEscalaH.Name = "picEscalaH"
        Me.picEscalaH.Size = New System.Drawing.Size(77, 13)
        Me.picEscalaH.TabIndex = 27
        '
        'picBordaEscalaV
        '
        Me.picBordaEscalaV.AutoRedraw = True
        Me.picBordaEscalaV.BackColor = System.Drawing.SystemColors.Control
        Me.picBordaEscalaV.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picBordaEscalaV.Controls.Add(Me.picEscalaV)
        Me.picBordaEscalaV.Enabled = False
        Me.picBordaEscalaV.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBordaEscalaV.ForeColor = System.Drawing.SystemColors.Control
        Me.picBordaEscalaV.Location = New System.Drawing.Point(0, 12)
        Me.picBordaEscalaV.Name = "picBordaEscalaV"
        Me.picBordaEscalaV.Size = New System.Drawing.Size(13, 105)
        Me.picBordaEscalaV.TabIndex = 24
        Me.picBordaEscalaV.TabStop = False
        '
        'picEscalaV
        '
        Me.picEscalaV.AutoRedraw = True
        Me.picEscalaV.BackColor = System.Drawing.SystemColors.Control
        Me.picEscalaV.BorderStyle = VBLibrary.VB6BorderStyleConstants.VB6FixedSingle
        Me.picEscalaV.Enabled = False
        Me.picEscalaV.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEscalaV.ForeColor = System.Drawing.SystemColors.Control
        Me.picEscalaV.Location = New System.Drawing.Point(0, 0)
        Me.picEscalaV.Name = "picEscalaV"
        Me.picEscalaV.Size = New System.Drawing.Size(9, 45)
        Me.picEscalaV.TabIndex = 25
        '
        'lblDetalhe
        '
        Me.lblDetalhe.BackColor = System.Drawing.SystemColors.Control
        Me.lblDetalhe.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.lblDetalhe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetalhe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDetalhe.Location = New System.Drawing.Point(8, 0)
        Me.lblDetalhe.Name = "lblDetalhe"
        Me.lblDetalhe.Size = New System.Drawing.Size(161, 13)
        Me.lblDetalhe.TabIndex = 15
        Me.lblDetalhe.Text = "Etiqueta:"
        '
        'lbldsSubDivida
        '
        Me.lbldsSubDivida.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsSubDivida.BackStyle = VBLibrary.VB6BackStyleConstants.VB6Transparent
        Me.lbldsSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsSubDivida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsSubDivida.Location = New System.Drawing.Point(140, 92)
        Me.lbldsSubDivida.Name = "lbldsSubDivida"
        Me.lbldsSubDivida.Size = New System.Drawing.Size(141, 13)
        Me.lbldsSubDivida.TabIndex = 29
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(642, 39)
        Me.sbbButtonBar.TabIndex = 40
        '
        'frmParametroEtiqueta
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(642, 445)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkNotaFiscal)
        Me.Controls.Add(Me.txtnmRelatorio)
        Me.Controls.Add(Me.mskcdRelatorio)
        Me.Controls.Add(Me.picPrincipal)
        Me.HelpContextID = 99510
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(235, 86)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmParametroEtiqueta"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Parametrização da Etiqueta"
        CType(Me.txtnmRelatorio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdRelatorio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPrincipal.ResumeLayout(False)
        Me.picPrincipal_TabPage0.ResumeLayout(False)
        CType(Me.panPagina1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPagina1.ResumeLayout(False)
        Me.fraTamanhoEtiqueta.ResumeLayout(False)
        CType(Me.msknrEtiquetaVertical, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNumeroVias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrLinhaEtiqueta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrColunaEtiqueta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrOcorrEtiqueta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraEspacoEntreContracheque.ResumeLayout(False)
        Me.fraEspacoEntreContracheque.PerformLayout()
        CType(Me.msknrLinhaEntreEtiqueta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrColunaEntreEtiqueta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPrincipal_TabPage1.ResumeLayout(False)
        CType(Me.panPagina2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPagina2.ResumeLayout(False)
        CType(Me.picBordaGeral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBordaGeral.ResumeLayout(False)
        CType(Me.picBordaEtiqueta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBordaEtiqueta.ResumeLayout(False)
        CType(Me.picEtiqueta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picEtiqueta.ResumeLayout(False)
        Me.picEtiqueta.PerformLayout()
        CType(Me.picBordaEscalaH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBordaEscalaH.ResumeLayout(False)
        CType(Me.picEscalaH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBordaEscalaV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBordaEscalaV.ResumeLayout(False)
        CType(Me.picEscalaV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkNotaFiscal As SUControls.SUCheckBox
    Public WithEvents txtnmRelatorio As SUControls.SUMask
    Public WithEvents mskcdRelatorio As SUControls.SUMask
    Public WithEvents picPrincipal As SUControls.SUTab
    Public WithEvents picPrincipal_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents panPagina1 As SUControls.SUPictureBox
    Public WithEvents fraTamanhoEtiqueta As SUControls.SUFrame
    Public WithEvents msknrEtiquetaVertical As SUControls.SUMask
    Public WithEvents mskNumeroVias As SUControls.SUMask
    Public WithEvents msknrLinhaEtiqueta As SUControls.SUMask
    Public WithEvents msknrColunaEtiqueta As SUControls.SUMask
    Public WithEvents msknrOcorrEtiqueta As SUControls.SUMask
    Public WithEvents fraEspacoEntreContracheque As SUControls.SUFrame
    Public WithEvents cboTipoImpressora As SUControls.SUComboBox
    Public WithEvents cboTipoImpressao As SUControls.SUComboBox
    Public WithEvents msknrLinhaEntreEtiqueta As SUControls.SUMask
    Public WithEvents msknrColunaEntreEtiqueta As SUControls.SUMask
    Public WithEvents Label7 As SUControls.SULabel
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents picPrincipal_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents panPagina2 As SUControls.SUPictureBox
    Public WithEvents hsbScroll As SUControls.SUHScrollBar
    Public WithEvents vsbScroll As SUControls.SUVScrollBar
    Public WithEvents picBordaGeral As SUControls.SUPictureBox
    Public WithEvents picBordaEtiqueta As SUControls.SUPictureBox
    Public WithEvents picEtiqueta As SUControls.SUPictureBox
    Public WithEvents lblRepeticoes_000 As SUControls.SULabel
    Public WithEvents lblnmCampo As SUControls.SULabel
    Public WithEvents lbldsCampo_000 As SUControls.SULabel
    Public WithEvents picBordaEscalaH As SUControls.SUPictureBox
    Public WithEvents picEscalaH As SUControls.SUPictureBox
    Public WithEvents picBordaEscalaV As SUControls.SUPictureBox
    Public WithEvents picEscalaV As SUControls.SUPictureBox
    Public WithEvents lblDetalhe As SUControls.SULabel
    Public WithEvents lbldsSubDivida As SUControls.SULabel
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
End Class
