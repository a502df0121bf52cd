<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelatorioMaterial
  Inherits SUControls.SUForm

  Private components As System.ComponentModel.IContainer
  Public WithEvents cbotpMateriaTCE As SUControls.SUComboBox
  Public WithEvents Frame3D2 As SUControls.SUFrame
  Public WithEvents optProdutoAlfabetico As SUControls.SUOptionButton
  Public WithEvents optProdutoNumerico As SUControls.SUOptionButton
  Public WithEvents fraIncluir As SUControls.SUFrame
  Public WithEvents chkdsLocalFisico As SUControls.SUCheckBox
  Public WithEvents chkClasse As SUControls.SUCheckBox
  Public WithEvents chkLocal As SUControls.SUCheckBox
  Public WithEvents chkDsMaterial As SUControls.SUCheckBox
  Public WithEvents chkDtUltMovimento As SUControls.SUCheckBox
  Public WithEvents Frame3D1 As SUControls.SUFrame
  Public WithEvents chkNaoBloqueados As SUControls.SUCheckBox
  Public WithEvents chkBloqueados As SUControls.SUCheckBox
  Public WithEvents chknaoEstocaveis As SUControls.SUCheckBox
  Public WithEvents chkEstocaveis As SUControls.SUCheckBox
  Public WithEvents sbbButtonBar As SUControls.SUButtonBar
  Public WithEvents sbbButtonBar_B01 As SUControls.SUButtonBarButton
  Public WithEvents sbbButtonBar_B02 As SUControls.SUButtonBarButton
  Public WithEvents mskcdClasseReduzido As SUControls.SUMask
  Public WithEvents mskcdProduto As SUControls.SUMask
  Public WithEvents mskcdAlmoxarifado As SUControls.SUMask
  Public WithEvents mskUnidadeGestora As SUControls.SUMask
  Public WithEvents lblTipoMaterialTCE As SUControls.SULabel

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

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim sbbButtonBar_Button1 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim sbbButtonBar_Button2 As SUControls.SUButtonBarButton = New SUControls.SUButtonBarButton()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelatorioMaterial))
    Me.cbotpMateriaTCE = New SUControls.SUComboBox()
    Me.Frame3D2 = New SUControls.SUFrame()
    Me.optProdutoAlfabetico = New SUControls.SUOptionButton()
    Me.optProdutoNumerico = New SUControls.SUOptionButton()
    Me.fraIncluir = New SUControls.SUFrame()
    Me.chkdsLocalFisico = New SUControls.SUCheckBox()
    Me.chkClasse = New SUControls.SUCheckBox()
    Me.chkLocal = New SUControls.SUCheckBox()
    Me.chkDsMaterial = New SUControls.SUCheckBox()
    Me.chkDtUltMovimento = New SUControls.SUCheckBox()
    Me.Frame3D1 = New SUControls.SUFrame()
    Me.chkNaoBloqueados = New SUControls.SUCheckBox()
    Me.chkBloqueados = New SUControls.SUCheckBox()
    Me.chknaoEstocaveis = New SUControls.SUCheckBox()
    Me.chkEstocaveis = New SUControls.SUCheckBox()
    Me.sbbButtonBar = New SUControls.SUButtonBar()
    Me.mskcdClasseReduzido = New SUControls.SUMask()
    Me.mskcdProduto = New SUControls.SUMask()
    Me.mskcdAlmoxarifado = New SUControls.SUMask()
    Me.mskUnidadeGestora = New SUControls.SUMask()
    Me.lblTipoMaterialTCE = New SUControls.SULabel()
    Me.Frame3D2.SuspendLayout()
    Me.fraIncluir.SuspendLayout()
    Me.Frame3D1.SuspendLayout()
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'cbotpMateriaTCE
    '
    Me.cbotpMateriaTCE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbotpMateriaTCE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cbotpMateriaTCE.HelpContextID = 18
    Me.cbotpMateriaTCE.Location = New System.Drawing.Point(112, 140)
    Me.cbotpMateriaTCE.Name = "cbotpMateriaTCE"
    Me.cbotpMateriaTCE.Size = New System.Drawing.Size(161, 21)
    Me.cbotpMateriaTCE.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
    Me.cbotpMateriaTCE.TabIndex = 6
    '
    'Frame3D2
    '
    Me.Frame3D2.BackColor = System.Drawing.SystemColors.Control
    Me.Frame3D2.Controls.Add(Me.optProdutoAlfabetico)
    Me.Frame3D2.Controls.Add(Me.optProdutoNumerico)
    Me.Frame3D2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame3D2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame3D2.Location = New System.Drawing.Point(8, 270)
    Me.Frame3D2.Name = "Frame3D2"
    Me.Frame3D2.Size = New System.Drawing.Size(229, 42)
    Me.Frame3D2.TabIndex = 8
    Me.Frame3D2.TabStop = False
    Me.Frame3D2.Text = "Ordem de Impressão do Produto"
    '
    'optProdutoAlfabetico
    '
    Me.optProdutoAlfabetico.BackColor = System.Drawing.SystemColors.Control
    Me.optProdutoAlfabetico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optProdutoAlfabetico.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optProdutoAlfabetico.Location = New System.Drawing.Point(109, 18)
    Me.optProdutoAlfabetico.Name = "optProdutoAlfabetico"
    Me.optProdutoAlfabetico.Size = New System.Drawing.Size(88, 20)
    Me.optProdutoAlfabetico.TabIndex = 1
    Me.optProdutoAlfabetico.TabStop = True
    Me.optProdutoAlfabetico.Text = "Alfa&bético"
    Me.optProdutoAlfabetico.UseVisualStyleBackColor = False
    '
    'optProdutoNumerico
    '
    Me.optProdutoNumerico.BackColor = System.Drawing.SystemColors.Control
    Me.optProdutoNumerico.Checked = True
    Me.optProdutoNumerico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.optProdutoNumerico.ForeColor = System.Drawing.SystemColors.ControlText
    Me.optProdutoNumerico.Location = New System.Drawing.Point(15, 18)
    Me.optProdutoNumerico.Name = "optProdutoNumerico"
    Me.optProdutoNumerico.Size = New System.Drawing.Size(83, 20)
    Me.optProdutoNumerico.TabIndex = 0
    Me.optProdutoNumerico.TabStop = True
    Me.optProdutoNumerico.Text = "N&umérico"
    Me.optProdutoNumerico.UseVisualStyleBackColor = False
    '
    'fraIncluir
    '
    Me.fraIncluir.BackColor = System.Drawing.SystemColors.Control
    Me.fraIncluir.Controls.Add(Me.chkdsLocalFisico)
    Me.fraIncluir.Controls.Add(Me.chkClasse)
    Me.fraIncluir.Controls.Add(Me.chkLocal)
    Me.fraIncluir.Controls.Add(Me.chkDsMaterial)
    Me.fraIncluir.Controls.Add(Me.chkDtUltMovimento)
    Me.fraIncluir.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.fraIncluir.ForeColor = System.Drawing.SystemColors.ControlText
    Me.fraIncluir.Location = New System.Drawing.Point(244, 165)
    Me.fraIncluir.Name = "fraIncluir"
    Me.fraIncluir.Size = New System.Drawing.Size(297, 147)
    Me.fraIncluir.TabIndex = 9
    Me.fraIncluir.TabStop = False
    Me.fraIncluir.Text = "Incluir"
    '
    'chkdsLocalFisico
    '
    Me.chkdsLocalFisico.BackColor = System.Drawing.SystemColors.Control
    Me.chkdsLocalFisico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkdsLocalFisico.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkdsLocalFisico.Location = New System.Drawing.Point(16, 72)
    Me.chkdsLocalFisico.Name = "chkdsLocalFisico"
    Me.chkdsLocalFisico.Size = New System.Drawing.Size(232, 18)
    Me.chkdsLocalFisico.TabIndex = 2
    Me.chkdsLocalFisico.Text = "&Descrição completa do local físico"
    Me.chkdsLocalFisico.UseVisualStyleBackColor = False
    '
    'chkClasse
    '
    Me.chkClasse.BackColor = System.Drawing.SystemColors.Control
    Me.chkClasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkClasse.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkClasse.Location = New System.Drawing.Point(16, 24)
    Me.chkClasse.Name = "chkClasse"
    Me.chkClasse.Size = New System.Drawing.Size(119, 18)
    Me.chkClasse.TabIndex = 0
    Me.chkClasse.Text = "&Classificação"
    Me.chkClasse.UseVisualStyleBackColor = False
    '
    'chkLocal
    '
    Me.chkLocal.BackColor = System.Drawing.SystemColors.Control
    Me.chkLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkLocal.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkLocal.Location = New System.Drawing.Point(16, 48)
    Me.chkLocal.Name = "chkLocal"
    Me.chkLocal.Size = New System.Drawing.Size(120, 18)
    Me.chkLocal.TabIndex = 1
    Me.chkLocal.Text = "Órgao &exclusivo"
    Me.chkLocal.UseVisualStyleBackColor = False
    '
    'chkDsMaterial
    '
    Me.chkDsMaterial.BackColor = System.Drawing.SystemColors.Control
    Me.chkDsMaterial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkDsMaterial.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkDsMaterial.Location = New System.Drawing.Point(16, 96)
    Me.chkDsMaterial.Name = "chkDsMaterial"
    Me.chkDsMaterial.Size = New System.Drawing.Size(232, 18)
    Me.chkDsMaterial.TabIndex = 3
    Me.chkDsMaterial.Text = "Descrição completa do m&aterial"
    Me.chkDsMaterial.UseVisualStyleBackColor = False
    '
    'chkDtUltMovimento
    '
    Me.chkDtUltMovimento.BackColor = System.Drawing.SystemColors.Control
    Me.chkDtUltMovimento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkDtUltMovimento.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkDtUltMovimento.Location = New System.Drawing.Point(16, 120)
    Me.chkDtUltMovimento.Name = "chkDtUltMovimento"
    Me.chkDtUltMovimento.Size = New System.Drawing.Size(232, 18)
    Me.chkDtUltMovimento.TabIndex = 4
    Me.chkDtUltMovimento.Text = "Data do último m&ovimento"
    Me.chkDtUltMovimento.UseVisualStyleBackColor = False
    '
    'Frame3D1
    '
    Me.Frame3D1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame3D1.Controls.Add(Me.chkNaoBloqueados)
    Me.Frame3D1.Controls.Add(Me.chkBloqueados)
    Me.Frame3D1.Controls.Add(Me.chknaoEstocaveis)
    Me.Frame3D1.Controls.Add(Me.chkEstocaveis)
    Me.Frame3D1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.Frame3D1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Frame3D1.Location = New System.Drawing.Point(8, 165)
    Me.Frame3D1.Name = "Frame3D1"
    Me.Frame3D1.Size = New System.Drawing.Size(229, 103)
    Me.Frame3D1.TabIndex = 7
    Me.Frame3D1.TabStop = False
    Me.Frame3D1.Text = "Listar"
    '
    'chkNaoBloqueados
    '
    Me.chkNaoBloqueados.BackColor = System.Drawing.SystemColors.Control
    Me.chkNaoBloqueados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkNaoBloqueados.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkNaoBloqueados.Location = New System.Drawing.Point(16, 80)
    Me.chkNaoBloqueados.Name = "chkNaoBloqueados"
    Me.chkNaoBloqueados.Size = New System.Drawing.Size(193, 18)
    Me.chkNaoBloqueados.TabIndex = 3
    Me.chkNaoBloqueados.Text = "Produtos &Não Bloqueados"
    Me.chkNaoBloqueados.UseVisualStyleBackColor = False
    '
    'chkBloqueados
    '
    Me.chkBloqueados.BackColor = System.Drawing.SystemColors.Control
    Me.chkBloqueados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkBloqueados.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkBloqueados.Location = New System.Drawing.Point(16, 60)
    Me.chkBloqueados.Name = "chkBloqueados"
    Me.chkBloqueados.Size = New System.Drawing.Size(151, 18)
    Me.chkBloqueados.TabIndex = 2
    Me.chkBloqueados.Text = "Produto&s Bloqueados"
    Me.chkBloqueados.UseVisualStyleBackColor = False
    '
    'chknaoEstocaveis
    '
    Me.chknaoEstocaveis.BackColor = System.Drawing.SystemColors.Control
    Me.chknaoEstocaveis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chknaoEstocaveis.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chknaoEstocaveis.Location = New System.Drawing.Point(16, 40)
    Me.chknaoEstocaveis.Name = "chknaoEstocaveis"
    Me.chknaoEstocaveis.Size = New System.Drawing.Size(173, 18)
    Me.chknaoEstocaveis.TabIndex = 1
    Me.chknaoEstocaveis.Text = "Ma&teriais Não Estocáveis"
    Me.chknaoEstocaveis.UseVisualStyleBackColor = False
    '
    'chkEstocaveis
    '
    Me.chkEstocaveis.BackColor = System.Drawing.SystemColors.Control
    Me.chkEstocaveis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkEstocaveis.ForeColor = System.Drawing.SystemColors.ControlText
    Me.chkEstocaveis.Location = New System.Drawing.Point(16, 20)
    Me.chkEstocaveis.Name = "chkEstocaveis"
    Me.chkEstocaveis.Size = New System.Drawing.Size(154, 18)
    Me.chkEstocaveis.TabIndex = 0
    Me.chkEstocaveis.Text = "&Materiais Estocáveis"
    Me.chkEstocaveis.UseVisualStyleBackColor = False
    '
    'sbbButtonBar
    '
    Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
    Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
    sbbButtonBar_Button1.AccessKey = "I"
    sbbButtonBar_Button1.Default = True
    sbbButtonBar_Button1.Text = "Imprime"
    sbbButtonBar_Button2.AccessKey = "L"
    sbbButtonBar_Button2.CausesValidation = False
    sbbButtonBar_Button2.Default = True
    sbbButtonBar_Button2.Text = "Limpa"
    Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button1)
    Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button2)
    Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
    Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.sbbButtonBar.KeyPreview = True
    Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
    Me.sbbButtonBar.Name = "sbbButtonBar"
    Me.sbbButtonBar.Size = New System.Drawing.Size(549, 39)
    Me.sbbButtonBar.TabIndex = 1
    '
    'mskcdClasseReduzido
    '
    Me.mskcdClasseReduzido.Alignment = SUControls.SUMaskAlignment.vbLeftJustify
    Me.mskcdClasseReduzido.Caption = "Classificação:"
    Me.mskcdClasseReduzido.ConsiderNullAsZero = False
    Me.mskcdClasseReduzido.DataType = SUControls.SUMaskDataType.vbUpperCase
    Me.mskcdClasseReduzido.DescriptionLength = 32
    Me.mskcdClasseReduzido.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskcdClasseReduzido.HelpButton = True
    Me.mskcdClasseReduzido.KeyPreview = True
    Me.mskcdClasseReduzido.Location = New System.Drawing.Point(36, 92)
    Me.mskcdClasseReduzido.Mask = "#######"
    Me.mskcdClasseReduzido.Name = "mskcdClasseReduzido"
    Me.mskcdClasseReduzido.Scrollbars = SUControls.SUMaskScrollbars.sbHorizontal
    Me.mskcdClasseReduzido.Size = New System.Drawing.Size(511, 20)
    Me.mskcdClasseReduzido.TabIndex = 4
    '
    'mskcdProduto
    '
    Me.mskcdProduto.Caption = "Código:"
    Me.mskcdProduto.ConsiderNullAsZero = False
    Me.mskcdProduto.DescriptionLength = 26
    Me.mskcdProduto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskcdProduto.HelpButton = True
    Me.mskcdProduto.KeyPreview = True
    Me.mskcdProduto.Location = New System.Drawing.Point(68, 116)
    Me.mskcdProduto.Mask = "&&&&&&&&&&&&&&&&&&"
    Me.mskcdProduto.Name = "mskcdProduto"
    Me.mskcdProduto.Scrollbars = SUControls.SUMaskScrollbars.sbHorizontal
    Me.mskcdProduto.Size = New System.Drawing.Size(477, 20)
    Me.mskcdProduto.TabIndex = 5
    '
    'mskcdAlmoxarifado
    '
    Me.mskcdAlmoxarifado.Alignment = SUControls.SUMaskAlignment.vbLeftJustify
    Me.mskcdAlmoxarifado.Caption = "Almoxarifado:"
    Me.mskcdAlmoxarifado.ConsiderNullAsZero = False
    Me.mskcdAlmoxarifado.DataType = SUControls.SUMaskDataType.vbUpperCase
    Me.mskcdAlmoxarifado.DescriptionLength = 34
    Me.mskcdAlmoxarifado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskcdAlmoxarifado.HelpButton = True
    Me.mskcdAlmoxarifado.KeyPreview = True
    Me.mskcdAlmoxarifado.Location = New System.Drawing.Point(40, 68)
    Me.mskcdAlmoxarifado.Mask = "####"
    Me.mskcdAlmoxarifado.Name = "mskcdAlmoxarifado"
    Me.mskcdAlmoxarifado.Scrollbars = SUControls.SUMaskScrollbars.sbHorizontal
    Me.mskcdAlmoxarifado.Size = New System.Drawing.Size(508, 20)
    Me.mskcdAlmoxarifado.TabIndex = 3
    '
    'mskUnidadeGestora
    '
    Me.mskUnidadeGestora.Alignment = SUControls.SUMaskAlignment.vbLeftJustify
    Me.mskUnidadeGestora.Caption = "Unidade Gestora:"
    Me.mskUnidadeGestora.ConsiderNullAsZero = False
    Me.mskUnidadeGestora.DataType = SUControls.SUMaskDataType.vbUpperCase
    Me.mskUnidadeGestora.DescriptionLength = 34
    Me.mskUnidadeGestora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.mskUnidadeGestora.HelpButton = True
    Me.mskUnidadeGestora.KeyPreview = True
    Me.mskUnidadeGestora.Location = New System.Drawing.Point(20, 44)
    Me.mskUnidadeGestora.Mask = "0000"
    Me.mskUnidadeGestora.Name = "mskUnidadeGestora"
    Me.mskUnidadeGestora.Size = New System.Drawing.Size(524, 20)
    Me.mskUnidadeGestora.TabIndex = 2
    '
    'lblTipoMaterialTCE
    '
    Me.lblTipoMaterialTCE.BackColor = System.Drawing.SystemColors.Control
    Me.lblTipoMaterialTCE.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblTipoMaterialTCE.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblTipoMaterialTCE.Location = New System.Drawing.Point(2, 143)
    Me.lblTipoMaterialTCE.Name = "lblTipoMaterialTCE"
    Me.lblTipoMaterialTCE.Size = New System.Drawing.Size(110, 18)
    Me.lblTipoMaterialTCE.TabIndex = 1
    Me.lblTipoMaterialTCE.Text = "Tipo de Material TCE:"
    '
    'frmRelatorioMaterial
    '
    Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
    Me.CancelButton = Me.sbbButtonBar
    Me.ClientSize = New System.Drawing.Size(549, 320)
    Me.Controls.Add(Me.sbbButtonBar)
    Me.Controls.Add(Me.cbotpMateriaTCE)
    Me.Controls.Add(Me.Frame3D2)
    Me.Controls.Add(Me.fraIncluir)
    Me.Controls.Add(Me.Frame3D1)
    Me.Controls.Add(Me.mskcdClasseReduzido)
    Me.Controls.Add(Me.mskcdProduto)
    Me.Controls.Add(Me.mskcdAlmoxarifado)
    Me.Controls.Add(Me.mskUnidadeGestora)
    Me.Controls.Add(Me.lblTipoMaterialTCE)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(157, 140)
    Me.MaxButton = False
    Me.MDIChild = True
    Me.Name = "frmRelatorioMaterial"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "Material de Consumo"
    Me.Frame3D2.ResumeLayout(False)
    Me.fraIncluir.ResumeLayout(False)
    Me.Frame3D1.ResumeLayout(False)
    CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdClasseReduzido, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdProduto, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskcdAlmoxarifado, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.mskUnidadeGestora, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
