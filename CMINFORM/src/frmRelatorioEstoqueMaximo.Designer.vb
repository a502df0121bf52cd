<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioEstoqueMaximo
    Inherits SUControls.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub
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
        Dim SbbButtonBar_Button1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim SbbButtonBar_Button2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioEstoqueMaximo))
        Me.chkBloqueado = New SUControls.SUCheckBox
        Me.Frame3D3 = New SUControls.SUFrame
        Me.optPontoControle4 = New SUControls.SUOptionButton
        Me.optPontoControle3 = New SUControls.SUOptionButton
        Me.optPontoControle2 = New SUControls.SUOptionButton
        Me.optPontoControle1 = New SUControls.SUOptionButton
        Me.optPontoControle0 = New SUControls.SUOptionButton
        Me.mskcdMaterial = New SUControls.SUMask
        Me.mskcdClasseReduzido = New SUControls.SUMask
        Me.sbbButtonBar = New SUControls.SUButtonBar
        Me.Panel3D1 = New SUControls.SUPictureBox
        Me.Frame3D2 = New SUControls.SUFrame
        Me.optMaterialAlfabetico = New SUControls.SUOptionButton
        Me.optMaterialNumerico = New SUControls.SUOptionButton
        Me.Frame3D1 = New SUControls.SUFrame
        Me.optAlmoxarifadoNumerico = New SUControls.SUOptionButton
        Me.optAlmoxarifadoAlfabetico = New SUControls.SUOptionButton
        Me.mskcdAlmoxarifado = New SUControls.SUMask
        Me.mskUnidadeGestora = New SUControls.SUMask
        Me.lbldaMaterial = New SUControls.SULabel
        Me.lbldsClassificacao = New SUControls.SULabel
        Me.lbldsAlmoxarifado = New SUControls.SULabel
        Me.SuFrame1 = New SUControls.SUFrame
        Me.optTipoPontoControle_001 = New SUControls.SUOptionButton
        Me.optTipoPontoControle_000 = New SUControls.SUOptionButton
        Me.Frame3D3.SuspendLayout()
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3D1.SuspendLayout()
        Me.Frame3D2.SuspendLayout()
        Me.Frame3D1.SuspendLayout()
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuFrame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkBloqueado
        '
        Me.chkBloqueado.BackColor = System.Drawing.SystemColors.Control
        Me.chkBloqueado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBloqueado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkBloqueado.Location = New System.Drawing.Point(404, 148)
        Me.chkBloqueado.Name = "chkBloqueado"
        Me.chkBloqueado.Size = New System.Drawing.Size(119, 19)
        Me.chkBloqueado.TabIndex = 11
        Me.chkBloqueado.Text = "Inclui&r Bloqueados"
        Me.chkBloqueado.UseVisualStyleBackColor = False
        '
        'Frame3D3
        '
        Me.Frame3D3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D3.Controls.Add(Me.optPontoControle4)
        Me.Frame3D3.Controls.Add(Me.optPontoControle3)
        Me.Frame3D3.Controls.Add(Me.optPontoControle2)
        Me.Frame3D3.Controls.Add(Me.optPontoControle1)
        Me.Frame3D3.Controls.Add(Me.optPontoControle0)
        Me.Frame3D3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D3.Location = New System.Drawing.Point(5, 228)
        Me.Frame3D3.Name = "Frame3D3"
        Me.Frame3D3.Size = New System.Drawing.Size(510, 84)
        Me.Frame3D3.TabIndex = 10
        Me.Frame3D3.TabStop = False
        Me.Frame3D3.Text = "Listar"
        '
        'optPontoControle4
        '
        Me.optPontoControle4.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle4.HelpContextID = 303030004
        Me.optPontoControle4.Location = New System.Drawing.Point(9, 59)
        Me.optPontoControle4.Name = "optPontoControle4"
        Me.optPontoControle4.Size = New System.Drawing.Size(209, 18)
        Me.optPontoControle4.TabIndex = 2
        Me.optPontoControle4.TabStop = True
        Me.optPontoControle4.Text = "Abaixo do &Ponto de Reposição"
        Me.optPontoControle4.UseVisualStyleBackColor = False
        '
        'optPontoControle3
        '
        Me.optPontoControle3.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle3.HelpContextID = 303030004
        Me.optPontoControle3.Location = New System.Drawing.Point(303, 39)
        Me.optPontoControle3.Name = "optPontoControle3"
        Me.optPontoControle3.Size = New System.Drawing.Size(177, 18)
        Me.optPontoControle3.TabIndex = 4
        Me.optPontoControle3.TabStop = True
        Me.optPontoControle3.Text = "Acima do Estoq&ue Médio"
        Me.optPontoControle3.UseVisualStyleBackColor = False
        '
        'optPontoControle2
        '
        Me.optPontoControle2.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle2.HelpContextID = 303030004
        Me.optPontoControle2.Location = New System.Drawing.Point(9, 39)
        Me.optPontoControle2.Name = "optPontoControle2"
        Me.optPontoControle2.Size = New System.Drawing.Size(179, 18)
        Me.optPontoControle2.TabIndex = 1
        Me.optPontoControle2.TabStop = True
        Me.optPontoControle2.Text = "A&baixo do Estoque Médio"
        Me.optPontoControle2.UseVisualStyleBackColor = False
        '
        'optPontoControle1
        '
        Me.optPontoControle1.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle1.HelpContextID = 303030004
        Me.optPontoControle1.Location = New System.Drawing.Point(303, 19)
        Me.optPontoControle1.Name = "optPontoControle1"
        Me.optPontoControle1.Size = New System.Drawing.Size(194, 18)
        Me.optPontoControle1.TabIndex = 3
        Me.optPontoControle1.TabStop = True
        Me.optPontoControle1.Text = "Acima do Esto&que Máximo"
        Me.optPontoControle1.UseVisualStyleBackColor = False
        '
        'optPontoControle0
        '
        Me.optPontoControle0.BackColor = System.Drawing.SystemColors.Control
        Me.optPontoControle0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPontoControle0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPontoControle0.HelpContextID = 303030004
        Me.optPontoControle0.Location = New System.Drawing.Point(9, 19)
        Me.optPontoControle0.Name = "optPontoControle0"
        Me.optPontoControle0.Size = New System.Drawing.Size(221, 18)
        Me.optPontoControle0.TabIndex = 0
        Me.optPontoControle0.TabStop = True
        Me.optPontoControle0.Text = "Abaixo &do Estoque Mínimo"
        Me.optPontoControle0.UseVisualStyleBackColor = False
        '
        'mskcdMaterial
        '
        Me.mskcdMaterial.Caption = "Produto:"
        Me.mskcdMaterial.ConsiderNullAsZero = False
        Me.mskcdMaterial.DataType = SUControls.SUMaskDataType.msNumeric
        Me.mskcdMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMaterial.HelpButton = True
        Me.mskcdMaterial.HelpContextID = 3
        Me.mskcdMaterial.KeyPreview = True
        Me.mskcdMaterial.Location = New System.Drawing.Point(50, 116)
        Me.mskcdMaterial.Mask = "######"
        Me.mskcdMaterial.Name = "mskcdMaterial"
        Me.mskcdMaterial.Scrollbars = SUControls.SUMaskScrollbars.msNone
        Me.mskcdMaterial.Size = New System.Drawing.Size(122, 20)
        Me.mskcdMaterial.TabIndex = 6
        '
        'mskcdClasseReduzido
        '
        Me.mskcdClasseReduzido.Caption = "Classificação:"
        Me.mskcdClasseReduzido.ConsiderNullAsZero = False
        Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.msNumeric
        Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseReduzido.HelpButton = True
        Me.mskcdClasseReduzido.HelpContextID = 2
        Me.mskcdClasseReduzido.KeyPreview = True
        Me.mskcdClasseReduzido.Location = New System.Drawing.Point(22, 93)
        Me.mskcdClasseReduzido.Mask = "#######"
        Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
        Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.msNone
        Me.mskcdClasseReduzido.Size = New System.Drawing.Size(151, 20)
        Me.mskcdClasseReduzido.TabIndex = 4
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButtonBar_Button1.AccessKey = "I"
        SbbButtonBar_Button1.Default = True
        SbbButtonBar_Button1.Text = "Imprime"
        SbbButtonBar_Button2.AccessKey = "L"
        SbbButtonBar_Button2.CausesValidation = False
        SbbButtonBar_Button2.Default = True
        SbbButtonBar_Button2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_Button1)
        Me.sbbButtonBar.Buttons.Add(SbbButtonBar_Button2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(521, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'Panel3D1
        '
        Me.Panel3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.Panel3D1.Controls.Add(Me.Frame3D2)
        Me.Panel3D1.Controls.Add(Me.Frame3D1)
        Me.Panel3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel3D1.ForeColor = System.Drawing.SystemColors.Control
        Me.Panel3D1.Location = New System.Drawing.Point(6, 316)
        Me.Panel3D1.Name = "Panel3D1"
        Me.Panel3D1.Size = New System.Drawing.Size(511, 53)
        Me.Panel3D1.TabIndex = 11
        '
        'Frame3D2
        '
        Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D2.Controls.Add(Me.optMaterialAlfabetico)
        Me.Frame3D2.Controls.Add(Me.optMaterialNumerico)
        Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D2.Location = New System.Drawing.Point(290, 3)
        Me.Frame3D2.Name = "Frame3D2"
        Me.Frame3D2.Size = New System.Drawing.Size(212, 46)
        Me.Frame3D2.TabIndex = 1
        Me.Frame3D2.TabStop = False
        Me.Frame3D2.Text = "Produto"
        '
        'optMaterialAlfabetico
        '
        Me.optMaterialAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialAlfabetico.HelpContextID = 10
        Me.optMaterialAlfabetico.Location = New System.Drawing.Point(109, 20)
        Me.optMaterialAlfabetico.Name = "optMaterialAlfabetico"
        Me.optMaterialAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optMaterialAlfabetico.TabIndex = 1
        Me.optMaterialAlfabetico.TabStop = True
        Me.optMaterialAlfabetico.Text = "Alfabéti&co"
        Me.optMaterialAlfabetico.UseVisualStyleBackColor = False
        '
        'optMaterialNumerico
        '
        Me.optMaterialNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optMaterialNumerico.Checked = True
        Me.optMaterialNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optMaterialNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMaterialNumerico.HelpContextID = 10
        Me.optMaterialNumerico.Location = New System.Drawing.Point(13, 19)
        Me.optMaterialNumerico.Name = "optMaterialNumerico"
        Me.optMaterialNumerico.Size = New System.Drawing.Size(90, 20)
        Me.optMaterialNumerico.TabIndex = 0
        Me.optMaterialNumerico.TabStop = True
        Me.optMaterialNumerico.Text = "Nu&mérico"
        Me.optMaterialNumerico.UseVisualStyleBackColor = False
        '
        'Frame3D1
        '
        Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoNumerico)
        Me.Frame3D1.Controls.Add(Me.optAlmoxarifadoAlfabetico)
        Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3D1.Location = New System.Drawing.Point(12, 3)
        Me.Frame3D1.Name = "Frame3D1"
        Me.Frame3D1.Size = New System.Drawing.Size(212, 46)
        Me.Frame3D1.TabIndex = 0
        Me.Frame3D1.TabStop = False
        Me.Frame3D1.Text = "Almoxarifado"
        '
        'optAlmoxarifadoNumerico
        '
        Me.optAlmoxarifadoNumerico.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifadoNumerico.Checked = True
        Me.optAlmoxarifadoNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifadoNumerico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifadoNumerico.HelpContextID = 9
        Me.optAlmoxarifadoNumerico.Location = New System.Drawing.Point(13, 19)
        Me.optAlmoxarifadoNumerico.Name = "optAlmoxarifadoNumerico"
        Me.optAlmoxarifadoNumerico.Size = New System.Drawing.Size(87, 20)
        Me.optAlmoxarifadoNumerico.TabIndex = 0
        Me.optAlmoxarifadoNumerico.TabStop = True
        Me.optAlmoxarifadoNumerico.Text = "&Numérico"
        Me.optAlmoxarifadoNumerico.UseVisualStyleBackColor = False
        '
        'optAlmoxarifadoAlfabetico
        '
        Me.optAlmoxarifadoAlfabetico.BackColor = System.Drawing.SystemColors.Control
        Me.optAlmoxarifadoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optAlmoxarifadoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAlmoxarifadoAlfabetico.HelpContextID = 9
        Me.optAlmoxarifadoAlfabetico.Location = New System.Drawing.Point(109, 19)
        Me.optAlmoxarifadoAlfabetico.Name = "optAlmoxarifadoAlfabetico"
        Me.optAlmoxarifadoAlfabetico.Size = New System.Drawing.Size(88, 20)
        Me.optAlmoxarifadoAlfabetico.TabIndex = 1
        Me.optAlmoxarifadoAlfabetico.TabStop = True
        Me.optAlmoxarifadoAlfabetico.Text = "Alfabé&tico"
        Me.optAlmoxarifadoAlfabetico.UseVisualStyleBackColor = False
        '
        'mskcdAlmoxarifado
        '
        Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
        Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
        Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.msNumeric
        Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAlmoxarifado.HelpButton = True
        Me.mskcdAlmoxarifado.HelpContextID = 1
        Me.mskcdAlmoxarifado.KeyPreview = True
        Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(26, 69)
        Me.mskcdAlmoxarifado.Mask = "####"
        Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
        Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.msNone
        Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(130, 20)
        Me.mskcdAlmoxarifado.TabIndex = 2
        '
        'mskUnidadeGestora
        '
        Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.msLeft
        Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
        Me.mskUnidadeGestora.ConsiderNullAsZero = False
        Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.msNumeric
        Me.mskUnidadeGestora.DescriptionLength = 30
        Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskUnidadeGestora.HelpButton = True
        Me.mskUnidadeGestora.KeyPreview = True
        Me.mskUnidadeGestora.Location = New System.Drawing.Point(6, 44)
        Me.mskUnidadeGestora.Mask = "0000"
        Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
        Me.mskUnidadeGestora.Size = New System.Drawing.Size(487, 20)
        Me.mskUnidadeGestora.TabIndex = 1
        '
        'lbldaMaterial
        '
        Me.lbldaMaterial.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldaMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldaMaterial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldaMaterial.Location = New System.Drawing.Point(177, 121)
        Me.lbldaMaterial.Name = "lbldaMaterial"
        Me.lbldaMaterial.Size = New System.Drawing.Size(339, 13)
        Me.lbldaMaterial.TabIndex = 7
        '
        'lbldsClassificacao
        '
        Me.lbldsClassificacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsClassificacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsClassificacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsClassificacao.Location = New System.Drawing.Point(177, 98)
        Me.lbldsClassificacao.Name = "lbldsClassificacao"
        Me.lbldsClassificacao.Size = New System.Drawing.Size(329, 13)
        Me.lbldsClassificacao.TabIndex = 5
        '
        'lbldsAlmoxarifado
        '
        Me.lbldsAlmoxarifado.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldsAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAlmoxarifado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAlmoxarifado.Location = New System.Drawing.Point(159, 73)
        Me.lbldsAlmoxarifado.Name = "lbldsAlmoxarifado"
        Me.lbldsAlmoxarifado.Size = New System.Drawing.Size(357, 13)
        Me.lbldsAlmoxarifado.TabIndex = 3
        '
        'SuFrame1
        '
        Me.SuFrame1.Controls.Add(Me.optTipoPontoControle_001)
        Me.SuFrame1.Controls.Add(Me.optTipoPontoControle_000)
        Me.SuFrame1.Location = New System.Drawing.Point(5, 176)
        Me.SuFrame1.Name = "SuFrame1"
        Me.SuFrame1.Size = New System.Drawing.Size(510, 49)
        Me.SuFrame1.TabIndex = 9
        Me.SuFrame1.TabStop = False
        Me.SuFrame1.Text = "Tipo de Ponto de Controle do Estoque"
        '
        'optTipoPontoControle_001
        '
        Me.optTipoPontoControle_001.Location = New System.Drawing.Point(304, 19)
        Me.optTipoPontoControle_001.Name = "optTipoPontoControle_001"
        Me.optTipoPontoControle_001.Size = New System.Drawing.Size(128, 24)
        Me.optTipoPontoControle_001.TabIndex = 1
        Me.optTipoPontoControle_001.Text = "Por Consumo Mensal"
        Me.optTipoPontoControle_001.UseVisualStyleBackColor = True
        '
        'optTipoPontoControle_000
        '
        Me.optTipoPontoControle_000.Checked = True
        Me.optTipoPontoControle_000.Location = New System.Drawing.Point(9, 19)
        Me.optTipoPontoControle_000.Name = "optTipoPontoControle_000"
        Me.optTipoPontoControle_000.Size = New System.Drawing.Size(104, 24)
        Me.optTipoPontoControle_000.TabIndex = 0
        Me.optTipoPontoControle_000.TabStop = True
        Me.optTipoPontoControle_000.Text = "Por Quantidade"
        Me.optTipoPontoControle_000.UseVisualStyleBackColor = True
        '
        'frmRelatorioEstoqueMaximo
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(521, 374)
        Me.Controls.Add(Me.SuFrame1)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.chkBloqueado)
        Me.Controls.Add(Me.Frame3D3)
        Me.Controls.Add(Me.mskcdMaterial)
        Me.Controls.Add(Me.mskcdClasseReduzido)
        Me.Controls.Add(Me.Panel3D1)
        Me.Controls.Add(Me.mskcdAlmoxarifado)
        Me.Controls.Add(Me.mskUnidadeGestora)
        Me.Controls.Add(Me.lbldaMaterial)
        Me.Controls.Add(Me.lbldsClassificacao)
        Me.Controls.Add(Me.lbldsAlmoxarifado)
        Me.HelpContextID = 410010000
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(661, 143)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelatorioEstoqueMaximo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Pontos de Controle do Estoque"
        Me.Frame3D3.ResumeLayout(False)
        CType(Me.mskcdMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel3D1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3D1.ResumeLayout(False)
        Me.Frame3D2.ResumeLayout(False)
        Me.Frame3D1.ResumeLayout(False)
        CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuFrame1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents chkBloqueado As SUControls.SUCheckBox
    Public WithEvents Frame3D3 As SUControls.SUFrame
    Public WithEvents optPontoControle4 As SUControls.SUOptionButton
    Public WithEvents optPontoControle3 As SUControls.SUOptionButton
    Public WithEvents optPontoControle2 As SUControls.SUOptionButton
    Public WithEvents optPontoControle1 As SUControls.SUOptionButton
    Public WithEvents optPontoControle0 As SUControls.SUOptionButton
    Public WithEvents mskcdMaterial As SUControls.SUMask
    Public WithEvents mskcdClasseReduzido As SUControls.SUMask
    Public WithEvents sbbButtonBar As SUControls.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
    Public WithEvents Panel3D1 As SUControls.SUPictureBox
    Public WithEvents Frame3D2 As SUControls.SUFrame
    Public WithEvents optMaterialAlfabetico As SUControls.SUOptionButton
    Public WithEvents optMaterialNumerico As SUControls.SUOptionButton
    Public WithEvents Frame3D1 As SUControls.SUFrame
    Public WithEvents optAlmoxarifadoNumerico As SUControls.SUOptionButton
    Public WithEvents optAlmoxarifadoAlfabetico As SUControls.SUOptionButton
    Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
    Public WithEvents mskUnidadeGestora As SUControls.SUMask
    Public WithEvents lbldaMaterial As SUControls.SULabel
    Public WithEvents lbldsClassificacao As SUControls.SULabel
    Public WithEvents lbldsAlmoxarifado As SUControls.SULabel
    Friend WithEvents SuFrame1 As SUControls.SUFrame
    Friend WithEvents optTipoPontoControle_001 As SUControls.SUOptionButton
    Friend WithEvents optTipoPontoControle_000 As SUControls.SUOptionButton
End Class
