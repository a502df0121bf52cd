<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsultaMovimento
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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As SUControls.SUGridLayout = New SUControls.SUGridLayout()
        Dim SuGridColumn4 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn10 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn14 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn2 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn5 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn6 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn7 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn15 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn18 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn9 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SuGridColumn11 As SUControls.SUGridColumn = New SUControls.SUGridColumn()
        Dim SubuttonBarButton1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SubuttonBarButton2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SubuttonBarButton3 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Me.chkSaidas = New SUControls.SUCheckBox()
        Me.fraPesquisa = New SUControls.SUFrame()
        Me.chkEntradas = New SUControls.SUCheckBox()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.mskcdProduto = New SUControls.SUMask()
        Me.mskCdAlmoxarifado = New SUControls.SUMask()
        Me.mskPeriodoFinal = New SUControls.SUMask()
        Me.mskPeriodoInicial = New SUControls.SUMask()
        Me.fraSaidas = New SUControls.SUFrame()
        Me.chkAcertoSaida = New SUControls.SUCheckBox()
        Me.chkRequisicao = New SUControls.SUCheckBox()
        Me.chkAplicacaoImediata = New SUControls.SUCheckBox()
        Me.chkDevNota = New SUControls.SUCheckBox()
        Me.chkTransferenciaSaida = New SUControls.SUCheckBox()
        Me.chkBaixaInserviveis = New SUControls.SUCheckBox()
        Me.fraEntrada = New SUControls.SUFrame()
        Me.chkImplantacaoSaldo = New SUControls.SUCheckBox()
        Me.chkDevRequisicao = New SUControls.SUCheckBox()
        Me.chkTransferenciaEntrada = New SUControls.SUCheckBox()
        Me.chkNota = New SUControls.SUCheckBox()
        Me.chkAcertoEntrada = New SUControls.SUCheckBox()
        Me.mskNrLancamento = New SUControls.SUMask()
        Me.fraMovimentos = New SUControls.SUFrame()
        Me.SSPanel = New SUControls.SUPictureBox()
        Me.lbl1 = New SUControls.SULabel()
        Me.chkEstornados = New SUControls.SUCheckBox()
        Me.chkOriginais = New SUControls.SUCheckBox()
        Me.trgMovimentos = New SUControls.SUGrid()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.fraPesquisa.SuspendLayout()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPeriodoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskPeriodoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraSaidas.SuspendLayout()
        Me.fraEntrada.SuspendLayout()
        CType(Me.mskNrLancamento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraMovimentos.SuspendLayout()
        CType(Me.SSPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel.SuspendLayout()
        CType(Me.trgMovimentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSaidas
        '
        Me.chkSaidas.BackColor = System.Drawing.SystemColors.Control
        Me.chkSaidas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaidas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSaidas.Location = New System.Drawing.Point(720, 47)
        Me.chkSaidas.Name = "chkSaidas"
        Me.chkSaidas.Size = New System.Drawing.Size(66, 18)
        Me.chkSaidas.TabIndex = 15
        Me.chkSaidas.Text = "Saídas"
        Me.chkSaidas.UseVisualStyleBackColor = False
        '
        'fraPesquisa
        '
        Me.fraPesquisa.BackColor = System.Drawing.SystemColors.Control
        Me.fraPesquisa.Controls.Add(Me.chkEntradas)
        Me.fraPesquisa.Controls.Add(Me.mskUnidadeGestora)
        Me.fraPesquisa.Controls.Add(Me.mskcdClasseReduzido)
        Me.fraPesquisa.Controls.Add(Me.mskcdProduto)
        Me.fraPesquisa.Controls.Add(Me.mskCdAlmoxarifado)
        Me.fraPesquisa.Controls.Add(Me.mskPeriodoFinal)
        Me.fraPesquisa.Controls.Add(Me.mskPeriodoInicial)
        Me.fraPesquisa.Controls.Add(Me.fraSaidas)
        Me.fraPesquisa.Controls.Add(Me.fraEntrada)
        Me.fraPesquisa.Controls.Add(Me.mskNrLancamento)
        Me.fraPesquisa.Controls.Add(Me.fraMovimentos)
        Me.fraPesquisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraPesquisa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraPesquisa.Location = New System.Drawing.Point(2, 39)
        Me.fraPesquisa.Name = "fraPesquisa"
        Me.fraPesquisa.Size = New System.Drawing.Size(932, 152)
        Me.fraPesquisa.TabIndex = 22
        Me.fraPesquisa.TabStop = False
        '
        'chkEntradas
        '
        Me.chkEntradas.BackColor = System.Drawing.SystemColors.Control
        Me.chkEntradas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEntradas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEntradas.Location = New System.Drawing.Point(511, 8)
        Me.chkEntradas.Name = "chkEntradas"
        Me.chkEntradas.Size = New System.Drawing.Size(73, 18)
        Me.chkEntradas.TabIndex = 9
        Me.chkEntradas.Text = "Entradas"
        Me.chkEntradas.UseVisualStyleBackColor = False
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.SUDataTypeString
        Me.mskUnidadeGestora.DescriptionLength = 31
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(4, 11)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(491, 20)
        Me.mskUnidadeGestora.TabIndex = 0
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.SURightAlign
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.SUDataTypeString
        Me.mskcdClasseReduzido.DescriptionLength = 29
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 6
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(20, 57)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.SUScrollbarBoth
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(476, 20)
        Me.mskcdClasseReduzido.TabIndex = 2
        '
        'mskcdProduto
        '
        Me.mskcdProduto.Alignment = SUControls.SUMaskAlignment.SURightAlign
        Me.mskcdProduto.Caption = "Produto:"
        Me.mskcdProduto.ConsiderNullAsZero = False
        Me.mskcdProduto.DataType = SUControls.SUMaskDataType.SUDataTypeString
        Me.mskcdProduto.DescriptionLength = 29
        Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProduto.HelpButton = True
        Me.mskcdProduto.HelpContextID = 5
        Me.mskcdProduto.KeyPreview = True
        Me.mskcdProduto.Location = New System.Drawing.Point(48, 80)
        Me.mskcdProduto.Mask = "######"
        Me.mskcdProduto.Name = "mskcdProduto"
        Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.SUScrollbarBoth
        Me.mskcdProduto.Size = New System.Drawing.Size(448, 20)
        Me.mskcdProduto.TabIndex = 3
        '
        'mskCdAlmoxarifado
        '
        Me.mskCdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.SURightAlign
        Me.mskCdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskCdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskCdAlmoxarifado.DataType = SUControls.SUMaskDataType.SUDataTypeString
        Me.mskCdAlmoxarifado.DescriptionLength = 31
        Me.mskCdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdAlmoxarifado.HelpButton = True
        Me.mskCdAlmoxarifado.KeyPreview = True
        Me.mskCdAlmoxarifado.Location = New System.Drawing.Point(24, 34)
        Me.mskCdAlmoxarifado.Mask = "####"
        Me.mskCdAlmoxarifado.Name = "mskCdAlmoxarifado"
        Me.mskCdAlmoxarifado.Size = New System.Drawing.Size(471, 20)
        Me.mskCdAlmoxarifado.TabIndex = 1
        '
        'mskPeriodoFinal
        '
        Me.mskPeriodoFinal.Caption = "Até:"
        Me.mskPeriodoFinal.ConsiderNullAsZero = False
        Me.mskPeriodoFinal.DataType = SUControls.SUMaskDataType.SUDataTypeDate
        Me.mskPeriodoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPeriodoFinal.KeyPreview = True
        Me.mskPeriodoFinal.Location = New System.Drawing.Point(174, 104)
        Me.mskPeriodoFinal.Mask = "DD/MM/YYYY"
        Me.mskPeriodoFinal.Name = "mskPeriodoFinal"
        Me.mskPeriodoFinal.Size = New System.Drawing.Size(100, 20)
        Me.mskPeriodoFinal.TabIndex = 5
        Me.mskPeriodoFinal.Version = SUControls.SUMaskButton.SUButtonCalendar
        '
        'mskPeriodoInicial
        '
        Me.mskPeriodoInicial.Caption = "De:"
        Me.mskPeriodoInicial.ConsiderNullAsZero = False
        Me.mskPeriodoInicial.DataType = SUControls.SUMaskDataType.SUDataTypeDate
        Me.mskPeriodoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskPeriodoInicial.KeyPreview = True
        Me.mskPeriodoInicial.Location = New System.Drawing.Point(67, 104)
        Me.mskPeriodoInicial.Mask = "DD/MM/YYYY"
        Me.mskPeriodoInicial.Name = "mskPeriodoInicial"
        Me.mskPeriodoInicial.Size = New System.Drawing.Size(100, 20)
        Me.mskPeriodoInicial.TabIndex = 4
        Me.mskPeriodoInicial.Version = SUControls.SUMaskButton.SUButtonCalendar
        '
        'fraSaidas
        '
        Me.fraSaidas.BackColor = System.Drawing.SystemColors.Control
        Me.fraSaidas.Controls.Add(Me.chkAcertoSaida)
        Me.fraSaidas.Controls.Add(Me.chkRequisicao)
        Me.fraSaidas.Controls.Add(Me.chkAplicacaoImediata)
        Me.fraSaidas.Controls.Add(Me.chkDevNota)
        Me.fraSaidas.Controls.Add(Me.chkTransferenciaSaida)
        Me.fraSaidas.Controls.Add(Me.chkBaixaInserviveis)
        Me.fraSaidas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraSaidas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraSaidas.Location = New System.Drawing.Point(712, 9)
        Me.fraSaidas.Name = "fraSaidas"
        Me.fraSaidas.Size = New System.Drawing.Size(212, 135)
        Me.fraSaidas.TabIndex = 26
        Me.fraSaidas.TabStop = False
        '
        'chkAcertoSaida
        '
        Me.chkAcertoSaida.BackColor = System.Drawing.SystemColors.Control
        Me.chkAcertoSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAcertoSaida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAcertoSaida.HelpContextID = 404070015
        Me.chkAcertoSaida.Location = New System.Drawing.Point(13, 94)
        Me.chkAcertoSaida.Name = "chkAcertoSaida"
        Me.chkAcertoSaida.Size = New System.Drawing.Size(196, 18)
        Me.chkAcertoSaida.TabIndex = 20
        Me.chkAcertoSaida.Tag = "9"
        Me.chkAcertoSaida.Text = "Acerto de inventário (Saída)"
        Me.chkAcertoSaida.UseVisualStyleBackColor = False
        '
        'chkRequisicao
        '
        Me.chkRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.chkRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRequisicao.HelpContextID = 404070011
        Me.chkRequisicao.Location = New System.Drawing.Point(13, 56)
        Me.chkRequisicao.Name = "chkRequisicao"
        Me.chkRequisicao.Size = New System.Drawing.Size(196, 18)
        Me.chkRequisicao.TabIndex = 18
        Me.chkRequisicao.Tag = "1"
        Me.chkRequisicao.Text = "Requisição"
        Me.chkRequisicao.UseVisualStyleBackColor = False
        '
        'chkAplicacaoImediata
        '
        Me.chkAplicacaoImediata.BackColor = System.Drawing.SystemColors.Control
        Me.chkAplicacaoImediata.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAplicacaoImediata.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAplicacaoImediata.HelpContextID = 404070012
        Me.chkAplicacaoImediata.Location = New System.Drawing.Point(13, 20)
        Me.chkAplicacaoImediata.Name = "chkAplicacaoImediata"
        Me.chkAplicacaoImediata.Size = New System.Drawing.Size(196, 18)
        Me.chkAplicacaoImediata.TabIndex = 16
        Me.chkAplicacaoImediata.Tag = "2"
        Me.chkAplicacaoImediata.Text = "Saída por Aplicação Imediata"
        Me.chkAplicacaoImediata.UseVisualStyleBackColor = False
        '
        'chkDevNota
        '
        Me.chkDevNota.BackColor = System.Drawing.SystemColors.Control
        Me.chkDevNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDevNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDevNota.HelpContextID = 404070013
        Me.chkDevNota.Location = New System.Drawing.Point(13, 38)
        Me.chkDevNota.Name = "chkDevNota"
        Me.chkDevNota.Size = New System.Drawing.Size(196, 18)
        Me.chkDevNota.TabIndex = 17
        Me.chkDevNota.Tag = "4"
        Me.chkDevNota.Text = "Devolução da Nota de Compra"
        Me.chkDevNota.UseVisualStyleBackColor = False
        '
        'chkTransferenciaSaida
        '
        Me.chkTransferenciaSaida.BackColor = System.Drawing.SystemColors.Control
        Me.chkTransferenciaSaida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTransferenciaSaida.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTransferenciaSaida.HelpContextID = 404070014
        Me.chkTransferenciaSaida.Location = New System.Drawing.Point(13, 75)
        Me.chkTransferenciaSaida.Name = "chkTransferenciaSaida"
        Me.chkTransferenciaSaida.Size = New System.Drawing.Size(196, 18)
        Me.chkTransferenciaSaida.TabIndex = 19
        Me.chkTransferenciaSaida.Tag = "5"
        Me.chkTransferenciaSaida.Text = "Transferência (Saída)"
        Me.chkTransferenciaSaida.UseVisualStyleBackColor = False
        '
        'chkBaixaInserviveis
        '
        Me.chkBaixaInserviveis.BackColor = System.Drawing.SystemColors.Control
        Me.chkBaixaInserviveis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBaixaInserviveis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBaixaInserviveis.Location = New System.Drawing.Point(13, 113)
        Me.chkBaixaInserviveis.Name = "chkBaixaInserviveis"
        Me.chkBaixaInserviveis.Size = New System.Drawing.Size(196, 18)
        Me.chkBaixaInserviveis.TabIndex = 21
        Me.chkBaixaInserviveis.Tag = "15"
        Me.chkBaixaInserviveis.Text = "Baixa de Inserviveis"
        Me.chkBaixaInserviveis.UseVisualStyleBackColor = False
        '
        'fraEntrada
        '
        Me.fraEntrada.BackColor = System.Drawing.SystemColors.Control
        Me.fraEntrada.Controls.Add(Me.chkImplantacaoSaldo)
        Me.fraEntrada.Controls.Add(Me.chkDevRequisicao)
        Me.fraEntrada.Controls.Add(Me.chkTransferenciaEntrada)
        Me.fraEntrada.Controls.Add(Me.chkNota)
        Me.fraEntrada.Controls.Add(Me.chkAcertoEntrada)
        Me.fraEntrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraEntrada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraEntrada.Location = New System.Drawing.Point(504, 9)
        Me.fraEntrada.Name = "fraEntrada"
        Me.fraEntrada.Size = New System.Drawing.Size(204, 135)
        Me.fraEntrada.TabIndex = 27
        Me.fraEntrada.TabStop = False
        '
        'chkImplantacaoSaldo
        '
        Me.chkImplantacaoSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.chkImplantacaoSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImplantacaoSaldo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImplantacaoSaldo.HelpContextID = 404070006
        Me.chkImplantacaoSaldo.Location = New System.Drawing.Point(13, 20)
        Me.chkImplantacaoSaldo.Name = "chkImplantacaoSaldo"
        Me.chkImplantacaoSaldo.Size = New System.Drawing.Size(190, 18)
        Me.chkImplantacaoSaldo.TabIndex = 10
        Me.chkImplantacaoSaldo.Tag = "0"
        Me.chkImplantacaoSaldo.Text = "Implantação de Saldo"
        Me.chkImplantacaoSaldo.UseVisualStyleBackColor = False
        '
        'chkDevRequisicao
        '
        Me.chkDevRequisicao.BackColor = System.Drawing.SystemColors.Control
        Me.chkDevRequisicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDevRequisicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDevRequisicao.HelpContextID = 404070007
        Me.chkDevRequisicao.Location = New System.Drawing.Point(13, 57)
        Me.chkDevRequisicao.Name = "chkDevRequisicao"
        Me.chkDevRequisicao.Size = New System.Drawing.Size(186, 18)
        Me.chkDevRequisicao.TabIndex = 12
        Me.chkDevRequisicao.Tag = "3"
        Me.chkDevRequisicao.Text = "Devolução da Requisição"
        Me.chkDevRequisicao.UseVisualStyleBackColor = False
        '
        'chkTransferenciaEntrada
        '
        Me.chkTransferenciaEntrada.BackColor = System.Drawing.SystemColors.Control
        Me.chkTransferenciaEntrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTransferenciaEntrada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTransferenciaEntrada.HelpContextID = 404070008
        Me.chkTransferenciaEntrada.Location = New System.Drawing.Point(13, 76)
        Me.chkTransferenciaEntrada.Name = "chkTransferenciaEntrada"
        Me.chkTransferenciaEntrada.Size = New System.Drawing.Size(187, 18)
        Me.chkTransferenciaEntrada.TabIndex = 13
        Me.chkTransferenciaEntrada.Tag = "6"
        Me.chkTransferenciaEntrada.Text = "Transferência (Entrada)"
        Me.chkTransferenciaEntrada.UseVisualStyleBackColor = False
        '
        'chkNota
        '
        Me.chkNota.BackColor = System.Drawing.SystemColors.Control
        Me.chkNota.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkNota.HelpContextID = 404070009
        Me.chkNota.Location = New System.Drawing.Point(13, 38)
        Me.chkNota.Name = "chkNota"
        Me.chkNota.Size = New System.Drawing.Size(188, 18)
        Me.chkNota.TabIndex = 11
        Me.chkNota.Tag = "7"
        Me.chkNota.Text = "Nota Fiscal - Compra/Doação"
        Me.chkNota.UseVisualStyleBackColor = False
        '
        'chkAcertoEntrada
        '
        Me.chkAcertoEntrada.BackColor = System.Drawing.SystemColors.Control
        Me.chkAcertoEntrada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAcertoEntrada.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAcertoEntrada.HelpContextID = 404070010
        Me.chkAcertoEntrada.Location = New System.Drawing.Point(13, 94)
        Me.chkAcertoEntrada.Name = "chkAcertoEntrada"
        Me.chkAcertoEntrada.Size = New System.Drawing.Size(188, 18)
        Me.chkAcertoEntrada.TabIndex = 14
        Me.chkAcertoEntrada.Tag = "8"
        Me.chkAcertoEntrada.Text = "Acerto de Inventário (Entrada)"
        Me.chkAcertoEntrada.UseVisualStyleBackColor = False
        '
        'mskNrLancamento
        '
        Me.mskNrLancamento.Alignment = SUControls.SUMaskAlignment.SURightAlign
        Me.mskNrLancamento.Caption = "Lançamento:"
        Me.mskNrLancamento.ConsiderNullAsZero = False
        Me.mskNrLancamento.DataType = SUControls.SUMaskDataType.SUDataTypeString
        Me.mskNrLancamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrLancamento.HelpContextID = 6
        Me.mskNrLancamento.KeyPreview = True
        Me.mskNrLancamento.Location = New System.Drawing.Point(23, 127)
        Me.mskNrLancamento.Mask = "#######"
        Me.mskNrLancamento.Name = "mskNrLancamento"
        Me.mskNrLancamento.Scrollbars = SUControls.SUMaskScrollbars.SUScrollbarBoth
        Me.mskNrLancamento.Size = New System.Drawing.Size(144, 20)
        Me.mskNrLancamento.TabIndex = 8
        '
        'fraMovimentos
        '
        Me.fraMovimentos.BackColor = System.Drawing.SystemColors.Control
        Me.fraMovimentos.Controls.Add(Me.SSPanel)
        Me.fraMovimentos.Controls.Add(Me.chkEstornados)
        Me.fraMovimentos.Controls.Add(Me.chkOriginais)
        Me.fraMovimentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraMovimentos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraMovimentos.Location = New System.Drawing.Point(280, 100)
        Me.fraMovimentos.Name = "fraMovimentos"
        Me.fraMovimentos.Size = New System.Drawing.Size(218, 43)
        Me.fraMovimentos.TabIndex = 25
        Me.fraMovimentos.TabStop = False
        '
        'SSPanel
        '
        Me.SSPanel.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.SSPanel.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel.Controls.Add(Me.lbl1)
        Me.SSPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel.Location = New System.Drawing.Point(5, 0)
        Me.SSPanel.Name = "SSPanel"
        Me.SSPanel.Size = New System.Drawing.Size(115, 12)
        Me.SSPanel.TabIndex = 28
        '
        'lbl1
        '
        Me.lbl1.BackColor = System.Drawing.SystemColors.Control
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl1.Location = New System.Drawing.Point(0, 0)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(115, 13)
        Me.lbl1.TabIndex = 29
        Me.lbl1.Text = "Considerar Movimentos:"
        '
        'chkEstornados
        '
        Me.chkEstornados.BackColor = System.Drawing.SystemColors.Control
        Me.chkEstornados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEstornados.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkEstornados.Location = New System.Drawing.Point(117, 19)
        Me.chkEstornados.Name = "chkEstornados"
        Me.chkEstornados.Size = New System.Drawing.Size(91, 18)
        Me.chkEstornados.TabIndex = 7
        Me.chkEstornados.Text = "Estornados"
        Me.chkEstornados.UseVisualStyleBackColor = False
        '
        'chkOriginais
        '
        Me.chkOriginais.BackColor = System.Drawing.SystemColors.Control
        Me.chkOriginais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkOriginais.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkOriginais.Location = New System.Drawing.Point(9, 18)
        Me.chkOriginais.Name = "chkOriginais"
        Me.chkOriginais.Size = New System.Drawing.Size(103, 18)
        Me.chkOriginais.TabIndex = 6
        Me.chkOriginais.Text = "Originais"
        Me.chkOriginais.UseVisualStyleBackColor = False
        '
        'trgMovimentos
        '
        Me.trgMovimentos.AutoRedraw = True
        Me.trgMovimentos.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgMovimentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgMovimentos.KeyPreview = True
        SuGridColumn4.Alignment = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn4.DataType = SUControls.SUGridColumnDataType.SUTypeString
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Lançamento"
        SuGridColumn4.HeaderAlign = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn4.Length = 0
        SuGridColumn4.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn4.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 10
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn10.Alignment = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn10.Header = "UG"
        SuGridColumn10.HeaderAlign = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn10.Mask = "&&&&&"
        SuGridColumn10.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn10.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn10.VListStyle = 0
        SuGridColumn10.Width = 5
        SuGridColumn10.ZeroIsValid = False
        SuGridColumn14.Alignment = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn14.Header = "Almox."
        SuGridColumn14.HeaderAlign = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn14.Mask = "&&&&&"
        SuGridColumn14.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn14.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn14.VListStyle = 0
        SuGridColumn14.Width = 6
        SuGridColumn14.ZeroIsValid = False
        SuGridColumn2.DataType = SUControls.SUGridColumnDataType.SUTypeDate
        SuGridColumn2.Header = "Data"
        SuGridColumn2.Mask = "DD/MM/YYYY"
        SuGridColumn2.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn2.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 11
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn5.Alignment = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn5.DataType = SUControls.SUGridColumnDataType.SUTypeString
        SuGridColumn5.Header = "Material"
        SuGridColumn5.HeaderAlign = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn5.Length = 0
        SuGridColumn5.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn5.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 8
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Alignment = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn6.DataType = SUControls.SUGridColumnDataType.SUTypeString
        SuGridColumn6.Editable = True
        SuGridColumn6.Header = "Fornecedor"
        SuGridColumn6.HeaderAlign = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn6.Length = 0
        SuGridColumn6.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn6.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn6.VListStyle = 0
        SuGridColumn6.Width = 11
        SuGridColumn6.ZeroIsValid = False
        SuGridColumn7.Alignment = SUControls.SUGridAlignment.SUAlignLeft
        SuGridColumn7.Editable = True
        SuGridColumn7.Header = "Número do Documento"
        SuGridColumn7.HeaderAlign = SUControls.SUGridAlignment.SUAlignLeft
        SuGridColumn7.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn7.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn7.VListStyle = 0
        SuGridColumn7.Width = 20
        SuGridColumn7.ZeroIsValid = False
        SuGridColumn15.Alignment = SUControls.SUGridAlignment.SUAlignLeft
        SuGridColumn15.Header = "Movimento"
        SuGridColumn15.HeaderAlign = SUControls.SUGridAlignment.SUAlignLeft
        SuGridColumn15.Mask = "&&&&&"
        SuGridColumn15.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn15.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn15.VListStyle = 0
        SuGridColumn15.Width = 31
        SuGridColumn15.ZeroIsValid = False
        SuGridColumn18.Alignment = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn18.DataType = SUControls.SUGridColumnDataType.SUTypeString
        SuGridColumn18.Header = "Quantidade"
        SuGridColumn18.HeaderAlign = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn18.Length = 0
        SuGridColumn18.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn18.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn18.VListStyle = 0
        SuGridColumn18.Width = 14
        SuGridColumn18.ZeroIsValid = False
        SuGridColumn9.Alignment = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn9.DataType = SUControls.SUGridColumnDataType.SUTypeString
        SuGridColumn9.Editable = True
        SuGridColumn9.Header = "Valor Unitário"
        SuGridColumn9.HeaderAlign = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn9.Length = 0
        SuGridColumn9.Mask = "##,###,###,####0.0000"
        SuGridColumn9.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn9.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn9.VListStyle = 0
        SuGridColumn9.Width = 13
        SuGridColumn9.ZeroIsValid = False
        SuGridColumn11.Alignment = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn11.DataType = SUControls.SUGridColumnDataType.SUTypeString
        SuGridColumn11.Header = "Valor da Operação"
        SuGridColumn11.HeaderAlign = SUControls.SUGridAlignment.SUAlignRight
        SuGridColumn11.Length = 0
        SuGridColumn11.Mask = "##,###,###,##0.00"
        SuGridColumn11.Scrollbar = SUControls.SUGridScrollBar.SUNoScrollBar
        SuGridColumn11.ToolTipType = SUControls.SUGridToolTipType.SUTipIfClipped
        SuGridColumn11.VListStyle = 0
        SuGridColumn11.Width = 14
        SuGridColumn11.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn10)
        SuGridLayout1.Columns.Add(SuGridColumn14)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        SuGridLayout1.Columns.Add(SuGridColumn6)
        SuGridLayout1.Columns.Add(SuGridColumn7)
        SuGridLayout1.Columns.Add(SuGridColumn15)
        SuGridLayout1.Columns.Add(SuGridColumn18)
        SuGridLayout1.Columns.Add(SuGridColumn9)
        SuGridLayout1.Columns.Add(SuGridColumn11)
        Me.trgMovimentos.Layouts.Add(SuGridLayout1)
        Me.trgMovimentos.Location = New System.Drawing.Point(3, 196)
        Me.trgMovimentos.Name = "trgMovimentos"
        Me.trgMovimentos.Size = New System.Drawing.Size(931, 394)
        Me.trgMovimentos.TabIndex = 23
        Me.trgMovimentos.UserLayout = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SubuttonBarButton1.AccessKey = "O"
        SubuttonBarButton1.[Default] = True
        SubuttonBarButton1.Text = "Consulta"
        SubuttonBarButton2.AccessKey = "I"
        SubuttonBarButton2.CausesValidation = False
        SubuttonBarButton2.[Default] = True
        SubuttonBarButton2.Enabled = False
        SubuttonBarButton2.Text = "Imprime"
        SubuttonBarButton3.AccessKey = "L"
        SubuttonBarButton3.CausesValidation = False
        SubuttonBarButton3.[Default] = True
        SubuttonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SubuttonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SubuttonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SubuttonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(937, 39)
        Me.sbbButtonBar.TabIndex = 24
        '
        'frmConsultaMovimento
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(937, 589)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkSaidas)
        Me.Controls.Add(Me.fraPesquisa)
        Me.Controls.Add(Me.trgMovimentos)
        Me.HelpContextID = 414014000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(38, 182)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmConsultaMovimento"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Movimento"
        Me.fraPesquisa.ResumeLayout(False)
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPeriodoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskPeriodoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraSaidas.ResumeLayout(False)
        Me.fraEntrada.ResumeLayout(False)
        CType(Me.mskNrLancamento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraMovimentos.ResumeLayout(False)
        CType(Me.SSPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel.ResumeLayout(False)
        CType(Me.trgMovimentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkSaidas As SUControls.SUCheckBox
    Public WithEvents fraPesquisa As SUControls.SUFrame
    Public WithEvents chkEntradas As SUControls.SUCheckBox
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents mskcdProduto As SUControls.SUMask
    Public WithEvents mskCdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskPeriodoFinal As SUControls.SUMask
    Public WithEvents mskPeriodoInicial As SUControls.SUMask
    Public WithEvents fraSaidas As SUControls.SUFrame
    Public WithEvents chkAcertoSaida As SUControls.SUCheckBox
    Public WithEvents chkRequisicao As SUControls.SUCheckBox
    Public WithEvents chkAplicacaoImediata As SUControls.SUCheckBox
    Public WithEvents chkDevNota As SUControls.SUCheckBox
    Public WithEvents chkTransferenciaSaida As SUControls.SUCheckBox
    Public WithEvents chkBaixaInserviveis As SUControls.SUCheckBox
    Public WithEvents fraEntrada As SUControls.SUFrame
    Public WithEvents chkImplantacaoSaldo As SUControls.SUCheckBox
    Public WithEvents chkDevRequisicao As SUControls.SUCheckBox
    Public WithEvents chkTransferenciaEntrada As SUControls.SUCheckBox
    Public WithEvents chkNota As SUControls.SUCheckBox
    Public WithEvents chkAcertoEntrada As SUControls.SUCheckBox
    Public WithEvents mskNrLancamento As SUControls.SUMask
    Public WithEvents fraMovimentos As SUControls.SUFrame
    Public WithEvents SSPanel As SUControls.SUPictureBox
    Public WithEvents lbl1 As SUControls.SULabel
    Public WithEvents chkEstornados As SUControls.SUCheckBox
    Public WithEvents chkOriginais As SUControls.SUCheckBox
    Public WithEvents trgMovimentos As SUControls.SUGrid
    Public trgMovimentos_L01 As SUControls.SUGridLayout
    Public trgMovimentos_L01C01 As SUControls.SUGridColumn
    Public trgMovimentos_L01C02 As SUControls.SUGridColumn
    Public trgMovimentos_L01C03 As SUControls.SUGridColumn
    Public trgMovimentos_L01C04 As SUControls.SUGridColumn
    Public trgMovimentos_L01C05 As SUControls.SUGridColumn
    Public trgMovimentos_L01C06 As SUControls.SUGridColumn
    Public trgMovimentos_L01C07 As SUControls.SUGridColumn
    Public trgMovimentos_L01C08 As SUControls.SUGridColumn
    Public trgMovimentos_L01C09 As SUControls.SUGridColumn
    Public trgMovimentos_L01C10 As SUControls.SUGridColumn
    Public trgMovimentos_L01C11 As SUControls.SUGridColumn
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As SUControls.SUButtonBarButton
End Class
