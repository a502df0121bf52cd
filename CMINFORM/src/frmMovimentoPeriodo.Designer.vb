<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMovimentoPeriodo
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

    Public WithEvents ChkExibir_Ajuste_Saldo_Lotes As SUControls.SUCheckBox
    Public WithEvents chkexibir_total_08_casas_decimais As SUControls.SUCheckBox
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents Panel3D3 As SUControls.SUPictureBox
    Public WithEvents chkTodas As SUControls.SUCheckBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents chkBaixaInserviveis As SUControls.SUCheckBox
    Public WithEvents chkTransferenciaSaida As SUControls.SUCheckBox
    Public WithEvents chkDevNota As SUControls.SUCheckBox
    Public WithEvents chkAplicacaoImediata As SUControls.SUCheckBox
    Public WithEvents chkRequisicao As SUControls.SUCheckBox
    Public WithEvents chkAcertoSaida As SUControls.SUCheckBox
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents chkImprimeNrNFe As SUControls.SUCheckBox
    Public WithEvents chkNotaDoacao As SUControls.SUCheckBox
    Public WithEvents chkAcertoEntrada As SUControls.SUCheckBox
    Public WithEvents chkNota As SUControls.SUCheckBox
    Public WithEvents chkTransferenciaEntrada As SUControls.SUCheckBox
    Public WithEvents chkDevRequisicao As SUControls.SUCheckBox
    Public WithEvents chkImplantacaoSaldo As SUControls.SUCheckBox
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.ChkExibir_Ajuste_Saldo_Lotes = New SUControls.SUCheckBox()
        Me.chkexibir_total_08_casas_decimais = New SUControls.SUCheckBox()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.Panel3D3 = New SUControls.SUPictureBox()
        Me.chkTodas = New SUControls.SUCheckBox()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.chkBaixaInserviveis = New SUControls.SUCheckBox()
        Me.chkTransferenciaSaida = New SUControls.SUCheckBox()
        Me.chkDevNota = New SUControls.SUCheckBox()
        Me.chkAplicacaoImediata = New SUControls.SUCheckBox()
        Me.chkRequisicao = New SUControls.SUCheckBox()
        Me.chkAcertoSaida = New SUControls.SUCheckBox()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.chkImprimeNrNFe = New SUControls.SUCheckBox()
        Me.chkNotaDoacao = New SUControls.SUCheckBox()
        Me.chkAcertoEntrada = New SUControls.SUCheckBox()
        Me.chkNota = New SUControls.SUCheckBox()
        Me.chkTransferenciaEntrada = New SUControls.SUCheckBox()
        Me.chkDevRequisicao = New SUControls.SUCheckBox()
        Me.chkImplantacaoSaldo = New SUControls.SUCheckBox()
        Me.mskdtInicial = New SUControls.SUMask()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.mskcdAlmoxarifado = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3D3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D3.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChkExibir_Ajuste_Saldo_Lotes
        '
        Me.ChkExibir_Ajuste_Saldo_Lotes.BackColor = System.Drawing.SystemColors.Control
        Me.ChkExibir_Ajuste_Saldo_Lotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkExibir_Ajuste_Saldo_Lotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkExibir_Ajuste_Saldo_Lotes.HelpContextID = 404070011
        Me.ChkExibir_Ajuste_Saldo_Lotes.Location = New System.Drawing.Point(100, 188)
        Me.ChkExibir_Ajuste_Saldo_Lotes.Name = "ChkExibir_Ajuste_Saldo_Lotes"
        Me.ChkExibir_Ajuste_Saldo_Lotes.Size = New System.Drawing.Size(290, 18)
        Me.ChkExibir_Ajuste_Saldo_Lotes.TabIndex = 7
        Me.ChkExibir_Ajuste_Saldo_Lotes.Tag = "-1"
        Me.ChkExibir_Ajuste_Saldo_Lotes.Text = "Exibir &Acerto de Inventário - Ajuste de saldo entre lotes"
        Me.ChkExibir_Ajuste_Saldo_Lotes.UseVisualStyleBackColor = False
        '
        'chkexibir_total_08_casas_decimais
        '
        Me.chkexibir_total_08_casas_decimais.BackColor = System.Drawing.SystemColors.Control
        Me.chkexibir_total_08_casas_decimais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkexibir_total_08_casas_decimais.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkexibir_total_08_casas_decimais.HelpContextID = 404070011
        Me.chkexibir_total_08_casas_decimais.Location = New System.Drawing.Point(100, 168)
        Me.chkexibir_total_08_casas_decimais.Name = "chkexibir_total_08_casas_decimais"
        Me.chkexibir_total_08_casas_decimais.Size = New System.Drawing.Size(214, 18)
        Me.chkexibir_total_08_casas_decimais.TabIndex = 6
        Me.chkexibir_total_08_casas_decimais.Tag = "-1"
        Me.chkexibir_total_08_casas_decimais.Text = "E&xibir os totais com 8 casas decimais"
        Me.chkexibir_total_08_casas_decimais.UseVisualStyleBackColor = False
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.AsLong
        Me.mskcdClasseReduzido.DescriptionLength = 20
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 404070016
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(23, 91)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(389, 20)
        Me.mskcdClasseReduzido.TabIndex = 2
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Material:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.AsLong
        Me.mskcdMaterial.DescriptionLength = 20
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 404070002
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(50, 116)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdMaterial.Size = New System.Drawing.Size(361, 20)
        Me.mskcdMaterial.TabIndex = 3
        '
        'Panel3D3
        '
        Me.Panel3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D3.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.Panel3D3.Controls.Add(Me.chkTodas)
        Me.Panel3D3.Controls.Add(Me.Frame3D2)
        Me.Panel3D3.Controls.Add(Me.Frame3D1)
        Me.Panel3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D3.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D3.Location = New System.Drawing.Point(4, 208)
        Me.Panel3D3.Name = "Panel3D3"
        Me.Panel3D3.Size = New System.Drawing.Size(487, 193)
        Me.Panel3D3.TabIndex = 8
        '
        'chkTodas
        '
        Me.chkTodas.BackColor = System.Drawing.SystemColors.Control
        Me.chkTodas.Checked = True
        Me.chkTodas.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTodas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTodas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTodas.HelpContextID = 404070005
        Me.chkTodas.Location = New System.Drawing.Point(173, 8)
        Me.chkTodas.Name = "chkTodas"
        Me.chkTodas.Size = New System.Drawing.Size(198, 18)
        Me.chkTodas.TabIndex = 1
        Me.chkTodas.Text = "Todas as &operações"
        Me.chkTodas.UseVisualStyleBackColor = False
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.chkBaixaInserviveis)
        Me.Frame3D2.Controls.Add(Me.chkTransferenciaSaida)
        Me.Frame3D2.Controls.Add(Me.chkDevNota)
        Me.Frame3D2.Controls.Add(Me.chkAplicacaoImediata)
        Me.Frame3D2.Controls.Add(Me.chkRequisicao)
        Me.Frame3D2.Controls.Add(Me.chkAcertoSaida)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(252, 28)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(225, 160)
        Me.Frame3D2.TabIndex = 2
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Saídas"
        '
        'chkBaixaInserviveis
        '
        Me.chkBaixaInserviveis.BackColor = System.Drawing.SystemColors.Control
        Me.chkBaixaInserviveis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBaixaInserviveis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBaixaInserviveis.Location = New System.Drawing.Point(13, 115)
        Me.chkBaixaInserviveis.Name = "chkBaixaInserviveis"
        Me.chkBaixaInserviveis.Size = New System.Drawing.Size(164, 18)
        Me.chkBaixaInserviveis.TabIndex = 5
        Me.chkBaixaInserviveis.Tag = "15"
        Me.chkBaixaInserviveis.Text = "&Baixa de Inserviveis"
        Me.chkBaixaInserviveis.UseVisualStyleBackColor = False
        '
        'chkTransferenciaSaida
        '
        Me.chkTransferenciaSaida.BackColor = System.Drawing.SystemColors.Control
        Me.chkTransferenciaSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTransferenciaSaida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTransferenciaSaida.HelpContextID = 404070014
        Me.chkTransferenciaSaida.Location = New System.Drawing.Point(13, 77)
        Me.chkTransferenciaSaida.Name = "chkTransferenciaSaida"
        Me.chkTransferenciaSaida.Size = New System.Drawing.Size(140, 18)
        Me.chkTransferenciaSaida.TabIndex = 3
        Me.chkTransferenciaSaida.Tag = "5"
        Me.chkTransferenciaSaida.Text = "Tra&nsferência (saída)"
        Me.chkTransferenciaSaida.UseVisualStyleBackColor = False
        '
        'chkDevNota
        '
        Me.chkDevNota.BackColor = System.Drawing.SystemColors.Control
        Me.chkDevNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDevNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDevNota.HelpContextID = 404070013
        Me.chkDevNota.Location = New System.Drawing.Point(13, 58)
        Me.chkDevNota.Name = "chkDevNota"
        Me.chkDevNota.Size = New System.Drawing.Size(178, 18)
        Me.chkDevNota.TabIndex = 2
        Me.chkDevNota.Tag = "4"
        Me.chkDevNota.Text = "Devol&ução ao fornecedor"
        Me.chkDevNota.UseVisualStyleBackColor = False
        '
        'chkAplicacaoImediata
        '
        Me.chkAplicacaoImediata.BackColor = System.Drawing.SystemColors.Control
        Me.chkAplicacaoImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAplicacaoImediata.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAplicacaoImediata.HelpContextID = 404070012
        Me.chkAplicacaoImediata.Location = New System.Drawing.Point(13, 38)
        Me.chkAplicacaoImediata.Name = "chkAplicacaoImediata"
        Me.chkAplicacaoImediata.Size = New System.Drawing.Size(146, 18)
        Me.chkAplicacaoImediata.TabIndex = 1
        Me.chkAplicacaoImediata.Tag = "2"
        Me.chkAplicacaoImediata.Text = "Aplicação i&mediata"
        Me.chkAplicacaoImediata.UseVisualStyleBackColor = False
        '
        'chkRequisicao
        '
        Me.chkRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.chkRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRequisicao.HelpContextID = 404070011
        Me.chkRequisicao.Location = New System.Drawing.Point(13, 19)
        Me.chkRequisicao.Name = "chkRequisicao"
        Me.chkRequisicao.Size = New System.Drawing.Size(110, 18)
        Me.chkRequisicao.TabIndex = 0
        Me.chkRequisicao.Tag = "1"
        Me.chkRequisicao.Text = "&Requisição"
        Me.chkRequisicao.UseVisualStyleBackColor = False
        '
        'chkAcertoSaida
        '
        Me.chkAcertoSaida.BackColor = System.Drawing.SystemColors.Control
        Me.chkAcertoSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAcertoSaida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAcertoSaida.HelpContextID = 404070015
        Me.chkAcertoSaida.Location = New System.Drawing.Point(13, 96)
        Me.chkAcertoSaida.Name = "chkAcertoSaida"
        Me.chkAcertoSaida.Size = New System.Drawing.Size(202, 18)
        Me.chkAcertoSaida.TabIndex = 4
        Me.chkAcertoSaida.Tag = "9"
        Me.chkAcertoSaida.Text = "Acerto de in&ventário (saída)"
        Me.chkAcertoSaida.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.chkImprimeNrNFe)
        Me.Frame3D1.Controls.Add(Me.chkNotaDoacao)
        Me.Frame3D1.Controls.Add(Me.chkAcertoEntrada)
        Me.Frame3D1.Controls.Add(Me.chkNota)
        Me.Frame3D1.Controls.Add(Me.chkTransferenciaEntrada)
        Me.Frame3D1.Controls.Add(Me.chkDevRequisicao)
        Me.Frame3D1.Controls.Add(Me.chkImplantacaoSaldo)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(12, 28)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(218, 160)
        Me.Frame3D1.TabIndex = 1
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Entradas"
        '
        'chkImprimeNrNFe
        '
        Me.chkImprimeNrNFe.BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimeNrNFe.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImprimeNrNFe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimeNrNFe.HelpContextID = 404070009
        Me.chkImprimeNrNFe.Location = New System.Drawing.Point(30, 94)
        Me.chkImprimeNrNFe.Name = "chkImprimeNrNFe"
        Me.chkImprimeNrNFe.Size = New System.Drawing.Size(138, 18)
        Me.chkImprimeNrNFe.TabIndex = 4
        Me.chkImprimeNrNFe.Tag = "7"
        Me.chkImprimeNrNFe.Text = "Número d&a NF-e"
        Me.chkImprimeNrNFe.UseVisualStyleBackColor = False
        '
        'chkNotaDoacao
        '
        Me.chkNotaDoacao.BackColor = System.Drawing.SystemColors.Control
        Me.chkNotaDoacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNotaDoacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNotaDoacao.HelpContextID = 404070017
        Me.chkNotaDoacao.Location = New System.Drawing.Point(13, 133)
        Me.chkNotaDoacao.Name = "chkNotaDoacao"
        Me.chkNotaDoacao.Size = New System.Drawing.Size(150, 18)
        Me.chkNotaDoacao.TabIndex = 6
        Me.chkNotaDoacao.Tag = "10"
        Me.chkNotaDoacao.Text = "Nota &fiscal - Doação"
        Me.chkNotaDoacao.UseVisualStyleBackColor = False
        '
        'chkAcertoEntrada
        '
        Me.chkAcertoEntrada.BackColor = System.Drawing.SystemColors.Control
        Me.chkAcertoEntrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAcertoEntrada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAcertoEntrada.HelpContextID = 404070010
        Me.chkAcertoEntrada.Location = New System.Drawing.Point(13, 114)
        Me.chkAcertoEntrada.Name = "chkAcertoEntrada"
        Me.chkAcertoEntrada.Size = New System.Drawing.Size(190, 18)
        Me.chkAcertoEntrada.TabIndex = 5
        Me.chkAcertoEntrada.Tag = "8"
        Me.chkAcertoEntrada.Text = "Acerto de inv&entário (entrada)"
        Me.chkAcertoEntrada.UseVisualStyleBackColor = False
        '
        'chkNota
        '
        Me.chkNota.BackColor = System.Drawing.SystemColors.Control
        Me.chkNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNota.HelpContextID = 404070009
        Me.chkNota.Location = New System.Drawing.Point(13, 75)
        Me.chkNota.Name = "chkNota"
        Me.chkNota.Size = New System.Drawing.Size(160, 18)
        Me.chkNota.TabIndex = 3
        Me.chkNota.Tag = "7"
        Me.chkNota.Text = "Nota fiscal - &Compra"
        Me.chkNota.UseVisualStyleBackColor = False
        '
        'chkTransferenciaEntrada
        '
        Me.chkTransferenciaEntrada.BackColor = System.Drawing.SystemColors.Control
        Me.chkTransferenciaEntrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTransferenciaEntrada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTransferenciaEntrada.HelpContextID = 404070008
        Me.chkTransferenciaEntrada.Location = New System.Drawing.Point(13, 58)
        Me.chkTransferenciaEntrada.Name = "chkTransferenciaEntrada"
        Me.chkTransferenciaEntrada.Size = New System.Drawing.Size(178, 18)
        Me.chkTransferenciaEntrada.TabIndex = 2
        Me.chkTransferenciaEntrada.Tag = "6"
        Me.chkTransferenciaEntrada.Text = "&Transferência (entrada)"
        Me.chkTransferenciaEntrada.UseVisualStyleBackColor = False
        '
        'chkDevRequisicao
        '
        Me.chkDevRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.chkDevRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDevRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDevRequisicao.HelpContextID = 404070007
        Me.chkDevRequisicao.Location = New System.Drawing.Point(13, 38)
        Me.chkDevRequisicao.Name = "chkDevRequisicao"
        Me.chkDevRequisicao.Size = New System.Drawing.Size(174, 18)
        Me.chkDevRequisicao.TabIndex = 1
        Me.chkDevRequisicao.Tag = "3"
        Me.chkDevRequisicao.Text = "&Devolução do requisitante"
        Me.chkDevRequisicao.UseVisualStyleBackColor = False
        '
        'chkImplantacaoSaldo
        '
        Me.chkImplantacaoSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.chkImplantacaoSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImplantacaoSaldo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImplantacaoSaldo.HelpContextID = 404070006
        Me.chkImplantacaoSaldo.Location = New System.Drawing.Point(13, 19)
        Me.chkImplantacaoSaldo.Name = "chkImplantacaoSaldo"
        Me.chkImplantacaoSaldo.Size = New System.Drawing.Size(198, 18)
        Me.chkImplantacaoSaldo.TabIndex = 0
        Me.chkImplantacaoSaldo.Tag = "0"
        Me.chkImplantacaoSaldo.Text = "Implantação de &saldo"
        Me.chkImplantacaoSaldo.UseVisualStyleBackColor = False
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "Data Inicial:"
        Me.mskdtInicial.ConsiderNullAsZero = False
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.AsDate
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicial.HelpContextID = 404070003
        Me.mskdtInicial.KeyPreview = True
        Me.mskdtInicial.Location = New System.Drawing.Point(35, 142)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtInicial.Size = New System.Drawing.Size(143, 20)
        Me.mskdtInicial.TabIndex = 4
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Data Final:"
        Me.mskdtFinal.ConsiderNullAsZero = False
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.AsDate
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFinal.HelpContextID = 404070004
        Me.mskdtFinal.KeyPreview = True
        Me.mskdtFinal.Location = New System.Drawing.Point(196, 141)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskdtFinal.Size = New System.Drawing.Size(139, 20)
        Me.mskdtFinal.TabIndex = 5
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.AsLong
        Me.mskcdAlmoxarifado.DescriptionLength = 25
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 404070001
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(27, 67)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Horizontal
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(414, 20)
        Me.mskcdAlmoxarifado.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.Top
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "I"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Text = "Imprime"
        SUButtonBarButton2.AccessKey = "L"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(497, 39)
        Me.sbbButtonBar.TabIndex = 9
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Left
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.AsLong
        Me.mskUnidadeGestora.DescriptionLength = 25
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(8, 42)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(432, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'frmMovimentoPeriodo
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(497, 406)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.ChkExibir_Ajuste_Saldo_Lotes)
        Me.Controls.Add(Me.chkexibir_total_08_casas_decimais)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.Panel3D3)
        Me.Controls.Add(Me.mskdtInicial)
        Me.Controls.Add(Me.mskdtFinal)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.HelpContextID = 404070000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(1507, 206)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmMovimentoPeriodo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Movimento por Período"
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3D3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D3.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskdtInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
