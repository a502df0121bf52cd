Imports SULibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSaldo
    Inherits SUForm

#Region "SUDevHelper"
    Private WithEvents _txtqtdeMaterial As SUText
    Private WithEvents _txtvlCustoMedio As SUText
    Private WithEvents _mskcdAlmoxarifado As SUMaskBuscaAlmoxarifadoEstoque
    Private WithEvents _mskdtMovimento As SUMaskData
    Private WithEvents _mskcdMaterial As SUMaskMaterial
    Private WithEvents _txtValor As SUText
    Private WithEvents _mskcdMotivo As SUMaskBuscaMotivo

    Public WithEvents sbbButtonBar As SUToolBar
    Private WithEvents _txtVencimento As SUText
    Private WithEvents _txtDsUnidade As SUText
    Private WithEvents _txtLocalFisico As SUText

#End Region 'SUDevHelper
    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSaldo))
        Me._mskcdAlmoxarifado = New SULibrary.SUMaskBuscaAlmoxarifadoEstoque()
        Me._mskdtMovimento = New SULibrary.SUMaskData()
        Me._mskcdMaterial = New SULibrary.SUMaskMaterial()
        Me._mskcdMotivo = New SULibrary.SUMaskBuscaMotivo()
        Me._txtValor = New SULibrary.SUText()
        Me._txtqtdeMaterial = New SULibrary.SUText()
        Me._txtvlCustoMedio = New SULibrary.SUText()
        Me._txtVencimento = New SULibrary.SUText()
        Me._txtLocalFisico = New SULibrary.SUText()
        Me.sbbButtonBar = New SULibrary.SUToolBar()
        Me._txtDsUnidade = New SULibrary.SUText()
        Me.SuspendLayout()
        '
        '_mskcdAlmoxarifado
        '
        Me._mskcdAlmoxarifado.AtivoBarraInferior = False
        Me._mskcdAlmoxarifado.BloqueiaColar = False
        Me._mskcdAlmoxarifado.BloqueiaCopiar = False
        Me._mskcdAlmoxarifado.BloqueiaCortar = False
        Me._mskcdAlmoxarifado.ButtonEnabled = True
        Me._mskcdAlmoxarifado.CaixaAlta = True
        Me._mskcdAlmoxarifado.CapturaFoco = False
        Me._mskcdAlmoxarifado.Column = 0
        Me._mskcdAlmoxarifado.ComprimentoMaximo = -1
        Me._mskcdAlmoxarifado.ComprimentoMaximoLista = 1000
        Me._mskcdAlmoxarifado.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._mskcdAlmoxarifado.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._mskcdAlmoxarifado.corForm = System.Drawing.SystemColors.Control
        Me._mskcdAlmoxarifado.CorLabel = System.Drawing.SystemColors.Control
        Me._mskcdAlmoxarifado.CorTrans = System.Drawing.Color.Empty
        Me._mskcdAlmoxarifado.CorTransRendimento = System.Drawing.Color.Empty
        Me._mskcdAlmoxarifado.corVermelha = System.Drawing.Color.Red
        Me._mskcdAlmoxarifado.Description = ""
        Me._mskcdAlmoxarifado.Enabled = True
        Me._mskcdAlmoxarifado.EnterHabilitaTab = True
        Me._mskcdAlmoxarifado.EnterSimulaTab = True
        Me._mskcdAlmoxarifado.Field = Nothing
        Me._mskcdAlmoxarifado.FontTipoPadrao = Nothing
        Me._mskcdAlmoxarifado.FontTipoPequeno = Nothing
        Me._mskcdAlmoxarifado.LabelCaption = "Almoxarifado"
        Me._mskcdAlmoxarifado.LarguraBarraEspacos = True
        Me._mskcdAlmoxarifado.LimpaCampo = False
        Me._mskcdAlmoxarifado.LimpaEspaco_InexistenciaValor = True
        Me._mskcdAlmoxarifado.Location = New System.Drawing.Point(17, 109)
        Me._mskcdAlmoxarifado.LockCampo = False
        Me._mskcdAlmoxarifado.Mask = ""
        Me._mskcdAlmoxarifado.MaskEnabled = True
        Me._mskcdAlmoxarifado.MaxWidth = Nothing
        Me._mskcdAlmoxarifado.MensagemValidacao = "Almoxarifado deve ser preenchido"
        Me._mskcdAlmoxarifado.Name = "_mskcdAlmoxarifado"
        Me._mskcdAlmoxarifado.PrioridadeLarguraMaxima = False
        Me._mskcdAlmoxarifado.RemoverSelecaoAoEntrarNoCampo = False
        Me._mskcdAlmoxarifado.SelectionLength = 0
        Me._mskcdAlmoxarifado.SelectionStart = 0
        Me._mskcdAlmoxarifado.Size = New System.Drawing.Size(323, 20)
        Me._mskcdAlmoxarifado.Somente_Leitura = False
        Me._mskcdAlmoxarifado.TabIndex = 0
        Me._mskcdAlmoxarifado.TamanhoMascara = 0
        Me._mskcdAlmoxarifado.TemAjudaTeclado = True
        Me._mskcdAlmoxarifado.tipoFonteLabel = Nothing
        Me._mskcdAlmoxarifado.Validacao = True
        Me._mskcdAlmoxarifado.ValorCampoVazio = ""
        '
        '_mskdtMovimento
        '
        Me._mskdtMovimento.AtivoBarraInferior = False
        Me._mskdtMovimento.BloqueiaColar = False
        Me._mskdtMovimento.BloqueiaCopiar = False
        Me._mskdtMovimento.BloqueiaCortar = False
        Me._mskdtMovimento.ButtonEnabled = False
        Me._mskdtMovimento.CapturaFoco = False
        Me._mskdtMovimento.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._mskdtMovimento.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._mskdtMovimento.corForm = System.Drawing.SystemColors.Control
        Me._mskdtMovimento.CorLabel = System.Drawing.SystemColors.Control
        Me._mskdtMovimento.CorTrans = System.Drawing.Color.Empty
        Me._mskdtMovimento.CorTransRendimento = System.Drawing.Color.Empty
        Me._mskdtMovimento.corVermelha = System.Drawing.Color.Red
        Me._mskdtMovimento.Enabled = True
        Me._mskdtMovimento.EnterHabilitaTab = True
        Me._mskdtMovimento.EnterSimulaTab = True
        Me._mskdtMovimento.Field = Nothing
        Me._mskdtMovimento.LabelCaption = "Data do Movimento"
        Me._mskdtMovimento.LimpaCampo = False
        Me._mskdtMovimento.Location = New System.Drawing.Point(346, 109)
        Me._mskdtMovimento.LockCampo = False
        Me._mskdtMovimento.MaskEnabled = True
        Me._mskdtMovimento.MaxWidth = Nothing
        Me._mskdtMovimento.MensagemValidacao = "Data do Movimento deve ser preenchido."
        Me._mskdtMovimento.Name = "_mskdtMovimento"
        Me._mskdtMovimento.PrioridadeLarguraMaxima = False
        Me._mskdtMovimento.RemoverSelecaoAoEntrarNoCampo = False
        Me._mskdtMovimento.SelectionLength = 0
        Me._mskdtMovimento.SelectionStart = 0
        Me._mskdtMovimento.Size = New System.Drawing.Size(133, 20)
        Me._mskdtMovimento.Somente_Leitura = False
        Me._mskdtMovimento.TabIndex = 1
        Me._mskdtMovimento.TamanhoMascara = 0
        Me._mskdtMovimento.tipoFonteLabel = Nothing
        Me._mskdtMovimento.Validacao = True
        Me._mskdtMovimento.ValorCampoVazio = ""
        '
        '_mskcdMaterial
        '
        Me._mskcdMaterial.AtivoBarraInferior = False
        Me._mskcdMaterial.BloqueiaColar = False
        Me._mskcdMaterial.BloqueiaCopiar = False
        Me._mskcdMaterial.BloqueiaCortar = False
        Me._mskcdMaterial.ButtonVisible = True
        Me._mskcdMaterial.CapturaFoco = False
        Me._mskcdMaterial.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._mskcdMaterial.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._mskcdMaterial.corForm = System.Drawing.SystemColors.Control
        Me._mskcdMaterial.CorLabel = System.Drawing.SystemColors.Control
        Me._mskcdMaterial.CorTrans = System.Drawing.Color.Empty
        Me._mskcdMaterial.CorTransRendimento = System.Drawing.Color.Empty
        Me._mskcdMaterial.corVermelha = System.Drawing.Color.Red
        Me._mskcdMaterial.Description = ""
        Me._mskcdMaterial.Enabled = True
        Me._mskcdMaterial.EnterHabilitaTab = True
        Me._mskcdMaterial.EnterSimulaTab = True
        Me._mskcdMaterial.Field = Nothing
        Me._mskcdMaterial.LabelCaption = "Código Material"
        Me._mskcdMaterial.LimpaCampo = False
        Me._mskcdMaterial.Location = New System.Drawing.Point(17, 149)
        Me._mskcdMaterial.LockCampo = False
        Me._mskcdMaterial.Mask = ""
        Me._mskcdMaterial.MaskEnabled = True
        Me._mskcdMaterial.MaxWidth = Nothing
        Me._mskcdMaterial.MensagemValidacao = "Código do Material deve ser preenchido."
        Me._mskcdMaterial.Name = "_mskcdMaterial"
        Me._mskcdMaterial.PrioridadeLarguraMaxima = False
        Me._mskcdMaterial.RemoverSelecaoAoEntrarNoCampo = False
        Me._mskcdMaterial.SelectionLength = 0
        Me._mskcdMaterial.SelectionStart = 0
        Me._mskcdMaterial.Size = New System.Drawing.Size(133, 20)
        Me._mskcdMaterial.Somente_Leitura = False
        Me._mskcdMaterial.TabIndex = 2
        Me._mskcdMaterial.TamanhoMascara = 0
        Me._mskcdMaterial.tipoFonteLabel = Nothing
        Me._mskcdMaterial.Validacao = True
        Me._mskcdMaterial.ValorCampoVazio = ""
        '
        '_mskcdMotivo
        '
        Me._mskcdMotivo.AtivoBarraInferior = False
        Me._mskcdMotivo.BloqueiaColar = False
        Me._mskcdMotivo.BloqueiaCopiar = False
        Me._mskcdMotivo.BloqueiaCortar = False
        Me._mskcdMotivo.ButtonEnabled = True
        Me._mskcdMotivo.CapturaFoco = False
        Me._mskcdMotivo.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._mskcdMotivo.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._mskcdMotivo.corForm = System.Drawing.SystemColors.Control
        Me._mskcdMotivo.CorLabel = System.Drawing.SystemColors.Control
        Me._mskcdMotivo.CorTrans = System.Drawing.Color.Empty
        Me._mskcdMotivo.CorTransRendimento = System.Drawing.Color.Empty
        Me._mskcdMotivo.corVermelha = System.Drawing.Color.Red
        Me._mskcdMotivo.Description = ""
        Me._mskcdMotivo.Enabled = True
        Me._mskcdMotivo.EnterHabilitaTab = True
        Me._mskcdMotivo.EnterSimulaTab = True
        Me._mskcdMotivo.Field = Nothing
        Me._mskcdMotivo.LabelCaption = "Motivo"
        Me._mskcdMotivo.LimpaCampo = False
        Me._mskcdMotivo.Location = New System.Drawing.Point(17, 306)
        Me._mskcdMotivo.LockCampo = False
        Me._mskcdMotivo.Mask = ""
        Me._mskcdMotivo.MaskEnabled = True
        Me._mskcdMotivo.MaxWidth = Nothing
        Me._mskcdMotivo.MensagemValidacao = "Motivo deve ser preenchido."
        Me._mskcdMotivo.Name = "_mskcdMotivo"
        Me._mskcdMotivo.PrioridadeLarguraMaxima = False
        Me._mskcdMotivo.RemoverSelecaoAoEntrarNoCampo = False
        Me._mskcdMotivo.SelectionLength = 0
        Me._mskcdMotivo.SelectionStart = 0
        Me._mskcdMotivo.Size = New System.Drawing.Size(322, 20)
        Me._mskcdMotivo.Somente_Leitura = False
        Me._mskcdMotivo.TabIndex = 5
        Me._mskcdMotivo.TamanhoMascara = 0
        Me._mskcdMotivo.TemAjudaTeclado = True
        Me._mskcdMotivo.tipoFonteLabel = Nothing
        Me._mskcdMotivo.Validacao = True
        Me._mskcdMotivo.ValorCampoVazio = ""
        '
        '_txtValor
        '
        Me._txtValor.AtivoBarraInferior = False
        Me._txtValor.BloqueiaColar = False
        Me._txtValor.BloqueiaCopiar = False
        Me._txtValor.BloqueiaCortar = False
        Me._txtValor.CapturaFoco = False
        Me._txtValor.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtValor.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtValor.corForm = System.Drawing.SystemColors.Control
        Me._txtValor.CorLabel = System.Drawing.SystemColors.Control
        Me._txtValor.CorTrans = System.Drawing.Color.Empty
        Me._txtValor.CorTransRendimento = System.Drawing.Color.Empty
        Me._txtValor.corVermelha = System.Drawing.Color.Red
        Me._txtValor.Enabled = False
        Me._txtValor.EnterHabilitaTab = True
        Me._txtValor.EnterSimulaTab = True
        Me._txtValor.Field = Nothing
        Me._txtValor.LabelCaption = "Valor R$"
        Me._txtValor.LimpaCampo = False
        Me._txtValor.Location = New System.Drawing.Point(492, 150)
        Me._txtValor.LockCampo = False
        Me._txtValor.MaxLength = 15
        Me._txtValor.MaxWidth = Nothing
        Me._txtValor.Mensagem = "Digite o valor do material"
        Me._txtValor.Name = "_txtValor"
        Me._txtValor.NumerosInteiros = 15
        Me._txtValor.NumerosInteirosSpecified = False
        Me._txtValor.NumerosNegativos = False
        Me._txtValor.NumerosNegativosSpecified = False
        Me._txtValor.NumerosPositivos = True
        Me._txtValor.NumerosPositivosSpecified = True
        Me._txtValor.PrioridadeLarguraMaxima = False
        Me._txtValor.RemoverSelecaoAoEntrarNoCampo = False
        Me._txtValor.SelectionLength = 0
        Me._txtValor.SelectionStart = 0
        Me._txtValor.Size = New System.Drawing.Size(133, 20)
        Me._txtValor.Somente_Leitura = False
        Me._txtValor.TabIndex = 6
        Me._txtValor.tipoFonteLabel = Nothing
        Me._txtValor.Validacao = True
        '
        '_txtqtdeMaterial
        '
        Me._txtqtdeMaterial.AtivoBarraInferior = False
        Me._txtqtdeMaterial.BloqueiaColar = False
        Me._txtqtdeMaterial.BloqueiaCopiar = False
        Me._txtqtdeMaterial.BloqueiaCortar = False
        Me._txtqtdeMaterial.CapturaFoco = False
        Me._txtqtdeMaterial.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtqtdeMaterial.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtqtdeMaterial.corForm = System.Drawing.SystemColors.Control
        Me._txtqtdeMaterial.CorLabel = System.Drawing.SystemColors.Control
        Me._txtqtdeMaterial.CorTrans = System.Drawing.Color.Empty
        Me._txtqtdeMaterial.CorTransRendimento = System.Drawing.Color.Empty
        Me._txtqtdeMaterial.corVermelha = System.Drawing.Color.Red
        Me._txtqtdeMaterial.Enabled = False
        Me._txtqtdeMaterial.EnterHabilitaTab = True
        Me._txtqtdeMaterial.EnterSimulaTab = True
        Me._txtqtdeMaterial.Field = Nothing
        Me._txtqtdeMaterial.LabelCaption = "Quantidade"
        Me._txtqtdeMaterial.LimpaCampo = False
        Me._txtqtdeMaterial.Location = New System.Drawing.Point(346, 150)
        Me._txtqtdeMaterial.LockCampo = False
        Me._txtqtdeMaterial.MaxLength = 11
        Me._txtqtdeMaterial.MaxWidth = Nothing
        Me._txtqtdeMaterial.Mensagem = "Digite a quantidade deste material"
        Me._txtqtdeMaterial.Name = "_txtqtdeMaterial"
        Me._txtqtdeMaterial.NumerosInteiros = 11
        Me._txtqtdeMaterial.NumerosInteirosSpecified = False
        Me._txtqtdeMaterial.NumerosNegativos = False
        Me._txtqtdeMaterial.NumerosNegativosSpecified = False
        Me._txtqtdeMaterial.NumerosPositivos = True
        Me._txtqtdeMaterial.NumerosPositivosSpecified = True
        Me._txtqtdeMaterial.PrioridadeLarguraMaxima = False
        Me._txtqtdeMaterial.RemoverSelecaoAoEntrarNoCampo = False
        Me._txtqtdeMaterial.SelectionLength = 0
        Me._txtqtdeMaterial.SelectionStart = 0
        Me._txtqtdeMaterial.Size = New System.Drawing.Size(133, 20)
        Me._txtqtdeMaterial.Somente_Leitura = False
        Me._txtqtdeMaterial.TabIndex = 3
        Me._txtqtdeMaterial.tipoFonteLabel = Nothing
        Me._txtqtdeMaterial.Validacao = True
        '
        '_txtvlCustoMedio
        '
        Me._txtvlCustoMedio.AtivoBarraInferior = False
        Me._txtvlCustoMedio.BloqueiaColar = False
        Me._txtvlCustoMedio.BloqueiaCopiar = False
        Me._txtvlCustoMedio.BloqueiaCortar = False
        Me._txtvlCustoMedio.CapturaFoco = False
        Me._txtvlCustoMedio.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtvlCustoMedio.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtvlCustoMedio.corForm = System.Drawing.SystemColors.Control
        Me._txtvlCustoMedio.CorLabel = System.Drawing.SystemColors.Control
        Me._txtvlCustoMedio.CorTrans = System.Drawing.Color.Empty
        Me._txtvlCustoMedio.CorTransRendimento = System.Drawing.Color.Empty
        Me._txtvlCustoMedio.corVermelha = System.Drawing.Color.Red
        Me._txtvlCustoMedio.Enabled = False
        Me._txtvlCustoMedio.EnterHabilitaTab = True
        Me._txtvlCustoMedio.EnterSimulaTab = True
        Me._txtvlCustoMedio.Field = Nothing
        Me._txtvlCustoMedio.LabelCaption = "Custo Unitário"
        Me._txtvlCustoMedio.LimpaCampo = False
        Me._txtvlCustoMedio.Location = New System.Drawing.Point(206, 150)
        Me._txtvlCustoMedio.LockCampo = False
        Me._txtvlCustoMedio.MaxLength = 12
        Me._txtvlCustoMedio.MaxWidth = Nothing
        Me._txtvlCustoMedio.Mensagem = "Digite o valor do custo médio"
        Me._txtvlCustoMedio.Name = "_txtvlCustoMedio"
        Me._txtvlCustoMedio.NumerosInteiros = 6
        Me._txtvlCustoMedio.NumerosInteirosSpecified = False
        Me._txtvlCustoMedio.NumerosNegativos = False
        Me._txtvlCustoMedio.NumerosNegativosSpecified = False
        Me._txtvlCustoMedio.NumerosPositivos = True
        Me._txtvlCustoMedio.NumerosPositivosSpecified = True
        Me._txtvlCustoMedio.NumeroTotalSimbolos = 12
        Me._txtvlCustoMedio.NumeroTotalSimbolosSpecified = True
        Me._txtvlCustoMedio.PrioridadeLarguraMaxima = False
        Me._txtvlCustoMedio.RemoverSelecaoAoEntrarNoCampo = False
        Me._txtvlCustoMedio.SelectionLength = 0
        Me._txtvlCustoMedio.SelectionStart = 0
        Me._txtvlCustoMedio.Size = New System.Drawing.Size(133, 20)
        Me._txtvlCustoMedio.Somente_Leitura = False
        Me._txtvlCustoMedio.TabIndex = 4
        Me._txtvlCustoMedio.tipoFonteLabel = Nothing
        Me._txtvlCustoMedio.Validacao = True
        '
        '_txtVencimento
        '
        Me._txtVencimento.AtivoBarraInferior = False
        Me._txtVencimento.BloqueiaColar = False
        Me._txtVencimento.BloqueiaCopiar = False
        Me._txtVencimento.BloqueiaCortar = False
        Me._txtVencimento.CapturaFoco = False
        Me._txtVencimento.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtVencimento.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtVencimento.corForm = System.Drawing.SystemColors.Control
        Me._txtVencimento.CorLabel = System.Drawing.SystemColors.Control
        Me._txtVencimento.CorTrans = System.Drawing.Color.Empty
        Me._txtVencimento.CorTransRendimento = System.Drawing.Color.Empty
        Me._txtVencimento.corVermelha = System.Drawing.Color.Red
        Me._txtVencimento.Enabled = False
        Me._txtVencimento.EnterHabilitaTab = True
        Me._txtVencimento.EnterSimulaTab = True
        Me._txtVencimento.Field = Nothing
        Me._txtVencimento.LabelCaption = "Vencimento"
        Me._txtVencimento.LimpaCampo = False
        Me._txtVencimento.Location = New System.Drawing.Point(393, 414)
        Me._txtVencimento.LockCampo = False
        Me._txtVencimento.MaxLength = -1
        Me._txtVencimento.MaxWidth = Nothing
        Me._txtVencimento.Mensagem = "Digite o vencimento do Material"
        Me._txtVencimento.Name = "_txtVencimento"
        Me._txtVencimento.NumerosInteiros = 0
        Me._txtVencimento.NumerosInteirosSpecified = False
        Me._txtVencimento.NumerosNegativos = False
        Me._txtVencimento.NumerosNegativosSpecified = False
        Me._txtVencimento.NumerosPositivos = False
        Me._txtVencimento.NumerosPositivosSpecified = False
        Me._txtVencimento.PrioridadeLarguraMaxima = False
        Me._txtVencimento.RemoverSelecaoAoEntrarNoCampo = False
        Me._txtVencimento.SelectionLength = 0
        Me._txtVencimento.SelectionStart = 0
        Me._txtVencimento.Size = New System.Drawing.Size(104, 20)
        Me._txtVencimento.Somente_Leitura = False
        Me._txtVencimento.TabIndex = 8
        Me._txtVencimento.tipoFonteLabel = Nothing
        Me._txtVencimento.Validacao = True
        Me._txtVencimento.Visible = False
        '
        '_txtLocalFisico
        '
        Me._txtLocalFisico.AtivoBarraInferior = False
        Me._txtLocalFisico.BloqueiaColar = False
        Me._txtLocalFisico.BloqueiaCopiar = False
        Me._txtLocalFisico.BloqueiaCortar = False
        Me._txtLocalFisico.CapturaFoco = False
        Me._txtLocalFisico.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtLocalFisico.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtLocalFisico.corForm = System.Drawing.SystemColors.Control
        Me._txtLocalFisico.CorLabel = System.Drawing.SystemColors.Control
        Me._txtLocalFisico.CorTrans = System.Drawing.Color.Empty
        Me._txtLocalFisico.CorTransRendimento = System.Drawing.Color.Empty
        Me._txtLocalFisico.corVermelha = System.Drawing.Color.Red
        Me._txtLocalFisico.Enabled = False
        Me._txtLocalFisico.EnterHabilitaTab = True
        Me._txtLocalFisico.EnterSimulaTab = True
        Me._txtLocalFisico.Field = Nothing
        Me._txtLocalFisico.LabelCaption = "Local Físico"
        Me._txtLocalFisico.LimpaCampo = False
        Me._txtLocalFisico.Location = New System.Drawing.Point(206, 413)
        Me._txtLocalFisico.LockCampo = False
        Me._txtLocalFisico.MaxLength = -1
        Me._txtLocalFisico.MaxWidth = Nothing
        Me._txtLocalFisico.Mensagem = "Digite o Local Físico do Material"
        Me._txtLocalFisico.Name = "_txtLocalFisico"
        Me._txtLocalFisico.NumerosInteiros = 0
        Me._txtLocalFisico.NumerosInteirosSpecified = False
        Me._txtLocalFisico.NumerosNegativos = False
        Me._txtLocalFisico.NumerosNegativosSpecified = False
        Me._txtLocalFisico.NumerosPositivos = False
        Me._txtLocalFisico.NumerosPositivosSpecified = False
        Me._txtLocalFisico.PrioridadeLarguraMaxima = False
        Me._txtLocalFisico.RemoverSelecaoAoEntrarNoCampo = False
        Me._txtLocalFisico.SelectionLength = 0
        Me._txtLocalFisico.SelectionStart = 0
        Me._txtLocalFisico.Size = New System.Drawing.Size(181, 20)
        Me._txtLocalFisico.Somente_Leitura = False
        Me._txtLocalFisico.TabIndex = 9
        Me._txtLocalFisico.tipoFonteLabel = Nothing
        Me._txtLocalFisico.Validacao = True
        Me._txtLocalFisico.Visible = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.AtivoBarraInferior = False
        Me.sbbButtonBar.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.sbbButtonBar.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.OnClickAguardaFoco = False
        Me.sbbButtonBar.Size = New System.Drawing.Size(144, 25)
        Me.sbbButtonBar.TabIndex = 20
        '
        '_txtDsUnidade
        '
        Me._txtDsUnidade.AtivoBarraInferior = False
        Me._txtDsUnidade.BloqueiaColar = False
        Me._txtDsUnidade.BloqueiaCopiar = False
        Me._txtDsUnidade.BloqueiaCortar = False
        Me._txtDsUnidade.CapturaFoco = False
        Me._txtDsUnidade.cor = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtDsUnidade.corFoco = System.Drawing.Color.FromArgb(CType(CType(152, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(152, Byte), Integer))
        Me._txtDsUnidade.corForm = System.Drawing.SystemColors.Control
        Me._txtDsUnidade.CorLabel = System.Drawing.SystemColors.Control
        Me._txtDsUnidade.CorTrans = System.Drawing.Color.Empty
        Me._txtDsUnidade.CorTransRendimento = System.Drawing.Color.Empty
        Me._txtDsUnidade.corVermelha = System.Drawing.Color.Red
        Me._txtDsUnidade.Enabled = False
        Me._txtDsUnidade.EnterHabilitaTab = True
        Me._txtDsUnidade.EnterSimulaTab = True
        Me._txtDsUnidade.Field = Nothing
        Me._txtDsUnidade.LabelCaption = "Unidade Medida"
        Me._txtDsUnidade.LimpaCampo = False
        Me._txtDsUnidade.Location = New System.Drawing.Point(17, 192)
        Me._txtDsUnidade.LockCampo = False
        Me._txtDsUnidade.MaxLength = -1
        Me._txtDsUnidade.MaxWidth = Nothing
        Me._txtDsUnidade.Mensagem = "Digite o vencimento do Material"
        Me._txtDsUnidade.Name = "_txtDsUnidade"
        Me._txtDsUnidade.NumerosInteiros = 0
        Me._txtDsUnidade.NumerosInteirosSpecified = False
        Me._txtDsUnidade.NumerosNegativos = False
        Me._txtDsUnidade.NumerosNegativosSpecified = False
        Me._txtDsUnidade.NumerosPositivos = False
        Me._txtDsUnidade.NumerosPositivosSpecified = False
        Me._txtDsUnidade.PrioridadeLarguraMaxima = False
        Me._txtDsUnidade.RemoverSelecaoAoEntrarNoCampo = False
        Me._txtDsUnidade.SelectionLength = 0
        Me._txtDsUnidade.SelectionStart = 0
        Me._txtDsUnidade.Size = New System.Drawing.Size(155, 20)
        Me._txtDsUnidade.Somente_Leitura = False
        Me._txtDsUnidade.TabIndex = 11
        Me._txtDsUnidade.tipoFonteLabel = Nothing
        Me._txtDsUnidade.Validacao = True
        '
        'frmSaldo
        '
        Me.ClientSize = New System.Drawing.Size(666, 348)
        Me.Controls.Add(Me._txtDsUnidade)
        Me.Controls.Add(Me._txtLocalFisico)
        Me.Controls.Add(Me._txtVencimento)
        Me.Controls.Add(Me._mskdtMovimento)
        Me.Controls.Add(Me._mskcdMotivo)
        Me.Controls.Add(Me._txtvlCustoMedio)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me._mskcdAlmoxarifado)
        Me.Controls.Add(Me._mskcdMaterial)
        Me.Controls.Add(Me._txtqtdeMaterial)
        Me.Controls.Add(Me._txtValor)
        Me.Location = New System.Drawing.Point(33, 56)
        Me.MaximumSize = New System.Drawing.Size(672, 403)
        Me.Name = "frmSaldo"
        Me.Text = "Implantação de Saldo"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
