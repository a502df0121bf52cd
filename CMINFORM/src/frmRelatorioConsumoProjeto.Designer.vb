<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioConsumoProjeto
    Inherits SUControls.SUForm

    Public optTipoRelatorio As VBLibrary.VB6ControlArray(Of SUControls.SUOptionButton)
    Public chkTipoProduto As VBLibrary.VB6ControlArray(Of SUControls.SUCheckBox)
    Public optTipoValores As VBLibrary.VB6ControlArray(Of SUControls.SUOptionButton)

    <Global.System.Diagnostics.DebuggerNonUserCode()> _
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
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUButtonBarImprime As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim SUButtonBarLimpa As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioConsumoProjeto))
        Me.Frame1 = New SUControls.SUFrame()
        Me.chkQuebraDia = New SUControls.SUCheckBox()
        Me.Frame3D3 = New SUControls.SUFrame()
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton()
        Me.optMaterialNumerico = New SUControls.SUOptionButton()
        Me.Frame3D4 = New SUControls.SUFrame()
        Me.optAgrupaRequisitante = New SUControls.SUOptionButton()
        Me.optAgrupaMaterial = New SUControls.SUOptionButton()
        Me.Frame3D2 = New SUControls.SUFrame()
        Me.chkImprimirSaldo = New SUControls.SUCheckBox()
        Me.optTipoRelatorio2 = New SUControls.SUOptionButton()
        Me.optTipoRelatorio1 = New SUControls.SUOptionButton()
        Me.optTipoRelatorio0 = New SUControls.SUOptionButton()
        Me.mskCdAlmoxarifado = New SUControls.SUMask()
        Me.mskcdProjeto = New SUControls.SUMask()
        Me.Frame3D8 = New SUControls.SUFrame()
        Me.mskcdMaterial = New SUControls.SUMask()
        Me.mskcdClasseReduzido = New SUControls.SUMask()
        Me.chkTipoProduto1 = New SUControls.SUCheckBox()
        Me.chkTipoProduto0 = New SUControls.SUCheckBox()
        Me.chkTipoProduto2 = New SUControls.SUCheckBox()
        Me.lbldaMaterial = New SUControls.SULabel()
        Me.lbldsClassificacao = New SUControls.SULabel()
        Me.Frame3D6 = New SUControls.SUFrame()
        Me.optTipoValores1 = New SUControls.SUOptionButton()
        Me.optTipoValores0 = New SUControls.SUOptionButton()
        Me.Frame3D5 = New SUControls.SUFrame()
        Me.optAnalitico = New SUControls.SUOptionButton()
        Me.optSintetico = New SUControls.SUOptionButton()
        Me.Frame3D1 = New SUControls.SUFrame()
        Me.mskdtFinal = New SUControls.SUMask()
        Me.mskdtInicial = New SUControls.SUMask()
        Me.sbbButtonBar = New SUControls.SUButtonBar()
        Me.mskUnidadeGestora = New SUControls.SUMask()
        Me.lblDsAlmoxarifado = New SUControls.SULabel()
        Me.lbldsProjeto = New SUControls.SULabel()
        Me.Frame1.SuspendLayout
        Me.Frame3D3.SuspendLayout
        Me.Frame3D4.SuspendLayout
        Me.Frame3D2.SuspendLayout
        CType(Me.mskCdAlmoxarifado,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskcdProjeto,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Frame3D8.SuspendLayout
        CType(Me.mskcdMaterial,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskcdClasseReduzido,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Frame3D6.SuspendLayout
        Me.Frame3D5.SuspendLayout
        Me.Frame3D1.SuspendLayout
        CType(Me.mskdtFinal,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskdtInicial,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskUnidadeGestora,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.chkQuebraDia)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 328)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(151, 33)
        Me.Frame1.TabIndex = 13
        Me.Frame1.TabStop = false
        Me.Frame1.Text = "Quebrar"
        '
        'chkQuebraDia
        '
        Me.chkQuebraDia.BackColor = System.Drawing.SystemColors.Control
        Me.chkQuebraDia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkQuebraDia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkQuebraDia.Location = New System.Drawing.Point(8, 16)
        Me.chkQuebraDia.Name = "chkQuebraDia"
        Me.chkQuebraDia.Size = New System.Drawing.Size(143, 18)
        Me.chkQuebraDia.TabIndex = 0
        Me.chkQuebraDia.Text = "&Por dia"
        Me.chkQuebraDia.UseVisualStyleBackColor = false
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.optMaterialAlfabetico)
        Me.Frame3D3.Controls.Add(Me.optMaterialNumerico)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(4, 271)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(153, 57)
        Me.Frame3D3.TabIndex = 10
        Me.Frame3D3.TabStop = false
        Me.Frame3D3.Text = "Produto"
        '
        'optMaterialAlfabetico
        '
        Me.optMaterialAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optMaterialAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialAlfabetico.Location = New System.Drawing.Point(8, 34)
        Me.optMaterialAlfabetico.Name = "optMaterialAlfabetico"
        Me.optMaterialAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optMaterialAlfabetico.TabIndex = 1
        Me.optMaterialAlfabetico.TabStop = true
        Me.optMaterialAlfabetico.Text = "Alfa&bético"
        Me.optMaterialAlfabetico.UseVisualStyleBackColor = false
        '
        'optMaterialNumerico
        '
        Me.optMaterialNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialNumerico.Checked = true
        Me.optMaterialNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optMaterialNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialNumerico.Location = New System.Drawing.Point(8, 16)
        Me.optMaterialNumerico.Name = "optMaterialNumerico"
        Me.optMaterialNumerico.Size = New System.Drawing.Size(83, 20)
        Me.optMaterialNumerico.TabIndex = 0
        Me.optMaterialNumerico.TabStop = true
        Me.optMaterialNumerico.Text = "Numé&rico"
        Me.optMaterialNumerico.UseVisualStyleBackColor = false
        '
        'Frame3D4
        '
        Me.Frame3D4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D4.Controls.Add(Me.optAgrupaRequisitante)
        Me.Frame3D4.Controls.Add(Me.optAgrupaMaterial)
        Me.Frame3D4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D4.Location = New System.Drawing.Point(164, 271)
        Me.Frame3D4.Name = "Frame3D4"
        Me.Frame3D4.Size = New System.Drawing.Size(149, 91)
        Me.Frame3D4.TabIndex = 11
        Me.Frame3D4.TabStop = false
        Me.Frame3D4.Text = "Totalizar"
        '
        'optAgrupaRequisitante
        '
        Me.optAgrupaRequisitante.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaRequisitante.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optAgrupaRequisitante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaRequisitante.Location = New System.Drawing.Point(12, 40)
        Me.optAgrupaRequisitante.Name = "optAgrupaRequisitante"
        Me.optAgrupaRequisitante.Size = New System.Drawing.Size(79, 18)
        Me.optAgrupaRequisitante.TabIndex = 1
        Me.optAgrupaRequisitante.TabStop = true
        Me.optAgrupaRequisitante.Text = "Pro&jeto"
        Me.optAgrupaRequisitante.UseVisualStyleBackColor = false
        '
        'optAgrupaMaterial
        '
        Me.optAgrupaMaterial.BackColor = System.Drawing.SystemColors.Control
        Me.optAgrupaMaterial.Checked = true
        Me.optAgrupaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optAgrupaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAgrupaMaterial.Location = New System.Drawing.Point(12, 24)
        Me.optAgrupaMaterial.Name = "optAgrupaMaterial"
        Me.optAgrupaMaterial.Size = New System.Drawing.Size(87, 18)
        Me.optAgrupaMaterial.TabIndex = 0
        Me.optAgrupaMaterial.TabStop = true
        Me.optAgrupaMaterial.Text = "Produ&to"
        Me.optAgrupaMaterial.UseVisualStyleBackColor = false
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.chkImprimirSaldo)
        Me.Frame3D2.Controls.Add(Me.optTipoRelatorio2)
        Me.Frame3D2.Controls.Add(Me.optTipoRelatorio1)
        Me.Frame3D2.Controls.Add(Me.optTipoRelatorio0)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(320, 271)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(229, 91)
        Me.Frame3D2.TabIndex = 12
        Me.Frame3D2.TabStop = false
        Me.Frame3D2.Text = "Listar"
        '
        'chkImprimirSaldo
        '
        Me.chkImprimirSaldo.BackColor = System.Drawing.SystemColors.Control
        Me.chkImprimirSaldo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkImprimirSaldo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkImprimirSaldo.Location = New System.Drawing.Point(28, 36)
        Me.chkImprimirSaldo.Name = "chkImprimirSaldo"
        Me.chkImprimirSaldo.Size = New System.Drawing.Size(126, 18)
        Me.chkImprimirSaldo.TabIndex = 1
        Me.chkImprimirSaldo.Text = "Imprimir Saldos"
        Me.chkImprimirSaldo.UseVisualStyleBackColor = false
        '
        'optTipoRelatorio2
        '
        Me.optTipoRelatorio2.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optTipoRelatorio2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio2.Location = New System.Drawing.Point(12, 68)
        Me.optTipoRelatorio2.Name = "optTipoRelatorio2"
        Me.optTipoRelatorio2.Size = New System.Drawing.Size(183, 18)
        Me.optTipoRelatorio2.TabIndex = 3
        Me.optTipoRelatorio2.Text = "Pro&duto por classificação"
        Me.optTipoRelatorio2.UseVisualStyleBackColor = false
        '
        'optTipoRelatorio1
        '
        Me.optTipoRelatorio1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optTipoRelatorio1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio1.Location = New System.Drawing.Point(12, 52)
        Me.optTipoRelatorio1.Name = "optTipoRelatorio1"
        Me.optTipoRelatorio1.Size = New System.Drawing.Size(107, 18)
        Me.optTipoRelatorio1.TabIndex = 2
        Me.optTipoRelatorio1.Text = "&Classificação"
        Me.optTipoRelatorio1.UseVisualStyleBackColor = false
        '
        'optTipoRelatorio0
        '
        Me.optTipoRelatorio0.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio0.Checked = true
        Me.optTipoRelatorio0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optTipoRelatorio0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio0.Location = New System.Drawing.Point(12, 20)
        Me.optTipoRelatorio0.Name = "optTipoRelatorio0"
        Me.optTipoRelatorio0.Size = New System.Drawing.Size(79, 18)
        Me.optTipoRelatorio0.TabIndex = 0
        Me.optTipoRelatorio0.TabStop = true
        Me.optTipoRelatorio0.Text = "Prod&uto"
        Me.optTipoRelatorio0.UseVisualStyleBackColor = false
        '
        'mskCdAlmoxarifado
        '
        Me.mskCdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.Horizontal
        Me.mskCdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskCdAlmoxarifado.ConsiderNullAsZero = false
        Me.mskCdAlmoxarifado.DataType = SUControls.SUMaskDataType.Int
        Me.mskCdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskCdAlmoxarifado.HelpButton = true
        Me.mskCdAlmoxarifado.KeyPreview = true
        Me.mskCdAlmoxarifado.Location = New System.Drawing.Point(24, 69)
        Me.mskCdAlmoxarifado.Mask = "#####"
        Me.mskCdAlmoxarifado.Name = "mskCdAlmoxarifado"
        Me.mskCdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskCdAlmoxarifado.Size = New System.Drawing.Size(140, 20)
        Me.mskCdAlmoxarifado.TabIndex = 2
        '
        'mskcdProjeto
        '
        Me.mskcdProjeto.Alignment = SUControls.SUMaskAlignment.Horizontal
        Me.mskcdProjeto.Caption = "Projeto:"
        Me.mskcdProjeto.ConsiderNullAsZero = false
        Me.mskcdProjeto.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskcdProjeto.HelpButton = true
        Me.mskcdProjeto.KeyPreview = true
        Me.mskcdProjeto.Location = New System.Drawing.Point(52, 93)
        Me.mskcdProjeto.Mask = "#####"
        Me.mskcdProjeto.Name = "mskcdProjeto"
        Me.mskcdProjeto.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskcdProjeto.Size = New System.Drawing.Size(112, 20)
        Me.mskcdProjeto.TabIndex = 4
        '
        'Frame3D8
        '
        Me.Frame3D8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D8.Controls.Add(Me.mskcdMaterial)
        Me.Frame3D8.Controls.Add(Me.mskcdClasseReduzido)
        Me.Frame3D8.Controls.Add(Me.chkTipoProduto1)
        Me.Frame3D8.Controls.Add(Me.chkTipoProduto0)
        Me.Frame3D8.Controls.Add(Me.chkTipoProduto2)
        Me.Frame3D8.Controls.Add(Me.lbldaMaterial)
        Me.Frame3D8.Controls.Add(Me.lbldsClassificacao)
        Me.Frame3D8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D8.Location = New System.Drawing.Point(4, 115)
        Me.Frame3D8.Name = "Frame3D8"
        Me.Frame3D8.Size = New System.Drawing.Size(545, 89)
        Me.Frame3D8.TabIndex = 6
        Me.Frame3D8.TabStop = false
        Me.Frame3D8.Text = "Tipo de Produto"
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Alignment = SUControls.SUMaskAlignment.Horizontal
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = false
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskcdMaterial.HelpButton = true
        Me.mskcdMaterial.KeyPreview = true
        Me.mskcdMaterial.Location = New System.Drawing.Point(32, 64)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskcdMaterial.Size = New System.Drawing.Size(126, 20)
        Me.mskcdMaterial.TabIndex = 5
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.Horizontal
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = false
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.Int
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskcdClasseReduzido.HelpButton = true
        Me.mskcdClasseReduzido.KeyPreview = true
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(4, 40)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(152, 20)
        Me.mskcdClasseReduzido.TabIndex = 3
        '
        'chkTipoProduto1
        '
        Me.chkTipoProduto1.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkTipoProduto1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto1.Location = New System.Drawing.Point(228, 18)
        Me.chkTipoProduto1.Name = "chkTipoProduto1"
        Me.chkTipoProduto1.Size = New System.Drawing.Size(126, 18)
        Me.chkTipoProduto1.TabIndex = 1
        Me.chkTipoProduto1.Text = "B&ens Patrimoniais"
        Me.chkTipoProduto1.UseVisualStyleBackColor = false
        '
        'chkTipoProduto0
        '
        Me.chkTipoProduto0.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkTipoProduto0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto0.Location = New System.Drawing.Point(32, 18)
        Me.chkTipoProduto0.Name = "chkTipoProduto0"
        Me.chkTipoProduto0.Size = New System.Drawing.Size(149, 18)
        Me.chkTipoProduto0.TabIndex = 0
        Me.chkTipoProduto0.Text = "&Materiais de Consumo"
        Me.chkTipoProduto0.UseVisualStyleBackColor = false
        '
        'chkTipoProduto2
        '
        Me.chkTipoProduto2.BackColor = System.Drawing.SystemColors.Control
        Me.chkTipoProduto2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.chkTipoProduto2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkTipoProduto2.Location = New System.Drawing.Point(408, 18)
        Me.chkTipoProduto2.Name = "chkTipoProduto2"
        Me.chkTipoProduto2.Size = New System.Drawing.Size(120, 18)
        Me.chkTipoProduto2.TabIndex = 2
        Me.chkTipoProduto2.Text = "&Obras e Serviços"
        Me.chkTipoProduto2.UseVisualStyleBackColor = false
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(162, 68)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(367, 13)
        Me.lbldaMaterial.TabIndex = 6
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(162, 44)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(367, 13)
        Me.lbldsClassificacao.TabIndex = 4
        '
        'Frame3D6
        '
        Me.Frame3D6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D6.Controls.Add(Me.optTipoValores1)
        Me.Frame3D6.Controls.Add(Me.optTipoValores0)
        Me.Frame3D6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D6.Location = New System.Drawing.Point(372, 207)
        Me.Frame3D6.Name = "Frame3D6"
        Me.Frame3D6.Size = New System.Drawing.Size(177, 62)
        Me.Frame3D6.TabIndex = 9
        Me.Frame3D6.TabStop = false
        Me.Frame3D6.Text = "Exibir"
        '
        'optTipoValores1
        '
        Me.optTipoValores1.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optTipoValores1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores1.Location = New System.Drawing.Point(16, 40)
        Me.optTipoValores1.Name = "optTipoValores1"
        Me.optTipoValores1.Size = New System.Drawing.Size(143, 18)
        Me.optTipoValores1.TabIndex = 1
        Me.optTipoValores1.TabStop = true
        Me.optTipoValores1.Text = "Média do &período"
        Me.optTipoValores1.UseVisualStyleBackColor = false
        '
        'optTipoValores0
        '
        Me.optTipoValores0.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoValores0.Checked = true
        Me.optTipoValores0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optTipoValores0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoValores0.Location = New System.Drawing.Point(16, 20)
        Me.optTipoValores0.Name = "optTipoValores0"
        Me.optTipoValores0.Size = New System.Drawing.Size(147, 18)
        Me.optTipoValores0.TabIndex = 0
        Me.optTipoValores0.TabStop = true
        Me.optTipoValores0.Text = "&Valores totais"
        Me.optTipoValores0.UseVisualStyleBackColor = false
        '
        'Frame3D5
        '
        Me.Frame3D5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D5.Controls.Add(Me.optAnalitico)
        Me.Frame3D5.Controls.Add(Me.optSintetico)
        Me.Frame3D5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D5.Location = New System.Drawing.Point(240, 207)
        Me.Frame3D5.Name = "Frame3D5"
        Me.Frame3D5.Size = New System.Drawing.Size(129, 62)
        Me.Frame3D5.TabIndex = 8
        Me.Frame3D5.TabStop = false
        Me.Frame3D5.Text = "Tipo de relatório"
        '
        'optAnalitico
        '
        Me.optAnalitico.BackColor = System.Drawing.SystemColors.Control
        Me.optAnalitico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optAnalitico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAnalitico.Location = New System.Drawing.Point(16, 40)
        Me.optAnalitico.Name = "optAnalitico"
        Me.optAnalitico.Size = New System.Drawing.Size(79, 20)
        Me.optAnalitico.TabIndex = 1
        Me.optAnalitico.TabStop = true
        Me.optAnalitico.Text = "A&nalítico"
        Me.optAnalitico.UseVisualStyleBackColor = false
        '
        'optSintetico
        '
        Me.optSintetico.BackColor = System.Drawing.SystemColors.Control
        Me.optSintetico.Checked = true
        Me.optSintetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optSintetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSintetico.Location = New System.Drawing.Point(16, 20)
        Me.optSintetico.Name = "optSintetico"
        Me.optSintetico.Size = New System.Drawing.Size(75, 20)
        Me.optSintetico.TabIndex = 0
        Me.optSintetico.TabStop = true
        Me.optSintetico.Text = "&Sintético"
        Me.optSintetico.UseVisualStyleBackColor = false
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.mskdtFinal)
        Me.Frame3D1.Controls.Add(Me.mskdtInicial)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(4, 207)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(233, 63)
        Me.Frame3D1.TabIndex = 7
        Me.Frame3D1.TabStop = false
        Me.Frame3D1.Text = "Período"
        '
        'mskdtFinal
        '
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = false
        Me.mskdtFinal.DataType = SUControls.SUMaskDataType.SmallDateTime
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskdtFinal.KeyPreview = true
        Me.mskdtFinal.Location = New System.Drawing.Point(114, 24)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskdtFinal.Size = New System.Drawing.Size(109, 20)
        Me.mskdtFinal.TabIndex = 1
        '
        'mskdtInicial
        '
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = false
        Me.mskdtInicial.DataType = SUControls.SUMaskDataType.SmallDateTime
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskdtInicial.KeyPreview = true
        Me.mskdtInicial.Location = New System.Drawing.Point(3, 24)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = SUControls.SUMaskScrollbars.Auto
        Me.mskdtInicial.Size = New System.Drawing.Size(109, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarImprime.AccessKey = "I"
        SUButtonBarImprime.Default = true
        SUButtonBarImprime.Text = "Imprime"
        SUButtonBarLimpa.AccessKey = "L"
        SUButtonBarLimpa.CausesValidation = false
        SUButtonBarLimpa.Default = true
        SUButtonBarLimpa.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarImprime)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarLimpa)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.sbbButtonBar.KeyPreview = true
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(553, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.Horizontal
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = false
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.Int
        Me.mskUnidadeGestora.DescriptionLength = 30
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskUnidadeGestora.HelpButton = true
        Me.mskUnidadeGestora.KeyPreview = true
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(4, 44)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(487, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'lblDsAlmoxarifado
        '
        Me.lblDsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.lblDsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblDsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDsAlmoxarifado.Location = New System.Drawing.Point(168, 73)
        Me.lblDsAlmoxarifado.Name = "lblDsAlmoxarifado"
        Me.lblDsAlmoxarifado.Size = New System.Drawing.Size(377, 13)
        Me.lblDsAlmoxarifado.TabIndex = 3
        '
        'lbldsProjeto
        '
        Me.lbldsProjeto.BackColor = System.Drawing.Color.FromArgb(CType(CType(255,Byte),Integer), CType(CType(224,Byte),Integer), CType(CType(192,Byte),Integer))
        Me.lbldsProjeto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lbldsProjeto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsProjeto.Location = New System.Drawing.Point(168, 97)
        Me.lbldsProjeto.Name = "lbldsProjeto"
        Me.lbldsProjeto.Size = New System.Drawing.Size(377, 13)
        Me.lbldsProjeto.TabIndex = 5
        '
        'frmRelatorioConsumoProjeto
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(553, 367)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.Frame3D4)
        Me.Controls.Add(Me.Frame3D2)
        Me.Controls.Add(Me.mskCdAlmoxarifado)
        Me.Controls.Add(Me.mskcdProjeto)
        Me.Controls.Add(Me.Frame3D8)
        Me.Controls.Add(Me.Frame3D6)
        Me.Controls.Add(Me.Frame3D5)
        Me.Controls.Add(Me.Frame3D1)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.lblDsAlmoxarifado)
        Me.Controls.Add(Me.lbldsProjeto)
        Me.HelpContextID = 406000000
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(162, 182)
        Me.MaxButton = false
        Me.MDIChild = true
        Me.Name = "frmRelatorioConsumoProjeto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Consumo por Projeto"
        Me.Frame1.ResumeLayout(false)
        Me.Frame3D3.ResumeLayout(false)
        Me.Frame3D4.ResumeLayout(false)
        Me.Frame3D2.ResumeLayout(false)
        CType(Me.mskCdAlmoxarifado,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskcdProjeto,System.ComponentModel.ISupportInitialize).EndInit
        Me.Frame3D8.ResumeLayout(false)
        CType(Me.mskcdMaterial,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskcdClasseReduzido,System.ComponentModel.ISupportInitialize).EndInit
        Me.Frame3D6.ResumeLayout(false)
        Me.Frame3D5.ResumeLayout(false)
        Me.Frame3D1.ResumeLayout(false)
        CType(Me.mskdtFinal,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskdtInicial,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskUnidadeGestora,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Public WithEvents Frame1 As SUControls.SUFrame
    Public WithEvents chkQuebraDia As SUControls.SUCheckBox
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents Frame3D4 As SUControls.SUFrame
    Public WithEvents optAgrupaRequisitante As SUControls.SUOptionButton
    Public WithEvents optAgrupaMaterial As SUControls.SUOptionButton
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents chkImprimirSaldo As SUControls.SUCheckBox
    Public WithEvents optTipoRelatorio2 As SUControls.SUOptionButton
    Public WithEvents optTipoRelatorio1 As SUControls.SUOptionButton
    Public WithEvents optTipoRelatorio0 As SUControls.SUOptionButton
    Public WithEvents mskCdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskcdProjeto As SUControls.SUMask
    Public WithEvents Frame3D8 As SUControls.SUFrame
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents chkTipoProduto1 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto0 As SUControls.SUCheckBox
    Public WithEvents chkTipoProduto2 As SUControls.SUCheckBox
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents Frame3D6 As SUControls.SUFrame
    Public WithEvents optTipoValores1 As SUControls.SUOptionButton
    Public WithEvents optTipoValores0 As SUControls.SUOptionButton
    Public WithEvents Frame3D5 As SUControls.SUFrame
    Public WithEvents optAnalitico As SUControls.SUOptionButton
    Public WithEvents optSintetico As SUControls.SUOptionButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents mskdtFinal As SUControls.SUMask
    Public WithEvents mskdtInicial As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lblDsAlmoxarifado As SUControls.SULabel
    Public WithEvents lbldsProjeto As SUControls.SULabel
End Class
