<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaFornecedor
    Inherits SUControls.SUForm
    Implements SULibrary.ISUFormControlado(Of clrConsultaFornecedor)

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim layoutCategoria As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim colCategoriaCodigo As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim itemCategoriaN As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim itemCategoriaO As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim itemCategoriaS As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim colCategoriaDescricao As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim layoutMaterial As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim colMaterialCodigo As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim itemMaterialN As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim itemMaterialO As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim itemMaterialS As SUControls.SUGridVListItem = New SUControls.SUGridVListItem()
        Dim colMaterialDescricao As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim btnConsulta As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim btnLimpa As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaFornecedor))
        Me.datMaterial = New SUControls.SUData()
        Me.datCategoria = New SUControls.SUData()
        Me.picConsulta = New SUControls.SUTab()
        Me.picConsulta_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picDadosCadastrais = New SUControls.SUPictureBox()
        Me.txtfocoDados = New SUControls.SUMask()
        Me.Label2 = New SUControls.SULabel()
        Me.lblDescDocumento = New SUControls.SULabel()
        Me.Label5 = New SUControls.SULabel()
        Me.Label7 = New SUControls.SULabel()
        Me.Label8 = New SUControls.SULabel()
        Me.Label9 = New SUControls.SULabel()
        Me.Label10 = New SUControls.SULabel()
        Me.Label6 = New SUControls.SULabel()
        Me.lblnmFantasia = New SUControls.SULabel()
        Me.lblCGCCPF = New SUControls.SULabel()
        Me.lblnrInscricaoEstadual = New SUControls.SULabel()
        Me.lblnrInscricaoMunicipal = New SUControls.SULabel()
        Me.lblnrTelefone = New SUControls.SULabel()
        Me.lblnrFaxTelex = New SUControls.SULabel()
        Me.lbldsEnderecoInternet = New SUControls.SULabel()
        Me.lblnmContato = New SUControls.SULabel()
        Me.Label11 = New SUControls.SULabel()
        Me.lbldsEndereco = New SUControls.SULabel()
        Me.Label1 = New SUControls.SULabel()
        Me.lbldsComplemento = New SUControls.SULabel()
        Me.Label4 = New SUControls.SULabel()
        Me.lblcdCEP = New SUControls.SULabel()
        Me.Label13 = New SUControls.SULabel()
        Me.lbldsBairro = New SUControls.SULabel()
        Me.Label15 = New SUControls.SULabel()
        Me.lbldsMunicipio = New SUControls.SULabel()
        Me.Label17 = New SUControls.SULabel()
        Me.lblsgUF = New SUControls.SULabel()
        Me.Label19 = New SUControls.SULabel()
        Me.lblnmPais = New SUControls.SULabel()
        Me.picConsulta_TabPage1 = New System.Windows.Forms.TabPage()
        Me.PicCategoria = New SUControls.SUPictureBox()
        Me.trgCategoria = New SUControls.SUGrid()
        Me.picConsulta_TabPage2 = New System.Windows.Forms.TabPage()
        Me.PicMaterial = New SUControls.SUPictureBox()
        Me.trgMaterial = New SUControls.SUGrid()
        Me.mskcdFornecedor = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.lblnmFornecedor = New SUControls.SULabel()
        Me.lbldsFornecedor = New SUControls.SULabel()
        CType(Me.datMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.datCategoria, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta.SuspendLayout()
        Me.picConsulta_TabPage0.SuspendLayout()
        CType(Me.picDadosCadastrais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picDadosCadastrais.SuspendLayout()
        CType(Me.txtfocoDados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage1.SuspendLayout()
        CType(Me.PicCategoria, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicCategoria.SuspendLayout()
        CType(Me.trgCategoria, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picConsulta_TabPage2.SuspendLayout()
        CType(Me.PicMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PicMaterial.SuspendLayout()
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'datMaterial
        '
        Me.datMaterial.Align = VBLibrary.VBRUN.AlignConstants.vbAlignNone
        Me.datMaterial.Caption = "Adodc"
        Me.datMaterial.Connect = "Access 2000;"
        Me.datMaterial.Location = New System.Drawing.Point(176, 355)
        Me.datMaterial.MinimumSize = New System.Drawing.Size(100, 24)
        Me.datMaterial.Name = "datMaterial"
        Me.datMaterial.RecordPointer = 0
        Me.datMaterial.RefreshPending = True
        Me.datMaterial.Size = New System.Drawing.Size(101, 24)
        Me.datMaterial.TabIndex = 0
        Me.datMaterial.ToolTipText = ""
        '
        'datCategoria
        '
        Me.datCategoria.Align = VBLibrary.VBRUN.AlignConstants.vbAlignNone
        Me.datCategoria.Caption = "Adodc"
        Me.datCategoria.Connect = "Access 2000;"
        Me.datCategoria.Location = New System.Drawing.Point(72, 355)
        Me.datCategoria.MinimumSize = New System.Drawing.Size(100, 24)
        Me.datCategoria.Name = "datCategoria"
        Me.datCategoria.RecordPointer = 0
        Me.datCategoria.RefreshPending = True
        Me.datCategoria.Size = New System.Drawing.Size(101, 24)
        Me.datCategoria.TabIndex = 1
        Me.datCategoria.ToolTipText = ""
        '
        'picConsulta
        '
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage0)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage1)
        Me.picConsulta.Controls.Add(Me.picConsulta_TabPage2)
        Me.picConsulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta.ItemSize = New System.Drawing.Size(62, 20)
        Me.picConsulta.Location = New System.Drawing.Point(8, 91)
        Me.picConsulta.Multiline = True
        Me.picConsulta.Name = "picConsulta"
        Me.picConsulta.SelectedIndex = 0
        Me.picConsulta.ShowToolTips = True
        Me.picConsulta.Size = New System.Drawing.Size(577, 245)
        Me.picConsulta.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picConsulta.Tab = CShort(2)
        Me.picConsulta.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picConsulta.TabIndex = 38
        Me.picConsulta.TabMaxWidth = 0!
        Me.picConsulta.TabStop = False
        '
        'picConsulta_TabPage0
        '
        Me.picConsulta_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage0.Controls.Add(Me.picDadosCadastrais)
        Me.picConsulta_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage0.Name = "picConsulta_TabPage0"
        Me.picConsulta_TabPage0.Size = New System.Drawing.Size(569, 217)
        Me.picConsulta_TabPage0.TabIndex = 0
        Me.picConsulta_TabPage0.Text = "Dados cadastrais"
        '
        'picDadosCadastrais
        '
        Me.picDadosCadastrais.BackColor = System.Drawing.SystemColors.Control
        Me.picDadosCadastrais.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.picDadosCadastrais.Controls.Add(Me.txtfocoDados)
        Me.picDadosCadastrais.Controls.Add(Me.Label2)
        Me.picDadosCadastrais.Controls.Add(Me.lblDescDocumento)
        Me.picDadosCadastrais.Controls.Add(Me.Label5)
        Me.picDadosCadastrais.Controls.Add(Me.Label7)
        Me.picDadosCadastrais.Controls.Add(Me.Label8)
        Me.picDadosCadastrais.Controls.Add(Me.Label9)
        Me.picDadosCadastrais.Controls.Add(Me.Label10)
        Me.picDadosCadastrais.Controls.Add(Me.Label6)
        Me.picDadosCadastrais.Controls.Add(Me.lblnmFantasia)
        Me.picDadosCadastrais.Controls.Add(Me.lblCGCCPF)
        Me.picDadosCadastrais.Controls.Add(Me.lblnrInscricaoEstadual)
        Me.picDadosCadastrais.Controls.Add(Me.lblnrInscricaoMunicipal)
        Me.picDadosCadastrais.Controls.Add(Me.lblnrTelefone)
        Me.picDadosCadastrais.Controls.Add(Me.lblnrFaxTelex)
        Me.picDadosCadastrais.Controls.Add(Me.lbldsEnderecoInternet)
        Me.picDadosCadastrais.Controls.Add(Me.lblnmContato)
        Me.picDadosCadastrais.Controls.Add(Me.Label11)
        Me.picDadosCadastrais.Controls.Add(Me.lbldsEndereco)
        Me.picDadosCadastrais.Controls.Add(Me.Label1)
        Me.picDadosCadastrais.Controls.Add(Me.lbldsComplemento)
        Me.picDadosCadastrais.Controls.Add(Me.Label4)
        Me.picDadosCadastrais.Controls.Add(Me.lblcdCEP)
        Me.picDadosCadastrais.Controls.Add(Me.Label13)
        Me.picDadosCadastrais.Controls.Add(Me.lbldsBairro)
        Me.picDadosCadastrais.Controls.Add(Me.Label15)
        Me.picDadosCadastrais.Controls.Add(Me.lbldsMunicipio)
        Me.picDadosCadastrais.Controls.Add(Me.Label17)
        Me.picDadosCadastrais.Controls.Add(Me.lblsgUF)
        Me.picDadosCadastrais.Controls.Add(Me.Label19)
        Me.picDadosCadastrais.Controls.Add(Me.lblnmPais)
        Me.picDadosCadastrais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picDadosCadastrais.ForeColor = System.Drawing.SystemColors.Control
        Me.picDadosCadastrais.Location = New System.Drawing.Point(4, 4)
        Me.picDadosCadastrais.Name = "picDadosCadastrais"
        Me.picDadosCadastrais.Size = New System.Drawing.Size(567, 217)
        Me.picDadosCadastrais.TabIndex = 0
        '
        'txtfocoDados
        '
        Me.txtfocoDados.ConsiderNullAsZero = False
        Me.txtfocoDados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtfocoDados.HelpContextID = 301110000
        Me.txtfocoDados.KeyPreview = True
        Me.txtfocoDados.Location = New System.Drawing.Point(292, 233)
        Me.txtfocoDados.MaxLength = 15
        Me.txtfocoDados.Name = "txtfocoDados"
        Me.txtfocoDados.Size = New System.Drawing.Size(129, 20)
        Me.txtfocoDados.TabIndex = 40
        Me.txtfocoDados.Text = "foco"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(20, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(83, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Nome Fantasia:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDescDocumento
        '
        Me.lblDescDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescDocumento.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lblDescDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescDocumento.Location = New System.Drawing.Point(4, 36)
        Me.lblDescDocumento.Name = "lblDescDocumento"
        Me.lblDescDocumento.Size = New System.Drawing.Size(98, 13)
        Me.lblDescDocumento.TabIndex = 3
        Me.lblDescDocumento.Text = "CNPJ/CPF:"
        Me.lblDescDocumento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(291, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(114, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Inscrição Estadual:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(4, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Telefone:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(28, 78)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Fax/Telex:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(12, 97)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 13)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Endereço Internet:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(44, 116)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 13)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "Contato:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(294, 56)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(114, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Inscrição Municipal:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmFantasia
        '
        Me.lblnmFantasia.Appearance = VBLibrary.VB6AppearanceConstants.vbAppearFlat
        Me.lblnmFantasia.BackColor = System.Drawing.SystemColors.Control
        Me.lblnmFantasia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmFantasia.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblnmFantasia.Location = New System.Drawing.Point(108, 16)
        Me.lblnmFantasia.Name = "lblnmFantasia"
        Me.lblnmFantasia.Size = New System.Drawing.Size(449, 15)
        Me.lblnmFantasia.TabIndex = 2
        '
        'lblCGCCPF
        '
        Me.lblCGCCPF.BackColor = System.Drawing.SystemColors.Control
        Me.lblCGCCPF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCGCCPF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCGCCPF.Location = New System.Drawing.Point(108, 36)
        Me.lblCGCCPF.Name = "lblCGCCPF"
        Me.lblCGCCPF.Size = New System.Drawing.Size(177, 17)
        Me.lblCGCCPF.TabIndex = 4
        '
        'lblnrInscricaoEstadual
        '
        Me.lblnrInscricaoEstadual.BackColor = System.Drawing.SystemColors.Control
        Me.lblnrInscricaoEstadual.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrInscricaoEstadual.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrInscricaoEstadual.Location = New System.Drawing.Point(412, 36)
        Me.lblnrInscricaoEstadual.Name = "lblnrInscricaoEstadual"
        Me.lblnrInscricaoEstadual.Size = New System.Drawing.Size(145, 17)
        Me.lblnrInscricaoEstadual.TabIndex = 6
        '
        'lblnrInscricaoMunicipal
        '
        Me.lblnrInscricaoMunicipal.BackColor = System.Drawing.SystemColors.Control
        Me.lblnrInscricaoMunicipal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrInscricaoMunicipal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrInscricaoMunicipal.Location = New System.Drawing.Point(412, 56)
        Me.lblnrInscricaoMunicipal.Name = "lblnrInscricaoMunicipal"
        Me.lblnrInscricaoMunicipal.Size = New System.Drawing.Size(145, 17)
        Me.lblnrInscricaoMunicipal.TabIndex = 10
        '
        'lblnrTelefone
        '
        Me.lblnrTelefone.BackColor = System.Drawing.SystemColors.Control
        Me.lblnrTelefone.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrTelefone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrTelefone.Location = New System.Drawing.Point(108, 56)
        Me.lblnrTelefone.Name = "lblnrTelefone"
        Me.lblnrTelefone.Size = New System.Drawing.Size(145, 17)
        Me.lblnrTelefone.TabIndex = 8
        '
        'lblnrFaxTelex
        '
        Me.lblnrFaxTelex.BackColor = System.Drawing.SystemColors.Control
        Me.lblnrFaxTelex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrFaxTelex.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrFaxTelex.Location = New System.Drawing.Point(108, 76)
        Me.lblnrFaxTelex.Name = "lblnrFaxTelex"
        Me.lblnrFaxTelex.Size = New System.Drawing.Size(177, 17)
        Me.lblnrFaxTelex.TabIndex = 12
        '
        'lbldsEnderecoInternet
        '
        Me.lbldsEnderecoInternet.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsEnderecoInternet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsEnderecoInternet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsEnderecoInternet.Location = New System.Drawing.Point(108, 96)
        Me.lbldsEnderecoInternet.Name = "lbldsEnderecoInternet"
        Me.lbldsEnderecoInternet.Size = New System.Drawing.Size(449, 17)
        Me.lbldsEnderecoInternet.TabIndex = 14
        '
        'lblnmContato
        '
        Me.lblnmContato.BackColor = System.Drawing.SystemColors.Control
        Me.lblnmContato.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmContato.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmContato.Location = New System.Drawing.Point(108, 116)
        Me.lblnmContato.Name = "lblnmContato"
        Me.lblnmContato.Size = New System.Drawing.Size(449, 17)
        Me.lblnmContato.TabIndex = 16
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(44, 136)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 13)
        Me.Label11.TabIndex = 17
        Me.Label11.Text = "Endereço:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsEndereco
        '
        Me.lbldsEndereco.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsEndereco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsEndereco.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsEndereco.Location = New System.Drawing.Point(108, 136)
        Me.lbldsEndereco.Name = "lbldsEndereco"
        Me.lbldsEndereco.Size = New System.Drawing.Size(449, 17)
        Me.lbldsEndereco.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(32, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Complemento:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsComplemento
        '
        Me.lbldsComplemento.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsComplemento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsComplemento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsComplemento.Location = New System.Drawing.Point(108, 156)
        Me.lbldsComplemento.Name = "lbldsComplemento"
        Me.lbldsComplemento.Size = New System.Drawing.Size(437, 15)
        Me.lbldsComplemento.TabIndex = 20
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(343, 176)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "CEP:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblcdCEP
        '
        Me.lblcdCEP.BackColor = System.Drawing.SystemColors.Control
        Me.lblcdCEP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblcdCEP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblcdCEP.Location = New System.Drawing.Point(380, 176)
        Me.lblcdCEP.Name = "lblcdCEP"
        Me.lblcdCEP.Size = New System.Drawing.Size(177, 17)
        Me.lblcdCEP.TabIndex = 24
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(32, 176)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(71, 13)
        Me.Label13.TabIndex = 21
        Me.Label13.Text = "Bairro:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsBairro
        '
        Me.lbldsBairro.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsBairro.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsBairro.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsBairro.Location = New System.Drawing.Point(108, 176)
        Me.lbldsBairro.Name = "lbldsBairro"
        Me.lbldsBairro.Size = New System.Drawing.Size(237, 15)
        Me.lbldsBairro.TabIndex = 22
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(32, 196)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "Município:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsMunicipio
        '
        Me.lbldsMunicipio.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMunicipio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMunicipio.Location = New System.Drawing.Point(108, 196)
        Me.lbldsMunicipio.Name = "lbldsMunicipio"
        Me.lbldsMunicipio.Size = New System.Drawing.Size(245, 15)
        Me.lbldsMunicipio.TabIndex = 26
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(346, 196)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 13)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "UF:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblsgUF
        '
        Me.lblsgUF.BackColor = System.Drawing.SystemColors.Control
        Me.lblsgUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblsgUF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblsgUF.Location = New System.Drawing.Point(380, 196)
        Me.lblsgUF.Name = "lblsgUF"
        Me.lblsgUF.Size = New System.Drawing.Size(25, 17)
        Me.lblsgUF.TabIndex = 28
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(411, 196)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(36, 13)
        Me.Label19.TabIndex = 29
        Me.Label19.Text = "País:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmPais
        '
        Me.lblnmPais.BackColor = System.Drawing.SystemColors.Control
        Me.lblnmPais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmPais.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmPais.Location = New System.Drawing.Point(452, 196)
        Me.lblnmPais.Name = "lblnmPais"
        Me.lblnmPais.Size = New System.Drawing.Size(117, 15)
        Me.lblnmPais.TabIndex = 30
        '
        'picConsulta_TabPage1
        '
        Me.picConsulta_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage1.Controls.Add(Me.PicCategoria)
        Me.picConsulta_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage1.Name = "picConsulta_TabPage1"
        Me.picConsulta_TabPage1.Size = New System.Drawing.Size(569, 217)
        Me.picConsulta_TabPage1.TabIndex = 1
        Me.picConsulta_TabPage1.Text = "Categoria"
        '
        'PicCategoria
        '
        Me.PicCategoria.BackColor = System.Drawing.SystemColors.Control
        Me.PicCategoria.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.PicCategoria.Controls.Add(Me.trgCategoria)
        Me.PicCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicCategoria.ForeColor = System.Drawing.SystemColors.Control
        Me.PicCategoria.Location = New System.Drawing.Point(4, 4)
        Me.PicCategoria.Name = "PicCategoria"
        Me.PicCategoria.Size = New System.Drawing.Size(567, 217)
        Me.PicCategoria.TabIndex = 31
        '
        'trgCategoria
        '
        Me.trgCategoria.AutoRedraw = True
        Me.trgCategoria.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgCategoria.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCategoria.KeyPreview = True
        colCategoriaCodigo.ColumnType = SUControls.SUGridColumnType.Normal
        colCategoriaCodigo.DataType = SUControls.SUGridColumnDataType.Numeric
        colCategoriaCodigo.Field = "cdCategoria"
        colCategoriaCodigo.Header = "Código"
        colCategoriaCodigo.LeaveIfEmpty = True
        colCategoriaCodigo.LeaveIfZero = True
        colCategoriaCodigo.Length = 0
        colCategoriaCodigo.Required = True
        colCategoriaCodigo.Scrollbar = SUControls.SUGridScrollBar.None
        itemCategoriaN.Data = "N"
        itemCategoriaN.Text = "N"
        itemCategoriaO.Data = "O"
        itemCategoriaO.Text = "O"
        itemCategoriaS.Data = "S"
        itemCategoriaS.Text = "S"
        colCategoriaCodigo.VList.Add(itemCategoriaN)
        colCategoriaCodigo.VList.Add(itemCategoriaO)
        colCategoriaCodigo.VList.Add(itemCategoriaS)
        colCategoriaCodigo.VListDefault = 1
        colCategoriaCodigo.VListStyle = 0
        colCategoriaCodigo.Width = 13
        colCategoriaCodigo.ZeroIsValid = False
        colCategoriaDescricao.Alignment = SUControls.SUGridAlignment.Left
        colCategoriaDescricao.ColumnType = SUControls.SUGridColumnType.Normal
        colCategoriaDescricao.Field = "dsCategoria"
        colCategoriaDescricao.Header = "Descrição da Categoria"
        colCategoriaDescricao.HeaderAlign = SUControls.SUGridAlignment.Left
        colCategoriaDescricao.Length = 0
        colCategoriaDescricao.Scrollbar = SUControls.SUGridScrollBar.None
        colCategoriaDescricao.VListStyle = 0
        colCategoriaDescricao.Width = 20
        colCategoriaDescricao.ZeroIsValid = False
        layoutCategoria.Columns.Add(colCategoriaCodigo)
        layoutCategoria.Columns.Add(colCategoriaDescricao)
        Me.trgCategoria.Layouts.Add(layoutCategoria)
        Me.trgCategoria.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgCategoria.Location = New System.Drawing.Point(8, 12)
        Me.trgCategoria.Name = "trgCategoria"
        Me.trgCategoria.RemoveEmptyRowOnExit = True
        Me.trgCategoria.Size = New System.Drawing.Size(553, 196)
        Me.trgCategoria.TabIndex = 32
        '
        'picConsulta_TabPage2
        '
        Me.picConsulta_TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.picConsulta_TabPage2.Controls.Add(Me.PicMaterial)
        Me.picConsulta_TabPage2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picConsulta_TabPage2.Location = New System.Drawing.Point(4, 24)
        Me.picConsulta_TabPage2.Name = "picConsulta_TabPage2"
        Me.picConsulta_TabPage2.Size = New System.Drawing.Size(569, 217)
        Me.picConsulta_TabPage2.TabIndex = 2
        Me.picConsulta_TabPage2.Text = "Material"
        '
        'PicMaterial
        '
        Me.PicMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.PicMaterial.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.PicMaterial.Controls.Add(Me.trgMaterial)
        Me.PicMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicMaterial.ForeColor = System.Drawing.SystemColors.Control
        Me.PicMaterial.Location = New System.Drawing.Point(4, 4)
        Me.PicMaterial.Name = "PicMaterial"
        Me.PicMaterial.Size = New System.Drawing.Size(567, 217)
        Me.PicMaterial.TabIndex = 33
        '
        'trgMaterial
        '
        Me.trgMaterial.AutoRedraw = True
        Me.trgMaterial.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMaterial.KeyPreview = True
        colMaterialCodigo.ColumnType = SUControls.SUGridColumnType.Normal
        colMaterialCodigo.DataType = SUControls.SUGridColumnDataType.Numeric
        colMaterialCodigo.Field = "cdMaterial"
        colMaterialCodigo.Header = "Código"
        colMaterialCodigo.LeaveIfEmpty = True
        colMaterialCodigo.LeaveIfZero = True
        colMaterialCodigo.Length = 0
        colMaterialCodigo.Required = True
        colMaterialCodigo.Scrollbar = SUControls.SUGridScrollBar.None
        itemMaterialN.Data = "N"
        itemMaterialN.Text = "N"
        itemMaterialO.Data = "O"
        itemMaterialO.Text = "O"
        itemMaterialS.Data = "S"
        itemMaterialS.Text = "S"
        colMaterialCodigo.VList.Add(itemMaterialN)
        colMaterialCodigo.VList.Add(itemMaterialO)
        colMaterialCodigo.VList.Add(itemMaterialS)
        colMaterialCodigo.VListDefault = 1
        colMaterialCodigo.VListStyle = 0
        colMaterialCodigo.Width = 13
        colMaterialCodigo.ZeroIsValid = False
        colMaterialDescricao.Alignment = SUControls.SUGridAlignment.Left
        colMaterialDescricao.ColumnType = SUControls.SUGridColumnType.Normal
        colMaterialDescricao.Field = "daMaterial"
        colMaterialDescricao.Header = "Descrição do Material"
        colMaterialDescricao.HeaderAlign = SUControls.SUGridAlignment.Left
        colMaterialDescricao.Length = 0
        colMaterialDescricao.Scrollbar = SUControls.SUGridScrollBar.None
        colMaterialDescricao.VListStyle = 0
        colMaterialDescricao.Width = 20
        colMaterialDescricao.ZeroIsValid = False
        layoutMaterial.Columns.Add(colMaterialCodigo)
        layoutMaterial.Columns.Add(colMaterialDescricao)
        Me.trgMaterial.Layouts.Add(layoutMaterial)
        Me.trgMaterial.LineInsertType = SUControls.SUGridLineInsertType.None
        Me.trgMaterial.Location = New System.Drawing.Point(8, 12)
        Me.trgMaterial.Name = "trgMaterial"
        Me.trgMaterial.RemoveEmptyRowOnExit = True
        Me.trgMaterial.Size = New System.Drawing.Size(553, 196)
        Me.trgMaterial.TabIndex = 34
        '
        'mskcdFornecedor
        '
        Me.mskcdFornecedor.Caption = "Código:"
        Me.mskcdFornecedor.ConsiderNullAsZero = False
        Me.mskcdFornecedor.DataType = SUControls.SUMaskDataType.Numeric
        Me.mskcdFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdFornecedor.HelpButton = True
        Me.mskcdFornecedor.HelpContextID = 301110001
        Me.mskcdFornecedor.KeyPreview = True
        Me.mskcdFornecedor.Location = New System.Drawing.Point(32, 42)
        Me.mskcdFornecedor.Mask = "#####"
        Me.mskcdFornecedor.Name = "mskcdFornecedor"
        Me.mskcdFornecedor.Scrollbars = SUControls.SUMaskScrollbars.Button
        Me.mskcdFornecedor.Size = New System.Drawing.Size(107, 20)
        Me.mskcdFornecedor.TabIndex = 35
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        btnConsulta.AccessKey = "O"
        btnConsulta.Default = True
        btnConsulta.Text = "Consulta"
        btnLimpa.AccessKey = "L"
        btnLimpa.CausesValidation = False
        btnLimpa.Default = True
        btnLimpa.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(btnConsulta)
        Me.sbbButtonBar.Buttons.Add(btnLimpa)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(592, 39)
        Me.sbbButtonBar.TabIndex = 37
        '
        'lblnmFornecedor
        '
        Me.lblnmFornecedor.BackColor = System.Drawing.SystemColors.Control
        Me.lblnmFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmFornecedor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmFornecedor.Location = New System.Drawing.Point(76, 67)
        Me.lblnmFornecedor.Name = "lblnmFornecedor"
        Me.lblnmFornecedor.Size = New System.Drawing.Size(509, 15)
        Me.lblnmFornecedor.TabIndex = 39
        '
        'lbldsFornecedor
        '
        Me.lbldsFornecedor.BackColor = System.Drawing.SystemColors.Control
        Me.lbldsFornecedor.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.lbldsFornecedor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsFornecedor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsFornecedor.Location = New System.Drawing.Point(4, 66)
        Me.lbldsFornecedor.Name = "lbldsFornecedor"
        Me.lbldsFornecedor.Size = New System.Drawing.Size(66, 13)
        Me.lbldsFornecedor.TabIndex = 36
        Me.lbldsFornecedor.Text = "Fornecedor:"
        Me.lbldsFornecedor.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmConsultaFornecedor
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(592, 343)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.datMaterial)
        Me.Controls.Add(Me.datCategoria)
        Me.Controls.Add(Me.picConsulta)
        Me.Controls.Add(Me.mskcdFornecedor)
        Me.Controls.Add(Me.lblnmFornecedor)
        Me.Controls.Add(Me.lbldsFornecedor)
        Me.HelpContextID = 301110000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(228, 205)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaFornecedor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Fornecedor"
        CType(Me.datMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.datCategoria, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picConsulta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta.ResumeLayout(False)
        Me.picConsulta_TabPage0.ResumeLayout(False)
        CType(Me.picDadosCadastrais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picDadosCadastrais.ResumeLayout(False)
        CType(Me.txtfocoDados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage1.ResumeLayout(False)
        CType(Me.PicCategoria, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicCategoria.ResumeLayout(False)
        CType(Me.trgCategoria, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picConsulta_TabPage2.ResumeLayout(False)
        CType(Me.PicMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PicMaterial.ResumeLayout(False)
        CType(Me.trgMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents datMaterial As SUControls.SUData
    Public WithEvents datCategoria As SUControls.SUData
    Public WithEvents picConsulta As SUControls.SUTab
    Public WithEvents picConsulta_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picDadosCadastrais As SUControls.SUPictureBox
    Public WithEvents txtfocoDados As SUControls.SUMask
    Public WithEvents Label2 As SUControls.SULabel
    Public WithEvents lblDescDocumento As SUControls.SULabel
    Public WithEvents Label5 As SUControls.SULabel
    Public WithEvents Label7 As SUControls.SULabel
    Public WithEvents Label8 As SUControls.SULabel
    Public WithEvents Label9 As SUControls.SULabel
    Public WithEvents Label10 As SUControls.SULabel
    Public WithEvents Label6 As SUControls.SULabel
    Public WithEvents lblnmFantasia As SUControls.SULabel
    Public WithEvents lblCGCCPF As SUControls.SULabel
    Public WithEvents lblnrInscricaoEstadual As SUControls.SULabel
    Public WithEvents lblnrInscricaoMunicipal As SUControls.SULabel
    Public WithEvents lblnrTelefone As SUControls.SULabel
    Public WithEvents lblnrFaxTelex As SUControls.SULabel
    Public WithEvents lbldsEnderecoInternet As SUControls.SULabel
    Public WithEvents lblnmContato As SUControls.SULabel
    Public WithEvents Label11 As SUControls.SULabel
    Public WithEvents lbldsEndereco As SUControls.SULabel
    Public WithEvents Label1 As SUControls.SULabel
    Public WithEvents lbldsComplemento As SUControls.SULabel
    Public WithEvents Label4 As SUControls.SULabel
    Public WithEvents lblcdCEP As SUControls.SULabel
    Public WithEvents Label13 As SUControls.SULabel
    Public WithEvents lbldsBairro As SUControls.SULabel
    Public WithEvents Label15 As SUControls.SULabel
    Public WithEvents lbldsMunicipio As SUControls.SULabel
    Public WithEvents Label17 As SUControls.SULabel
    Public WithEvents lblsgUF As SUControls.SULabel
    Public WithEvents Label19 As SUControls.SULabel
    Public WithEvents lblnmPais As SUControls.SULabel
    Public WithEvents picConsulta_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents PicCategoria As SUControls.SUPictureBox
    Public WithEvents trgCategoria As SUControls.SUGrid
    Public trgCategoria_L01 As SUControls.SUGridLayout
    Public trgCategoria_L01C01 As SUControls.SUGridColumn
    Public trgCategoria_L01C01V01 As SUControls.SUGridVListItem
    Public trgCategoria_L01C01V02 As SUControls.SUGridVListItem
    Public trgCategoria_L01C01V03 As SUControls.SUGridVListItem
    Public trgCategoria_L01C02 As SUControls.SUGridColumn
    Public WithEvents picConsulta_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents PicMaterial As SUControls.SUPictureBox
    Public WithEvents trgMaterial As SUControls.SUGrid
    Public trgMaterial_L01 As SUControls.SUGridLayout
    Public trgMaterial_L01C01 As SUControls.SUGridColumn
    Public trgMaterial_L01C01V01 As SUControls.SUGridVListItem
    Public trgMaterial_L01C01V02 As SUControls.SUGridVListItem
    Public trgMaterial_L01C01V03 As SUControls.SUGridVListItem
    Public trgMaterial_L01C02 As SUControls.SUGridColumn
    Public WithEvents mskcdFornecedor As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents lblnmFornecedor As SUControls.SULabel
    Public WithEvents lbldsFornecedor As SUControls.SULabel
End Class
