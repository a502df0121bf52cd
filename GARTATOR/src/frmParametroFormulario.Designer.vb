<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParametroFormulario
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

    Public lbldsCampo As VBLibrary.VB6ControlArray(Of SUControls.SULabel)

    'Observação: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.txtnmRelatorio = New SUControls.SUMask()
        Me.picPrincipal = New SUControls.SUTab()
        Me.picPrincipal_TabPage0 = New System.Windows.Forms.TabPage()
        Me.panPagina1 = New SUControls.SUPictureBox()
        Me.fraTamanhoEtiqueta = New SUControls.SUFrame()
        Me.msknrLinha = New SUControls.SUMask()
        Me.msknrColuna = New SUControls.SUMask()
        Me.msknrOcorrencia = New SUControls.SUMask()
        Me.fraEspacoEntreEtiqueta = New SUControls.SUFrame()
        Me.msknrLinhaEntre = New SUControls.SUMask()
        Me.picPrincipal_TabPage1 = New System.Windows.Forms.TabPage()
        Me.hsbScroll = New SUControls.SUHScrollBar()
        Me.panPagina2 = New SUControls.SUPictureBox()
        Me.picBordaGeral = New SUControls.SUPictureBox()
        Me.vsbScroll = New SUControls.SUVScrollBar()
        Me.picBordaGuia = New SUControls.SUPictureBox()
        Me.picGuia = New SUControls.SUPictureBox()
        Me.lblnmCampo = New SUControls.SULabel()
        Me.lbldsCampo_000 = New SUControls.SULabel()
        Me.picBordaEscalaH = New SUControls.SUPictureBox()
        Me.picEscalaH = New SUControls.SUPictureBox()
        Me.picBordaEscalaV = New SUControls.SUPictureBox()
        Me.picEscalaV = New SUControls.SUPictureBox()
        Me.lblPosicaoCampo = New SUControls.SULabel()
        Me.lblDetalhe = New SUControls.SULabel()
        Me.lbldsSubDivida = New SUControls.SULabel()
        Me.mskcdRelatorio = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        CType(Me.txtnmRelatorio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picPrincipal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPrincipal.SuspendLayout()
        Me.picPrincipal_TabPage0.SuspendLayout()
        CType(Me.panPagina1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPagina1.SuspendLayout()
        Me.fraTamanhoEtiqueta.SuspendLayout()
        CType(Me.msknrLinha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrColuna, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknrOcorrencia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraEspacoEntreEtiqueta.SuspendLayout()
        CType(Me.msknrLinhaEntre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picPrincipal_TabPage1.SuspendLayout()
        CType(Me.panPagina2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPagina2.SuspendLayout()
        CType(Me.picBordaGeral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBordaGeral.SuspendLayout()
        CType(Me.picBordaGuia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBordaGuia.SuspendLayout()
        CType(Me.picGuia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picGuia.SuspendLayout()
        CType(Me.picBordaEscalaH, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBordaEscalaH.SuspendLayout()
        CType(Me.picEscalaH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBordaEscalaV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picBordaEscalaV.SuspendLayout()
        CType(Me.picEscalaV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdRelatorio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtnmRelatorio
        '
        Me.txtnmRelatorio.Caption = "Nome do Formulário:"
        Me.txtnmRelatorio.ConsiderNullAsZero = False
        Me.txtnmRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtnmRelatorio.HelpContextID = 2
        Me.txtnmRelatorio.KeyPreview = True
        Me.txtnmRelatorio.Location = New System.Drawing.Point(33, 71)
        Me.txtnmRelatorio.MaxLength = 30
        Me.txtnmRelatorio.Name = "txtnmRelatorio"
        Me.txtnmRelatorio.Size = New System.Drawing.Size(409, 20)
        Me.txtnmRelatorio.TabIndex = 1
        '
        'picPrincipal
        '
        Me.picPrincipal.Controls.Add(Me.picPrincipal_TabPage0)
        Me.picPrincipal.Controls.Add(Me.picPrincipal_TabPage1)
        Me.picPrincipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPrincipal.ItemSize = New System.Drawing.Size(62, 20)
        Me.picPrincipal.Location = New System.Drawing.Point(2, 120)
        Me.picPrincipal.Multiline = True
        Me.picPrincipal.Name = "picPrincipal"
        Me.picPrincipal.SelectedIndex = 0
        Me.picPrincipal.ShowToolTips = True
        Me.picPrincipal.Size = New System.Drawing.Size(632, 326)
        Me.picPrincipal.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picPrincipal.Tab = CType(0, Short)
        Me.picPrincipal.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picPrincipal.TabIndex = 19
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
        Me.picPrincipal_TabPage0.Size = New System.Drawing.Size(624, 298)
        Me.picPrincipal_TabPage0.TabIndex = 0
        Me.picPrincipal_TabPage0.Text = "Parametrização"
        '
        'panPagina1
        '
        Me.panPagina1.BackColor = System.Drawing.SystemColors.Control
        Me.panPagina1.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.panPagina1.Controls.Add(Me.fraTamanhoEtiqueta)
        Me.panPagina1.Controls.Add(Me.fraEspacoEntreEtiqueta)
        Me.panPagina1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panPagina1.ForeColor = System.Drawing.SystemColors.Control
        Me.panPagina1.Location = New System.Drawing.Point(4, 4)
        Me.panPagina1.Name = "panPagina1"
        Me.panPagina1.Size = New System.Drawing.Size(593, 173)
        Me.panPagina1.TabIndex = 14
        '
        'fraTamanhoEtiqueta
        '
        Me.fraTamanhoEtiqueta.BackColor = System.Drawing.SystemColors.Control
        Me.fraTamanhoEtiqueta.Controls.Add(Me.msknrLinha)
        Me.fraTamanhoEtiqueta.Controls.Add(Me.msknrColuna)
        Me.fraTamanhoEtiqueta.Controls.Add(Me.msknrOcorrencia)
        Me.fraTamanhoEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraTamanhoEtiqueta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraTamanhoEtiqueta.HelpContextID = 5
        Me.fraTamanhoEtiqueta.Location = New System.Drawing.Point(26, 32)
        Me.fraTamanhoEtiqueta.Name = "fraTamanhoEtiqueta"
        Me.fraTamanhoEtiqueta.Size = New System.Drawing.Size(241, 121)
        Me.fraTamanhoEtiqueta.TabIndex = 16
        Me.fraTamanhoEtiqueta.TabStop = False
        Me.fraTamanhoEtiqueta.Text = "Tamanho do formulário:"
        '
        'msknrLinha
        '
        Me.msknrLinha.Caption = "Número de Linhas:"
        Me.msknrLinha.ConsiderNullAsZero = False
        Me.msknrLinha.DataType = SUControls.SUMaskDataType.NUMERICO
        Me.msknrLinha.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrLinha.HelpContextID = 3
        Me.msknrLinha.KeyPreview = True
        Me.msknrLinha.Location = New System.Drawing.Point(72, 24)
        Me.msknrLinha.Mask = "##"
        Me.msknrLinha.Name = "msknrLinha"
        Me.msknrLinha.Scrollbars = SUControls.SUMaskScrollbars.HORIZONTAL
        Me.msknrLinha.Size = New System.Drawing.Size(125, 20)
        Me.msknrLinha.TabIndex = 2
        '
        'msknrColuna
        '
        Me.msknrColuna.Caption = "Número de Colunas:"
        Me.msknrColuna.ConsiderNullAsZero = False
        Me.msknrColuna.DataType = SUControls.SUMaskDataType.NUMERICO
        Me.msknrColuna.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrColuna.HelpContextID = 4
        Me.msknrColuna.KeyPreview = True
        Me.msknrColuna.Location = New System.Drawing.Point(68, 56)
        Me.msknrColuna.Mask = "###"
        Me.msknrColuna.Name = "msknrColuna"
        Me.msknrColuna.Scrollbars = SUControls.SUMaskScrollbars.HORIZONTAL
        Me.msknrColuna.Size = New System.Drawing.Size(137, 20)
        Me.msknrColuna.TabIndex = 3
        '
        'msknrOcorrencia
        '
        Me.msknrOcorrencia.Caption = "Número de Vias:"
        Me.msknrOcorrencia.ConsiderNullAsZero = False
        Me.msknrOcorrencia.DataType = SUControls.SUMaskDataType.NUMERICO
        Me.msknrOcorrencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrOcorrencia.HelpContextID = 5
        Me.msknrOcorrencia.KeyPreview = True
        Me.msknrOcorrencia.Location = New System.Drawing.Point(84, 88)
        Me.msknrOcorrencia.Mask = "#0"
        Me.msknrOcorrencia.Name = "msknrOcorrencia"
        Me.msknrOcorrencia.Scrollbars = SUControls.SUMaskScrollbars.HORIZONTAL
        Me.msknrOcorrencia.Size = New System.Drawing.Size(113, 20)
        Me.msknrOcorrencia.TabIndex = 4
        '
        'fraEspacoEntreEtiqueta
        '
        Me.fraEspacoEntreEtiqueta.BackColor = System.Drawing.SystemColors.Control
        Me.fraEspacoEntreEtiqueta.Controls.Add(Me.msknrLinhaEntre)
        Me.fraEspacoEntreEtiqueta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraEspacoEntreEtiqueta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraEspacoEntreEtiqueta.HelpContextID = 9
        Me.fraEspacoEntreEtiqueta.Location = New System.Drawing.Point(294, 32)
        Me.fraEspacoEntreEtiqueta.Name = "fraEspacoEntreEtiqueta"
        Me.fraEspacoEntreEtiqueta.Size = New System.Drawing.Size(245, 121)
        Me.fraEspacoEntreEtiqueta.TabIndex = 24
        Me.fraEspacoEntreEtiqueta.TabStop = False
        Me.fraEspacoEntreEtiqueta.Text = "Espaço entre os formulários:"
        '
        'msknrLinhaEntre
        '
        Me.msknrLinhaEntre.Caption = "Linhas entre Formulários:"
        Me.msknrLinhaEntre.ConsiderNullAsZero = False
        Me.msknrLinhaEntre.DataType = SUControls.SUMaskDataType.NUMERICO
        Me.msknrLinhaEntre.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrLinhaEntre.HelpContextID = 6
        Me.msknrLinhaEntre.KeyPreview = True
        Me.msknrLinhaEntre.Location = New System.Drawing.Point(44, 53)
        Me.msknrLinhaEntre.Mask = "#0"
        Me.msknrLinhaEntre.Name = "msknrLinhaEntre"
        Me.msknrLinhaEntre.Scrollbars = SUControls.SUMaskScrollbars.HORIZONTAL
        Me.msknrLinhaEntre.Size = New System.Drawing.Size(153, 20)
        Me.msknrLinhaEntre.TabIndex = 5
        '
        'picPrincipal_TabPage1
        '
        Me.picPrincipal_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picPrincipal_TabPage1.Controls.Add(Me.hsbScroll)
        Me.picPrincipal_TabPage1.Controls.Add(Me.panPagina2)
        Me.picPrincipal_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picPrincipal_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picPrincipal_TabPage1.Name = "picPrincipal_TabPage1"
        Me.picPrincipal_TabPage1.Size = New System.Drawing.Size(624, 298)
        Me.picPrincipal_TabPage1.TabIndex = 1
        Me.picPrincipal_TabPage1.Text = "Definição"
        '
        'hsbScroll
        '
        Me.hsbScroll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hsbScroll.HelpContextID = 14
        Me.hsbScroll.Location = New System.Drawing.Point(12, 258)
        Me.hsbScroll.Maximum = 32767
        Me.hsbScroll.Name = "hsbScroll"
        Me.hsbScroll.Size = New System.Drawing.Size(589, 16)
        Me.hsbScroll.TabIndex = 9
        Me.hsbScroll.TabStop = True
        '
        'panPagina2
        '
        Me.panPagina2.BackColor = System.Drawing.SystemColors.Control
        Me.panPagina2.BorderStyle = CType(0, VBLibrary.VB6BorderStyleConstants)
        Me.panPagina2.Controls.Add(Me.picBordaGeral)
        Me.panPagina2.Controls.Add(Me.lblPosicaoCampo)
        Me.panPagina2.Controls.Add(Me.lblDetalhe)
        Me.panPagina2.Controls.Add(Me.lbldsSubDivida)
        Me.panPagina2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panPagina2.ForeColor = System.Drawing.SystemColors.Control
        Me.panPagina2.Location = New System.Drawing.Point(4, 4)
        Me.panPagina2.Name = "panPagina2"
        Me.panPagina2.Size = New System.Drawing.Size(618, 285)
        Me.panPagina2.TabIndex = 25
        '
        'picBordaGeral
        '
        Me.picBordaGeral.AutoRedraw = True
        Me.picBordaGeral.BackColor = System.Drawing.SystemColors.Control
        Me.picBordaGeral.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.picBordaGeral.Controls.Add(Me.vsbScroll)
        Me.picBordaGeral.Controls.Add(Me.picBordaGuia)
        Me.picBordaGeral.Controls.Add(Me.picBordaEscalaH)
        Me.picBordaGeral.Controls.Add(Me.picBordaEscalaV)
        Me.picBordaGeral.Enabled = False
        Me.picBordaGeral.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBordaGeral.ForeColor = System.Drawing.SystemColors.Control
        Me.picBordaGeral.Location = New System.Drawing.Point(8, 16)
        Me.picBordaGeral.Name = "picBordaGeral"
        Me.picBordaGeral.Size = New System.Drawing.Size(602, 235)
        Me.picBordaGeral.TabIndex = 10
        Me.picBordaGeral.TabStop = False
        '
        'vsbScroll
        '
        Me.vsbScroll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.vsbScroll.HelpContextID = 13
        Me.vsbScroll.Location = New System.Drawing.Point(580, 2)
        Me.vsbScroll.Maximum = 32767
        Me.vsbScroll.Name = "vsbScroll"
        Me.vsbScroll.Size = New System.Drawing.Size(18, 227)
        Me.vsbScroll.TabIndex = 8
        Me.vsbScroll.TabStop = True
        '
        'picBordaGuia
        '
        Me.picBordaGuia.BackColor = System.Drawing.SystemColors.Control
        Me.picBordaGuia.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.picBordaGuia.Controls.Add(Me.picGuia)
        Me.picBordaGuia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBordaGuia.ForeColor = System.Drawing.SystemColors.Control
        Me.picBordaGuia.Location = New System.Drawing.Point(17, 57)
        Me.picBordaGuia.Name = "picBordaGuia"
        Me.picBordaGuia.Size = New System.Drawing.Size(560, 140)
        Me.picBordaGuia.TabIndex = 6
        Me.picBordaGuia.TabStop = False
        '
        'picGuia
        '
        Me.picGuia.BackColor = System.Drawing.Color.White
        Me.picGuia.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.picGuia.Controls.Add(Me.lblnmCampo)
        Me.picGuia.Controls.Add(Me.lbldsCampo_000)
        Me.picGuia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picGuia.ForeColor = System.Drawing.SystemColors.Control
        Me.picGuia.Location = New System.Drawing.Point(0, 0)
        Me.picGuia.Name = "picGuia"
        Me.picGuia.Size = New System.Drawing.Size(537, 57)
        Me.picGuia.TabIndex = 7
        Me.picGuia.TabStop = False
        '
        'lblnmCampo
        '
        Me.lblnmCampo.AutoSize = True
        Me.lblnmCampo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblnmCampo.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.lblnmCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmCampo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmCampo.Location = New System.Drawing.Point(0, 20)
        Me.lblnmCampo.Name = "lblnmCampo"
        Me.lblnmCampo.Size = New System.Drawing.Size(2, 15)
        Me.lblnmCampo.TabIndex = 11
        Me.lblnmCampo.Visible = False
        '
        'lbldsCampo_000
        '
        Me.lbldsCampo_000.AutoSize = True
        Me.lbldsCampo_000.BackColor = System.Drawing.SystemColors.Info
        Me.lbldsCampo_000.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.lbldsCampo_000.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsCampo_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsCampo_000.Location = New System.Drawing.Point(69, 8)
        Me.lbldsCampo_000.Name = "lbldsCampo_000"
        Me.lbldsCampo_000.Size = New System.Drawing.Size(2, 18)
        Me.lbldsCampo_000.TabIndex = 12
        Me.lbldsCampo_000.Visible = False
        '
        'picBordaEscalaH
        '
        Me.picBordaEscalaH.AutoRedraw = True
        Me.picBordaEscalaH.BackColor = System.Drawing.SystemColors.Control
        Me.picBordaEscalaH.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.picBordaEscalaH.Controls.Add(Me.picEscalaH)
        Me.picBordaEscalaH.Enabled = False
        Me.picBordaEscalaH.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBordaEscalaH.ForeColor = System.Drawing.SystemColors.Control
        Me.picBordaEscalaH.Location = New System.Drawing.Point(20, 0)
        Me.picBordaEscalaH.Name = "picBordaEscalaH"
        Me.picBordaEscalaH.Size = New System.Drawing.Size(209, 13)
        Me.picBordaEscalaH.TabIndex = 13
        Me.picBordaEscalaH.TabStop = False
        '
        'picEscalaH
        '
        Me.picEscalaH.AutoRedraw = True
        Me.picEscalaH.BackColor = System.Drawing.SystemColors.Control
        Me.picEscalaH.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.picEscalaH.Enabled = False
        Me.picEscalaH.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEscalaH.ForeColor = System.Drawing.SystemColors.Control
        Me.picEscalaH.Location = New System.Drawing.Point(0, 0)
        Me.picEscalaH.Name = "picEscalaH"
        Me.picEscalaH.Size = New System.Drawing.Size(77, 13)
        Me.picEscalaH.TabIndex = 17
        '
        'picBordaEscalaV
        '
        Me.picBordaEscalaV.AutoRedraw = True
        Me.picBordaEscalaV.BackColor = System.Drawing.SystemColors.Control
        Me.picBordaEscalaV.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.picBordaEscalaV.Controls.Add(Me.picEscalaV)
        Me.picBordaEscalaV.Enabled = False
        Me.picBordaEscalaV.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picBordaEscalaV.ForeColor = System.Drawing.SystemColors.Control
        Me.picBordaEscalaV.Location = New System.Drawing.Point(0, 12)
        Me.picBordaEscalaV.Name = "picBordaEscalaV"
        Me.picBordaEscalaV.Size = New System.Drawing.Size(13, 105)
        Me.picBordaEscalaV.TabIndex = 18
        Me.picBordaEscalaV.TabStop = False
        '
        'picEscalaV
        '
        Me.picEscalaV.AutoRedraw = True
        Me.picEscalaV.BackColor = System.Drawing.SystemColors.Control
        Me.picEscalaV.BorderStyle = CType(1, VBLibrary.VB6BorderStyleConstants)
        Me.picEscalaV.Enabled = False
        Me.picEscalaV.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picEscalaV.ForeColor = System.Drawing.SystemColors.Control
        Me.picEscalaV.Location = New System.Drawing.Point(0, 0)
        Me.picEscalaV.Name = "picEscalaV"
        Me.picEscalaV.Size = New System.Drawing.Size(9, 45)
        Me.picEscalaV.TabIndex = 20
        '
        'lblPosicaoCampo
        '
        Me.lblPosicaoCampo.AutoSize = True
        Me.lblPosicaoCampo.BackColor = System.Drawing.SystemColors.Control
        Me.lblPosicaoCampo.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.lblPosicaoCampo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPosicaoCampo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPosicaoCampo.Location = New System.Drawing.Point(423, 2)
        Me.lblPosicaoCampo.Name = "lblPosicaoCampo"
        Me.lblPosicaoCampo.Size = New System.Drawing.Size(158, 13)
        Me.lblPosicaoCampo.TabIndex = 21
        Me.lblPosicaoCampo.Text = "Posição Campo: X=100 ; Y=100"
        Me.lblPosicaoCampo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.lblPosicaoCampo.Visible = False
        '
        'lblDetalhe
        '
        Me.lblDetalhe.BackColor = System.Drawing.SystemColors.Control
        Me.lblDetalhe.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.lblDetalhe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDetalhe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDetalhe.Location = New System.Drawing.Point(0, 0)
        Me.lblDetalhe.Name = "lblDetalhe"
        Me.lblDetalhe.Size = New System.Drawing.Size(102, 13)
        Me.lblDetalhe.TabIndex = 15
        Me.lblDetalhe.Text = "Formulário:"
        '
        'lbldsSubDivida
        '
        Me.lbldsSubDivida.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsSubDivida.BackStyle = CType(0, VBLibrary.VB6BackStyleConstants)
        Me.lbldsSubDivida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsSubDivida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsSubDivida.Location = New System.Drawing.Point(140, 92)
        Me.lbldsSubDivida.Name = "lbldsSubDivida"
        Me.lbldsSubDivida.Size = New System.Drawing.Size(141, 13)
        Me.lbldsSubDivida.TabIndex = 22
        '
        'mskcdRelatorio
        '
        Me.mskcdRelatorio.Caption = "Código do Formulário:"
        Me.mskcdRelatorio.ConsiderNullAsZero = False
        Me.mskcdRelatorio.DataType = SUControls.SUMaskDataType.NUMERICO
        Me.mskcdRelatorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdRelatorio.HelpButton = True
        Me.mskcdRelatorio.HelpContextID = 1
        Me.mskcdRelatorio.KeyPreview = True
        Me.mskcdRelatorio.Location = New System.Drawing.Point(29, 47)
        Me.mskcdRelatorio.Mask = "##"
        Me.mskcdRelatorio.Name = "mskcdRelatorio"
        Me.mskcdRelatorio.Scrollbars = SUControls.SUMaskScrollbars.HORIZONTAL
        Me.mskcdRelatorio.Size = New System.Drawing.Size(156, 20)
        Me.mskcdRelatorio.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, VBLibrary.VBRUN.AlignConstants)
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.[Default] = True
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.[Default] = True
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.[Default] = True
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(634, 39)
        Me.sbbButtonBar.TabIndex = 23
        '
        'frmParametroFormulario
        '
        Me.BorderStyle = CType(1, VBLibrary.VBRUN.FormBorderStyleConstants)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(634, 446)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.txtnmRelatorio)
        Me.Controls.Add(Me.picPrincipal)
        Me.Controls.Add(Me.mskcdRelatorio)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(182, 172)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmParametroFormulario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Parametrização de Formulários"
        CType(Me.txtnmRelatorio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picPrincipal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPrincipal.ResumeLayout(False)
        Me.picPrincipal_TabPage0.ResumeLayout(False)
        CType(Me.panPagina1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPagina1.ResumeLayout(False)
        Me.fraTamanhoEtiqueta.ResumeLayout(False)
        CType(Me.msknrLinha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrColuna, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknrOcorrencia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraEspacoEntreEtiqueta.ResumeLayout(False)
        CType(Me.msknrLinhaEntre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picPrincipal_TabPage1.ResumeLayout(False)
        CType(Me.panPagina2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPagina2.ResumeLayout(False)
        Me.panPagina2.PerformLayout()
        CType(Me.picBordaGeral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBordaGeral.ResumeLayout(False)
        CType(Me.picBordaGuia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBordaGuia.ResumeLayout(False)
        CType(Me.picGuia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picGuia.ResumeLayout(False)
        Me.picGuia.PerformLayout()
        CType(Me.picBordaEscalaH, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBordaEscalaH.ResumeLayout(False)
        CType(Me.picEscalaH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBordaEscalaV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picBordaEscalaV.ResumeLayout(False)
        CType(Me.picEscalaV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdRelatorio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents txtnmRelatorio As SUControls.SUMask

    Public WithEvents picPrincipal As SUControls.SUTab

    Public WithEvents picPrincipal_TabPage0 As System.Windows.Forms.TabPage

    Public WithEvents panPagina1 As SUControls.SUPictureBox

    Public WithEvents fraTamanhoEtiqueta As SUControls.SUFrame

    Public WithEvents msknrLinha As SUControls.SUMask

    Public WithEvents msknrColuna As SUControls.SUMask

    Public WithEvents msknrOcorrencia As SUControls.SUMask

    Public WithEvents fraEspacoEntreEtiqueta As SUControls.SUFrame

    Public WithEvents msknrLinhaEntre As SUControls.SUMask

    Public WithEvents picPrincipal_TabPage1 As System.Windows.Forms.TabPage

    Public WithEvents panPagina2 As SUControls.SUPictureBox

    Public WithEvents vsbScroll As SUControls.SUVScrollBar

    Public WithEvents hsbScroll As SUControls.SUHScrollBar

    Public WithEvents picBordaGeral As SUControls.SUPictureBox

    Public WithEvents picBordaGuia As SUControls.SUPictureBox

    Public WithEvents picGuia As SUControls.SUPictureBox

    Public WithEvents lblnmCampo As SUControls.SULabel

    Public WithEvents lbldsCampo_000 As SUControls.SULabel

    Public WithEvents picBordaEscalaH As SUControls.SUPictureBox

    Public WithEvents picEscalaH As SUControls.SUPictureBox

    Public WithEvents picBordaEscalaV As SUControls.SUPictureBox

    Public WithEvents picEscalaV As SUControls.SUPictureBox

    Public WithEvents lblPosicaoCampo As SUControls.SULabel

    Public WithEvents lblDetalhe As SUControls.SULabel

    Public WithEvents lbldsSubDivida As SUControls.SULabel

    Public WithEvents mskcdRelatorio As SUControls.SUMask

    Public WithEvents sbbButtonBar As SUControls.SUButtonBar

    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton

    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton

    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton

End Class
